Public Class fGraphR
    Inherits System.Windows.Forms.Form
End Class
