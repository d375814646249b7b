Public Class fHelpA
    Inherits System.Windows.Forms.Form
End Class
