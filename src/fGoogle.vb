Public Class fGoogle
    Inherits System.Windows.Forms.Form
End Class
