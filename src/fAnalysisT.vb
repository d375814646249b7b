Public Class fAnalysisT
    Inherits System.Windows.Forms.Form
End Class
