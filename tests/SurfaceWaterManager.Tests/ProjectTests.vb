Imports SurfaceWaterManager.My

''' <summary>Project > Projects: the grid's rows saved to the Project table.</summary>
Public Class ProjectTests

    <Fact>
    Public Sub ProjectsAddedRenamedAndDeletedAreSaved()
        Dim Main As fMain = NewDatabase("Projects")
        Click(Main.rProjectP)
        Dim F As fProjectP = MyProject.Forms.fProjectP
        ' The grid's bound table: rows added here reach the Project table only when Save is
        ' clicked.
        Dim DT As DataTable = F.gData.DataSource
        DT.Rows.Add(1, "Lake A", "A", "")
        DT.Rows.Add(2, "Lake B", "B", "")
        ' The first save stores both rows, so the edits below are an update and a delete of saved
        ' rows.
        F.bSave.PerformClick()
        DT.Rows(0)("Name") = "Lake C"
        ' The description ends in a double quote, which must survive the save unchanged.
        DT.Rows(0)("Description") = "Gauge at 5"""
        DT.Rows(1).Delete()
        Watch()
        F.bSave.PerformClick()
        ' Lake B's deletion leaves one row.
        Assert.Equal({"Lake C Gauge at 5"""}, Query("SELECT Name, Description FROM Project").Rows.Cast(Of DataRow).Select(Function(R) R(0) & " " & R(1)).ToArray())
        F.bClose.PerformClick()
    End Sub
End Class
