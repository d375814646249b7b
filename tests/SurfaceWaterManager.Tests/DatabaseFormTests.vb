Imports System.Reflection

''' <summary>
''' The database wizard up to its last step, the MS SQL dialog and the Oracle dialog on the
''' Oracle stand-in, with a graph and a report on Oracle's dates and years.
''' </summary>
Public Class DatabaseFormTests
    ''' <summary>
    ''' Menu captions a database made from the default template should show under Data, in this
    ''' order, because Assert.Equal compares them with DataMenu item by item.
    ''' </summary>
    Private Shared ReadOnly Categories As String() = {"Stratification", "Field", "Elevation", "Flow", "Zooplankton Concentration",
        "Zooplankton Biomass", "Phytoplankton Concentration", "Phytoplankton Biomass"}
    ''' <summary>The first error a dialog callback met; it is thrown again by Run.</summary>
    Private Failure As Exception

    ''' <summary>
    ''' Runs once before this class is used, and points SWM_ORACLE_DATA at a temp folder whose name
    ''' holds a new GUID, so each run of the class gets a path that no earlier run used.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("SWM_ORACLE_DATA", Path.Combine(Path.GetTempPath(), "swm-oracle-" & Guid.NewGuid().ToString("N")))
    End Sub

    ''' <summary>A Watch callback: each form of type T goes to Act, and is closed after it if still shown.</summary>
    Private Function Drive(Of T As Form)(Act As Action(Of T), Optional Other As Func(Of Form, Boolean) = Nothing) As Func(Of Form, Boolean)
        Return Function(F)
                   ' A form of another type goes to Other, which lets callbacks chain: each wizard
                   ' step's Other is the next step, and the last one's is a file-dialog answer.
                   ' With no Other, the form is declined with False.
                   If Not TypeOf F Is T Then Return Other IsNot Nothing AndAlso Other(F)
                   Try
                       Act(F)
                   Catch ex As Exception
                       ' Only the first exception is kept, so a later error that follows from it
                       ' cannot hide the cause. Run rethrows it once the click has returned.
                       If Failure Is Nothing Then Failure = ex
                   End Try
                   ' A form that Act already closed or disposed is left alone. A form still shown
                   ' is closed here, such as Step 1 in the Oracle wizard test, whose callback only
                   ' reads the caption.
                   If Not F.IsDisposed AndAlso F.Visible Then F.Close()
                   Return True
               End Function
    End Function

    ''' <summary>Clicks the menu item with Watch(Dialog) and rethrows what a callback met.</summary>
    Private Sub Run(Dialog As Func(Of Form, Boolean), Item As Object, ParamArray Path() As Integer)
        ' Reset on every call, because one test may call Run several times with the same callback,
        ' and an old failure must not be reported again.
        Failure = Nothing
        ' The callback has to be in place before the click, because the dialog opens while Click
        ' is still running.
        Watch(Dialog)
        Click(Item, Path)
        ' The dialog's exception stays as the InnerException. The message gets a prefix so the
        ' failure reads as coming from inside a dialog.
        If Failure IsNot Nothing Then Throw New Exception("In a dialog: " & Failure.Message, Failure)
    End Sub

    Private Shared Function DataMenu(Main As fMain) As String()
        ' Each item's Text is read late-bound on Object, so the items need no common type. The
        ' order of the menu is kept.
        Return Main.rData.Items.Cast(Of Object).Select(Function(I) CStr(I.Text)).ToArray()
    End Function

    Private Shared Sub Pump()
        ' Lets the handlers that a change of grid Row queued run before the test's next step reads
        ' or changes the grid.
        Application.DoEvents()
    End Sub

    Private Shared Sub Add(DT As DataTable, ParamArray Values() As Object)
        ' The values go to the table's columns in order, and every column after the last value is
        ' left to its default.
        DT.Rows.Add(Values)
    End Sub

    <Fact>
    Public Sub WizardReachesStep4WithWhatItMade()
        Dim Main As fMain = MainWindow()
        Dim DB As String = Path.Combine(Path.GetTempPath(), "Wizard-" & Guid.NewGuid().ToString("N") & ".MDB")
        ' Filled inside the Step 4 callback and checked only after Run returns, when the whole
        ' chain of dialogs has finished.
        Dim Rows As String() = Nothing, Params As String() = Nothing, Template As String = Nothing, Caption As String = Nothing

        ' The steps are built from last to first because each one needs the next as its Other.
        ' ChooseFile(DB) answers any file dialog that no step callback takes, and so fixes the new
        ' database's path.
        Dim Step4 = Drive(Of fDatabaseF)(
            Sub(F)
                Caption = F.Text
                ' Each row of the station grid is written as column 0, a slash and column 1, which
                ' the assertions read as project and station, for example "P2/S3".
                Rows = CType(F.gDataP.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0) & "/" & R(1))).ToArray()
                Params = CType(F.gDataC.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0) & "/" & R(1))).ToArray()
                Template = F.lTemplate.Text
                F.bClose.PerformClick()
            End Sub, ChooseFile(DB))
        Dim Step3 = Drive(Of fDatabasePr)(
            Sub(F)
                Dim DT As DataTable = F.gData.DataSource
                ' Appends a category named Nutrients, then makes it the current row so that the
                ' detail grid gDataD works on it.
                Add(DT, 14, False, 0, "Nutrients")
                F.gData.Row = DT.Rows.Count - 1 : Pump()
                Dim DTD As DataTable = F.gDataD.DataSource
                ' TP is added before TN and with an empty unit, yet the template assertion expects
                ' the order TN, TP and shows TP's unit as mg/L.
                Add(DTD, 1, False, "TP", 5, "", 0, 0, 0)
                Add(DTD, 2, False, "TN", 0, "ppm", 0, 0, 0)
                GridTests.Leave(F.gData, 3) : Pump()
                ' Added after the grid leaves for row 3. The final assertions find Copepoda on the
                ' Zooplankton Concentration sheet, in column F, under CategoryID 10, next to a
                ' Total in column G.
                Add(DTD, 2, False, "Copepoda", 0, "#/L", 0, 0, 0)
                F.bSave.PerformClick()
            End Sub, Step4)
        ' Adds a station with only ID and Name set, and leaves every other column at its default.
        Dim Station = Sub(F As fDatabaseS, ID As Integer, Name As String)
                          Dim DT As DataTable = F.gData.DataSource
                          Dim R = DT.NewRow()
                          R("ID") = ID : R("Name") = Name
                          DT.Rows.Add(R)
                      End Sub
        Dim Step2 = Drive(Of fDatabaseS)(
            Sub(F)
                ' Moving to project row 1 and back to 0 ends on P1 after a real change of row, so
                ' S1 and S2 are added under P1.
                F.gDataP.Row = 1 : Pump()
                F.gDataP.Row = 0 : Pump()
                Station(F, 1, "S1") : Station(F, 2, "S2")
                ' The stations of P1 are saved before the row moves to P2. S3 is then added under
                ' P2, which gives the expected "P2/S3".
                F.Save()
                F.gDataP.Row = 1 : Pump()
                Station(F, 3, "S3")
                F.bSave.PerformClick()
            End Sub, Step3)
        Dim Step1 = Drive(Of fDatabaseP)(
            Sub(F)
                GridTests.TypeIn(F.gData, 0, "Name", "P1")
                GridTests.TypeIn(F.gData, 1, "Name", "P2")
                ' Project P1 is made current again before saving.
                F.gData.Row = 0 : Pump()
                F.bSave.PerformClick()
            End Sub, Step2)

        ' New Database > By Wizard > Default Database, which starts the chain at Step 1.
        Run(Step1, Main.rDatabaseN, 1, 0)

        Assert.Equal("New Database By Wizard: Step 4", Caption)
        Assert.Equal({"P1/S1", "P1/S2", "P2/S3"}, Rows)
        Assert.Contains("Nutrients/TN", Params)
        Assert.Contains("Nutrients/TP", Params)
        Assert.True(File.Exists(Template), Template)
        Assert.Contains("Nutrients", DataMenu(Main))
        Dim Data = Query("SELECT * FROM Nutrients")
        ' The wizard creates the Nutrients table but puts no rows in it.
        Assert.Empty(Data.Rows)
        ' Every parameter gets a value column and a "<" flag column. Keeping only names that start
        ' with T leaves TN, TN<, TP and TP<.
        Assert.Equal({"TN", "TN<", "TP", "TP<"}, Data.Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName).Where(Function(N) N.StartsWith("T")).OrderBy(Function(N) N).ToArray())
        ' The template's headings from column D, with their units in row 2.
        Using P As New OfficeOpenXml.ExcelPackage(New FileInfo(Template))
            ' Reads columns 4 to 7 (D to G) as heading, slash, unit and joins them with spaces.
            ' For example, "From Depth" over "m" gives "From Depth/m".
            Dim Heads = Function(Sheet As String) String.Join(" ", Enumerable.Range(4, 4).Select(Function(C) P.Workbook.Worksheets(Sheet).Cells(1, C).Text & "/" & P.Workbook.Worksheets(Sheet).Cells(2, C).Text))
            Assert.Equal("From Depth/m To Depth/m TN/ppm TP/mg/L", Heads("Nutrients"))
            ' Copepoda comes with a Total column after it on the same sheet.
            Assert.Equal("From Depth/m To Depth/m Copepoda/#/L Total/#/L", Heads("Zooplankton Concentration"))
        End Using
        ' Each species has the letter of the column it was written to.
        Assert.Equal({"Copepoda/F", "Total/G"}, Query("SELECT Name, [Column] FROM CategoryD WHERE CategoryID = 10 ORDER BY Name").Rows.Cast(Of DataRow).Select(Function(R) R(0) & "/" & R(1)).ToArray())
    End Sub

    <Fact>
    Public Sub WizardStep1DeletesRowsOfItsDatabase()
        ' A template that holds two projects, so Step 1 opens on rows of the database.
        NewDatabase("Projects")
        ' Access SQL here takes double-quoted string literals, written as doubled quotes inside
        ' the VB string. The Oracle tests use single quotes instead.
        Execute("INSERT INTO Project VALUES (1, ""Lake One"", ""Lake"", """")")
        Execute("INSERT INTO Project VALUES (2, ""Lake Two"", ""Lake"", """")")
        ' A folder laid out like the application folder: the database just filled becomes
        ' Template.MDB, and the usual workbook becomes Template.XLSX.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "Template-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        File.Copy(DBFile, Path.Combine(Folder, "Template.MDB"))
        File.Copy(TestHost.Folder & "Template.XLSX", Path.Combine(Folder, "Template.XLSX"))
        Dim DB As String = Path.Combine(Path.GetTempPath(), "WizardDelete-" & Guid.NewGuid().ToString("N") & ".MDB")
        Dim Main As fMain = MainWindow()
        ' ApPath is shared state, and the trailing slash is needed because file names are appended
        ' to it directly, as with TestHost.Folder & "Template.XLSX".
        ApPath = Folder & "/"
        Try
            Run(Drive(Of fDatabaseP)(
                Sub(F)
                    F.gData.Row = 0 : Pump()
                    F.bDelete.PerformClick()
                    F.bClose.PerformClick()
                End Sub, ChooseFile(DB)), Main.rDatabaseN, 1, 0)
        Finally
            ' Restored even if Run throws, so later tests read the usual template again.
            ApPath = TestHost.Folder
        End Try
        ' The database exists under the chosen path even though Close was pressed at Step 1.
        Assert.Equal(DB, DBFile)
        ' Deleting row 0 removed Lake One, and only Lake Two is left.
        Assert.Equal({"Lake Two"}, Query("SELECT Name FROM Project").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToArray())
    End Sub

    <Fact>
    Public Sub WizardFinishedLaterInStep2LeavesAUsableDatabase()
        Dim Main As fMain = MainWindow()
        Dim DB As String = Path.Combine(Path.GetTempPath(), "WizardLater-" & Guid.NewGuid().ToString("N") & ".MDB")
        Dim Step3Shown As Boolean
        Dim Step2 = Drive(Of fDatabaseS)(
            Sub(F)
                Dim R = CType(F.gData.DataSource, DataTable).NewRow()
                R("ID") = 1 : R("Name") = "S1"
                CType(F.gData.DataSource, DataTable).Rows.Add(R)
                ' Closing at Step 2 ends the wizard after the station has been added.
                F.bClose.PerformClick()
            End Sub, Drive(Of fDatabasePr)(Sub(F) Step3Shown = True, ChooseFile(DB)))
        Dim Step1 = Drive(Of fDatabaseP)(
            Sub(F)
                ' DataSource is passed as Object to the DataTable parameter and converted when the
                ' call is made.
                Add(F.gData.DataSource, 1, "P1")
                F.bSave.PerformClick()
            End Sub, Step2)

        Run(Step1, Main.rDatabaseN, 1, 0)

        Assert.False(Step3Shown)
        Assert.Equal(DB, DBFile)
        ' No category was added, so the Data menu lists the template's categories and nothing
        ' else.
        Assert.Equal(Categories, DataMenu(Main))
        Dim Rows = Query("SELECT Project.Name, Station.Name FROM Project INNER JOIN Station ON Project.ID = Station.ProjectID")
        Assert.Equal({"P1/S1"}, Rows.Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0) & "/" & R(1))).ToArray())
        ' Writing a Field row for station 1 shows that the tables are usable after the wizard
        ' ended early.
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (1, 1, " & DateToS(#6/1/2021#) & ", 0, 1, 20)")
        Assert.Single(Query("SELECT * FROM Field").Rows)
    End Sub

    <Fact>
    Public Sub MsSqlMenuPathsOpenTheDialogInTheirMode()
        Dim Main As fMain = NewDatabase("MsSqlPaths")
        Dim Captions As New List(Of String)
        ' One callback is shared by the three Runs. It records each dialog's caption and cancels.
        Dim Shown = Drive(Of fDatabaseNOS)(Sub(F)
                                              Captions.Add(F.Text)
                                              F.bCancel.PerformClick()
                                          End Sub)
        ' (0,1) is New > MS SQL, (1,1) is By Wizard > MS SQL, and rDatabaseO item 1 is Open > MS
        ' SQL. The captions come back in this order.
        Run(Shown, Main.rDatabaseN, 0, 1)
        Run(Shown, Main.rDatabaseN, 1, 1)
        Run(Shown, Main.rDatabaseO, 1)
        Assert.Equal({"New MS SQL Database", "New Database By Wizard: MS SQL", "Open MS SQL Database"}, Captions)
    End Sub

    <Fact>
    Public Sub MsSqlWithoutServerKeepsTheActiveDatabase()
        Dim Main As fMain = NewDatabase("MsSql")
        Dim First As String = DBFile
        Dim Empty As New List(Of String), Failed As New List(Of String), StillShown As Boolean
        Run(Drive(Of fDatabaseNOS)(
            Sub(F)
                ' OK with an empty server name gives only the prompt message.
                F.tServer.Text = ""
                F.bOK.PerformClick()
                ' Cleared here so that the second OK's messages are counted on their own.
                Empty.AddRange(Messages) : Messages.Clear()
                F.tServer.Text = "localhost" : F.tDatabase.Text = "Lake"
                ' SQL Server login "sa" with no password typed. The assertions expect exactly one
                ' message and the dialog still open, that is, a connection that fails.
                F.cWindows.Checked = False : F.tUser.Text = "sa"
                F.bOK.PerformClick()
                Failed.AddRange(Messages)
                ' Read before Cancel, while the failed OK has left the dialog open.
                StillShown = F.Visible
                F.bCancel.PerformClick()
            End Sub), Main.rDatabaseO, 1)
        Assert.Equal({"Please type server name."}, Empty)
        Assert.Single(Failed)
        Assert.True(StillShown)
        ' A failed connection leaves the Access database active.
        Assert.Equal(SvrType.MSAccess, DBType)
        Assert.Equal(First, DBFile)
    End Sub

    ''' <summary>A callback that fills the Oracle dialog and presses OK, then Cancel if it is still shown.</summary>
    Private Function Oracle(Source As String, User As String, Optional Other As Func(Of Form, Boolean) = Nothing) As Func(Of Form, Boolean)
        Return Drive(Of fDatabaseNOO)(Sub(F)
                                         F.tSource.Text = Source : F.tUser.Text = User
                                         F.bOK.PerformClick()
                                         ' Cancel is pressed only when OK left the dialog open,
                                         ' for example after an error message.
                                         If F.Visible Then F.bCancel.PerformClick()
                                     End Sub, Other)
    End Function

    Private Shared Function UniqueName(Name As String) As String
        ' The name plus the first eight hex digits of a new GUID, so that repeated runs do not ask
        ' for a database that already exists.
        Return Name & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    <Fact>
    Public Sub OracleNewDatabaseListsTheTemplateCategories()
        Dim Main As fMain = MainWindow()
        Dim Name As String = UniqueName("lake")
        ' New > Oracle. The active database is then named as user@source.
        Run(Oracle(Name, "scott"), Main.rDatabaseN, 0, 2)
        Assert.Empty(Messages)
        Assert.Equal(SvrType.MSOracle, DBType)
        Assert.Equal("scott@" & Name, DBFile)
        Assert.Contains(DBFile, Main.lStatus.Text)
        Assert.Equal(Categories, DataMenu(Main))

        ' The same source again. Messages was asserted empty above, so it now holds only the
        ' refusal.
        Run(Oracle(Name, "scott"), Main.rDatabaseN, 0, 2)
        Assert.Equal({"Database already exists."}, Messages)
    End Sub

    <Fact>
    Public Sub OracleOpenShowsRowsWrittenBefore()
        Dim Main As fMain = MainWindow()
        Dim Name As String = UniqueName("open")
        Run(Oracle(Name, "scott"), Main.rDatabaseN, 0, 2)
        Execute("INSERT INTO Project VALUES (1, 'Lake One', 'Lake', '')")
        ' An Access database is made active, so the Oracle opens below show whether they change
        ' it.
        NewDatabase("OracleOpen")
        Dim Access As String = DBFile

        ' An unknown source gives one message and keeps the Access database active.
        Run(Oracle(UniqueName("none"), "scott"), Main.rDatabaseO, 2)
        Assert.Single(Messages)
        Assert.Equal(Access, DBFile)
        Assert.Equal(SvrType.MSAccess, DBType)

        Run(Oracle(Name, "scott"), Main.rDatabaseO, 2)
        Assert.Empty(Messages)
        Assert.Equal("scott@" & Name, DBFile)
        ' Reads back the row that was written before the Access database was made active.
        Assert.Equal("Lake One", Query("SELECT Name FROM Project").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub OracleWizardAsksForAUserAndReachesStep1()
        Dim Main As fMain = MainWindow()
        Dim Asked As New List(Of String), Caption As String = Nothing
        Dim Step1 = Drive(Of fDatabaseP)(Sub(F) Caption = F.Text)
        Run(Drive(Of fDatabaseNOO)(
            Sub(F)
                ' OK with no user name gives only the prompt, and the dialog stays open for the
                ' second try.
                F.tSource.Text = UniqueName("wizard")
                F.bOK.PerformClick()
                Asked.AddRange(Messages)
                F.tUser.Text = "scott"
                ' With a user set, the wizard goes on to Step 1, whose callback records the
                ' caption.
                F.bOK.PerformClick()
            End Sub, Step1), Main.rDatabaseN, 1, 2)
        Assert.Equal({"Please type user name."}, Asked)
        Assert.Equal("New Database By Wizard: Step 1", Caption)
        Assert.Equal(SvrType.MSOracle, DBType)
    End Sub

    <Fact>
    Public Sub OracleDataShowsInATrendGraphAndAYearlyReport()
        Dim Main As fMain = MainWindow()
        Run(Oracle(UniqueName("report"), "scott"), Main.rDatabaseN, 0, 2)
        Assert.Equal(SvrType.MSOracle, DBType)
        ' Reports are written here. The trailing slash is needed because "ReportYT.PDF" is
        ' appended to it.
        ADPath = Path.GetTempPath() & "SurfaceWaterManager-Reports/"
        Directory.CreateDirectory(ADPath)
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        ' Three dates in each of two years. The temperatures are 10 + I, so 10 to 15.
        Dim Dates = {#5/1/2019#, #6/1/2019#, #7/1/2019#, #5/1/2020#, #6/1/2020#, #7/1/2020#}
        For I = 0 To 5
            Execute(QSQL2("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (" & I + 1 & ", 1, " & DateToS(Dates(I)) & ", 0, 1, " & 10 + I & ")"))
        Next
        ' The main window's data is read again after the inserts, as FiveValues does, before any
        ' graph or report form opens.
        Main.GetData()

        GraphTests2.OpenGraph(Main, "Trend")
        Dim G As fGraphT = SurfaceWaterManager.My.MyProject.Forms.fGraphT
        G.tvP.SelectedNode = G.tvP.Nodes(0).Nodes(0)
        G.TV.Nodes(0).Nodes(0).Checked = True
        G.lsTimeU.SelectedIndex = 0
        Watch()
        G.bView.PerformClick()
        Assert.Empty(Messages)
        ' x is the number of days since the first date, as on MS Access.
        Dim P = G.Graph.ChartGroups(0).ChartData(0).PointData.Cast(Of PointF).ToArray()
        Assert.Equal({"0:10", "31:11", "61:12", "366:13", "397:14", "427:15"}, P.Select(Function(Q) Q.X & ":" & Q.Y))
        G.bClose.PerformClick()

        CType(Main.rReportY.Items.First(Function(I) I.Text = "Trend").View, ToolStripItem).PerformClick()
        Dim F As fReportT = Main.MdiChildren.OfType(Of fReportT).Last()
        F.TV.Nodes(0).Nodes("S1").Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        ' An old PDF is removed, so the assertions read the one this view writes.
        File.Delete(ADPath & "ReportYT.PDF")
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' The years through Extract: a chart for 2019 and one for 2020; the date range as read back from Oracle.
        Dim Read = ReportTests.Pdf(ADPath & "ReportYT.PDF")
        ' One page per year: 2019 and 2020.
        Assert.Equal(2, Read.Pages)
        ' The range runs from the earliest date to the latest.
        Assert.Contains(#5/1/2019# & " to " & #7/1/2020#, Read.Text)
        F.bClose.PerformClick()
        ' As in ReportTests: the main window, whose progress bar the jobs painted, is closed before the run ends.
        Main.Close()
    End Sub
End Class
