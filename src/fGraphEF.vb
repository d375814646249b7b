Public Class fGraphEF
    Inherits System.Windows.Forms.Form
End Class
