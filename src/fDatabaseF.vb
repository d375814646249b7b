Public Class fDatabaseF
    Inherits System.Windows.Forms.Form
End Class
