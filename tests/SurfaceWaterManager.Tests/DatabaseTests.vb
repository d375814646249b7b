''' <summary>The MS Access database.</summary>
Public Class DatabaseTests

    <Fact>
    Public Sub NewDatabaseNamesItselfAndListsTheTemplateCategories()
        Dim Main As fMain = NewDatabase("New")
        Assert.Contains(DBFile, Main.lStatus.Text)
        ' Read late-bound, as in DataMenu, so the items need no common type.
        Dim Items = Main.rData.Items.Cast(Of Object).Select(Function(I) CStr(I.Text)).ToArray()
        Assert.Equal({"Stratification", "Field", "Elevation", "Flow", "Zooplankton Concentration", "Zooplankton Biomass",
                      "Phytoplankton Concentration", "Phytoplankton Biomass"}, Items)
        Assert.True(Main.rgGraph.Enabled)
        ' Data > Export proposes a file named after the database.
        Dim Proposed As String = Nothing
        ' bFile opens a file dialog while this callback is still running. The dialog comes back
        ' into the same function, which cancels it through CancelFile. dFile.FileName then still
        ' holds the name that was proposed.
        Watch(Function(D)
                  If Not TypeOf D Is fDataE Then Return CancelFile(D)
                  CType(D, fDataE).bFile.PerformClick()
                  Proposed = CType(D, fDataE).dFile.FileName
                  D.Close()
                  Return True
              End Function)
        CType(Main.rDataE.View, ToolStripItem).PerformClick()
        ' For example, a database at ...\New1.MDB would propose "New1 Export File".
        Assert.Equal(Path.GetFileNameWithoutExtension(DBFile) & " Export File", Proposed)
    End Sub

    <Fact>
    Public Sub CancelledNewChangesNothing()
        Dim Main As fMain = NewDatabase("Kept")
        Dim First As String = DBFile, Refused As String() = Nothing, Shown As Boolean
        ' Default Database: a name in use is refused, then the dialog is cancelled.
        Watch(Function(D)
                  ' Other forms are declined. Refused is copied once Choose has answered with an
                  ' existing database's name.
                  If Not Choose(D, First) Then Return False
                  Refused = Messages.ToArray()
                  Return CancelFile(D)
              End Function)
        Click(Main.rDatabaseN, 0, 0)
        ' By Wizard: the dialog is cancelled at once.
        Watch(Function(D)
                  ' Step 1 of the wizard is recorded if it shows. Cancelling the file dialog
                  ' should keep it from showing.
                  If TypeOf D Is fDatabaseP Then Shown = True : D.Close() : Return True
                  Return CancelFile(D)
              End Function)
        Click(Main.rDatabaseN, 1, 0)
        Assert.Equal({"Database already exists."}, Refused)
        Assert.False(Shown)
        ' Neither cancelled path changes the active database or the status line.
        Assert.Equal(First, DBFile)
        Assert.Contains(First, Main.lStatus.Text)
    End Sub

    <Fact>
    Public Sub OpenShowsRowsWrittenBefore()
        NewDatabase("Open")
        Dim First As String = DBFile
        ' A row is written to the first database before a second database replaces it as the
        ' active one.
        Execute("INSERT INTO Project VALUES (1, ""Lake One"", ""Lake"", """")")
        Dim Main As fMain = NewDatabase("Other")
        ' The open dialog is answered with the first database's path.
        Watch(ChooseFile(First))
        Click(Main.rDatabaseO, 0)
        Assert.Equal(First, DBFile)
        Assert.Contains(First, Main.lStatus.Text)
        Assert.Equal("Lake One", Query("SELECT Name FROM Project").Rows(0)(0))
    End Sub
End Class
