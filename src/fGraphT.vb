Public Class fGraphT
    Inherits System.Windows.Forms.Form
End Class
