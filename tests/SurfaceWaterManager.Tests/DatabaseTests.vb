''' <summary>The MS Access database (J01, J05) and the Jet dialect its jobs rest on.</summary>
Public Class DatabaseTests

    <Fact>
    Public Sub NewDatabaseNamesItselfAndListsTheTemplateCategories()
        Dim Main As fMain = NewDatabase("New")
        Assert.Contains(DBFile, Main.lStatus.Text)
        Dim Items = Main.rData.Items.Cast(Of Object).Select(Function(I) CStr(I.Text)).ToArray()
        Assert.Equal({"Stratification", "Field", "Elevation", "Flow", "Zooplankton Concentration", "Zooplankton Biomass",
                      "Phytoplankton Concentration", "Phytoplankton Biomass"}, Items)
        Assert.True(Main.rgGraph.Enabled)
        ' Data > Export proposes a file named after the database.
        Dim Proposed As String = Nothing
        Watch(Function(D)
                  If Not TypeOf D Is fDataE Then Return CancelFile(D)
                  CType(D, fDataE).bFile.PerformClick()
                  Proposed = CType(D, fDataE).dFile.FileName
                  D.Close()
                  Return True
              End Function)
        CType(Main.rDataE.View, ToolStripItem).PerformClick()
        Assert.Equal(Path.GetFileNameWithoutExtension(DBFile) & " Export File", Proposed)
    End Sub

    <Fact>
    Public Sub CancelledNewChangesNothing()
        Dim Main As fMain = NewDatabase("Kept")
        Dim First As String = DBFile, Refused As String() = Nothing, Shown As Boolean
        ' Default Database: a name in use is refused, then the dialog is cancelled.
        Watch(Function(D)
                  If Not Choose(D, First) Then Return False
                  Refused = Messages.ToArray()
                  Return CancelFile(D)
              End Function)
        Click(Main.rDatabaseN, 0, 0)
        ' By Wizard: the dialog is cancelled at once.
        Watch(Function(D)
                  If TypeOf D Is fDatabaseP Then Shown = True : D.Close() : Return True
                  Return CancelFile(D)
              End Function)
        Click(Main.rDatabaseN, 1, 0)
        Assert.Equal({"Database already exists."}, Refused)
        Assert.False(Shown)
        Assert.Equal(First, DBFile)
        Assert.Contains(First, Main.lStatus.Text)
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

    <Fact>
    Public Sub JetDialect()
        NewDatabase("Dialect")
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature, [Temperature<]) VALUES (1, 1, " & DateToS(#3/5/2020#) & ", 0, 1, 8, True)")
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (2, 1, " & DateToS(#12/20/2020#) & ", 0, 1, 20)")
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (3, 2, " & DateToS(#1/7/2021#) & ", 0, 1, 30)")

        ' A date range with an open side, and a "<" value halved, come back as dates and numbers.
        Dim DT = Query("SELECT [Date]," & IIfQ("[Temperature<] <> 0", "[Temperature] / 2", "[Temperature]") & "AS T FROM Field WHERE" & DateRange(#3/1/2020#, DBNull.Value) & " AND [Date] <" & DateToS(#1/1/2021#) & " ORDER BY [Date]")
        Assert.Equal({4.0, 20.0}, DT.Rows.Cast(Of DataRow).Select(Function(R) CDbl(R("T"))).ToArray())
        Assert.Equal(#12/20/2020#, DT.Rows(1)("Date"))
        Assert.Equal(2021, Query("SELECT Max(Year([Date])) FROM Field").Rows(0)(0))

        ' Jet sorts what DISTINCT and GROUP BY give, and compares text without regard to case.
        Assert.Equal({1, 2}, Query("SELECT DISTINCT StationID FROM Field").Rows.Cast(Of DataRow).Select(Function(R) CInt(R(0))).ToArray())
        Assert.Single(Query("SELECT * FROM Category WHERE Name = ""FIELD""").Rows)

        ' Several columns at once, and a copy by SELECT INTO.
        Execute("ALTER TABLE Field ADD COLUMN pH Double, [pH<] YesNo")
        Execute("UPDATE Field SET pH = 7 WHERE ID = 1")
        Execute("SELECT * INTO [~Copy] FROM Field")
        Assert.Equal(7.0, Query("SELECT pH FROM [~Copy] WHERE ID = 1").Rows(0)(0))
        Execute("ALTER TABLE Field DROP COLUMN pH, [pH<]")
        Assert.False(Query("SELECT * FROM Field").Columns.Contains("pH"))
        Execute("DELETE * FROM [~Copy]")
        Assert.Empty(Query("SELECT * FROM [~Copy]").Rows)
    End Sub
End Class
