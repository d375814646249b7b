Public Class fGraphC
    Inherits System.Windows.Forms.Form
End Class
