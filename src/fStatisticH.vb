Public Class fStatisticH
    Inherits System.Windows.Forms.Form
End Class
