Public Class fGraphTS
    Inherits System.Windows.Forms.Form
End Class
