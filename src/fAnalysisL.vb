Public Class fAnalysisL
    Inherits System.Windows.Forms.Form
End Class
