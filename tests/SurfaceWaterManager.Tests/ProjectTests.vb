Imports SurfaceWaterManager.My

''' <summary>Project > Projects (J08): the grid's rows saved to the Project table.</summary>
Public Class ProjectTests

    <Fact>
    Public Sub ProjectsAddedRenamedAndDeletedAreSaved()
        Dim Main As fMain = NewDatabase("Projects")
        Click(Main.rProjectP)
        Dim F As fProjectP = MyProject.Forms.fProjectP
        Dim DT As DataTable = F.gData.DataSource
        DT.Rows.Add(1, "Lake A", "A", "")
        DT.Rows.Add(2, "Lake B", "B", "")
        F.bSave.PerformClick()
        DT.Rows(0)("Name") = "Lake C"
        DT.Rows(1).Delete()
        Watch()
        F.bSave.PerformClick()
        Assert.Equal({"Lake C"}, Query("SELECT Name FROM Project").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToArray())
        F.bClose.PerformClick()
    End Sub
End Class
