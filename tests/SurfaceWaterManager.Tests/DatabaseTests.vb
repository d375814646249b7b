''' <summary>The MS Access database (J01, J05).</summary>
Public Class DatabaseTests

    <Fact>
    Public Sub NewDatabaseNamesItselfAndListsTheTemplateCategories()
        Dim Main As fMain = NewDatabase("New")
        Assert.Contains(DBFile, Main.lStatus.Text)
        Dim Items = Main.rData.Items.Cast(Of Object).Select(Function(I) CStr(I.Text)).ToArray()
        Assert.Equal({"Stratification", "Field", "Elevation", "Flow", "Zooplankton Concentration", "Zooplankton Biomass",
                      "Phytoplankton Concentration", "Phytoplankton Biomass"}, Items)
        Assert.True(Main.rgGraph.Enabled)
    End Sub

    <Fact>
    Public Sub OpenShowsRowsWrittenBefore()
        NewDatabase("Open")
        Dim First As String = DBFile
        Execute("INSERT INTO Project VALUES (1, ""Lake One"", ""Lake"", """")")
        Dim Main As fMain = NewDatabase("Other")
        Watch(ChooseFile(First))
        Click(Main.rDatabaseO, 0)
        Assert.Equal(First, DBFile)
        Assert.Contains(First, Main.lStatus.Text)
        Assert.Equal("Lake One", Query("SELECT Name FROM Project").Rows(0)(0))
    End Sub
End Class
