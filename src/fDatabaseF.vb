Option Compare Text
Public Class fDatabaseF
    Private DTP As New DataTable
    Private DTC As New DataTable
    '========== CODING BUTTONS ==========
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        Me.Close()
    End Sub
    '========== CODING FORM ==========
    Private Sub fDatabaseF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTP.Dispose()
        DTC.Dispose()
        Me.Dispose()
    End Sub
    Private Sub fDatabaseF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' What the wizard made: the projects with their stations, the categories with their parameters,
        ' and the template workbook that fDatabasePr wrote (the same path it opened).
        GetData(DTP, "SELECT Project.Name AS Project, Station.Name AS Station FROM Project LEFT JOIN Station ON Project.ID = Station.ProjectID ORDER BY Project.Name, Station.Name", True)
        GetData(DTC, "SELECT Category.Name AS Category, CategoryD.Name AS Parameter FROM Category LEFT JOIN CategoryD ON Category.ID = CategoryD.CategoryID ORDER BY Category.ID, CategoryD.Name", True)
        gDataP.DataSource = DTP
        gDataC.DataSource = DTC
        lTemplate.Text = IIf(DBType = 0, Replace(DBFile, ".MDB", " Template File.XLSX", , , CompareMethod.Text), DesktopPath & DBName & " Template File.XLSX")
    End Sub
End Class
