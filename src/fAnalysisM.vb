Public Class fAnalysisM
    Inherits System.Windows.Forms.Form
End Class
