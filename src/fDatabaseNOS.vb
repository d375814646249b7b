Public Class fDatabaseNOS
    Inherits System.Windows.Forms.Form
    Public Wizard As Boolean
    Public Open As Boolean
End Class
