Imports OfficeOpenXml
Imports SurfaceWaterManager.My

''' <summary>The Excel jobs: template, import to screen, direct import, export,
''' descriptive statistics and a graph's export, each through its form's own buttons.</summary>
Public Class ExcelTests
    Implements IDisposable

    ''' <summary>Closes the main window, whose progress bar the jobs painted: left to the end of the run, Mono finalizes that
    ''' bar's back buffer and then disposes it again from its tool strip host, which ends the run.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' MyProject.Forms.fMain is the default instance, the same window that MainWindow returns
        ' in the tests.
        MyProject.Forms.fMain.Close()
    End Sub

    ''' <summary>Project > Template > Generate Template, written to a new file in the temp folder.</summary>
    Private Function GenerateTemplate() As String
        Dim Main As fMain = MainWindow()
        ' A fresh file name, so no run overwrites another run's template.
        Dim File As String = Path.Combine(Path.GetTempPath(), "Template-" & Guid.NewGuid().ToString("N") & ".xlsx")
        CType(Main.rProjectT.View, ToolStripItem).PerformClick()
        Dim F As fProjectT = MyProject.Forms.fProjectT
        ' The save dialog opens inside bGenerate's click, so its answer must be in place first.
        Watch(Function(D) Choose(D, File))
        F.bGenerate.PerformClick()
        F.bClose.PerformClick()
        Return File
    End Function

    ''' <summary>A database with projects Lake A (stations St1, St2) and Lake B (St3), and a template whose
    ''' Field sheet is filled by hand: two good rows of Lake A (one "&lt;0.1"), one of an unknown station, one of Lake B.</summary>
    Private Function FilledTemplate(Name As String) As String
        NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Execute("INSERT INTO Project VALUES (2, 'Lake B', 'B', '')")
        ' Column order is ID, ProjectID, Name, X, Y, Group, Distance, and then one more.
        ' DirectImportSavesTheStationsCoordinates reads the same order back.
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'St2', 11, 21, '', 1, Null)")
        Execute("INSERT INTO Station VALUES (3, 2, 'St3', 12, 22, '', 0, Null)")
        Dim File As String = GenerateTemplate()
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Field")
            Dim Rows = {New Object() {"Lake A", "St1", #6/1/2020#, 0, 1, 20.5},
                        New Object() {"Lake A", "St1", #6/1/2020#, 1, 2, "<0.1"},
                        New Object() {"Lake A", "Nowhere", #6/1/2020#, 0, 1, 18},
                        New Object() {"Lake B", "St3", #7/1/2020#, 0, 1, 19}}
            ' Data starts in sheet row 3, below the headings in row 1 and the units in row 2. The
            ' Nowhere row lands in row 5, and Direct Import reports that row number.
            For R = 0 To Rows.Length - 1
                For C = 0 To 5
                    S.Cells(R + 3, C + 1).Value = Rows(R)(C)
                Next
            Next
            P.Save()
        End Using
        Return File
    End Function

    Private Function FieldRows() As String()
        ' The LEFT JOIN keeps a Field row even when its station is missing. ItemArray joins name,
        ' value and flag, so "<0.1" reads "St1 0.1 True".
        Return Query("SELECT Station.Name, Temperature, [Temperature<] FROM Field LEFT JOIN Station ON Field.StationID = Station.ID ORDER BY Station.Name, DepthF").Rows.Cast(Of DataRow) _
            .Select(Function(R) String.Join(" ", R.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub TemplateHasTheSheetsAndHeadersTheImportReads()
        NewDatabase("Template")
        Dim File As String = GenerateTemplate()
        Assert.Contains("Generating template finished.", Messages)
        Using P As New ExcelPackage(New FileInfo(File))
            ' The import reads sheets by these names, and they come in this order.
            Assert.Equal({"Project", "Station", "Stratification", "Field", "Elevation", "Flow", "Zooplankton Concentration", "Zooplankton Biomass",
                          "Phytoplankton Concentration", "Phytoplankton Biomass", "Vertical Import"}, P.Workbook.Worksheets.Select(Function(S) S.Name).ToArray())
            Dim Field = P.Workbook.Worksheets("Field")
            Assert.Equal({"Project Name", "Station Name", "Date", "From Depth", "To Depth", "Temperature"}, Enumerable.Range(1, 6).Select(Function(C) Field.Cells(1, C).Text).ToArray())
            ' The units sit in row 2, under the headings of columns D to F.
            Assert.Equal({"m", "m", "°C"}, {Field.Cells("D2").Text, Field.Cells("E2").Text, Field.Cells("F2").Text})
            Assert.Equal("Distance", P.Workbook.Worksheets("Station").Cells("F1").Text)
            ' Station distances are headed Distance, with miles as the unit.
            Assert.Equal("miles", P.Workbook.Worksheets("Station").Cells("F2").Text)
        End Using
    End Sub

    ''' <summary>Presses a file dialog's Cancel button once Mono's folder listing has ended, as TestHost.Choose waits for it.</summary>
    Private Shared Function CancelListed(D As Form) As Boolean
        ' Any form that is not a file dialog nested in CommonDialog, or that has no Cancel button,
        ' is declined.
        If D.CancelButton Is Nothing OrElse D.GetType().DeclaringType IsNot GetType(CommonDialog) Then Return False
        ' The file view control is found by its type name. Its private vfs field holds the worker
        ' thread that lists the folder.
        Dim View = D.Controls.Cast(Of Control).First(Function(C) C.GetType().Name = "MWFFileView")
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim Vfs = View.GetType().GetField("vfs", Flags).GetValue(View)
        Dim Worker = CType(Vfs.GetType().GetField("worker", Flags).GetValue(Vfs), Threading.Thread)
        ' Waits up to ten seconds for the listing to end. After that, the dialog is cancelled
        ' whether or not the worker has finished.
        If Worker IsNot Nothing Then Worker.Join(10000)
        Return CancelFile(D)
    End Function

    ''' <summary>Project > Template: Generate Template cancelled after a first template leaves that file alone and writes nothing.</summary>
    <Fact>
    Public Sub CancelledTemplateWritesNothing()
        NewDatabase("TemplateCancel")
        Dim File As String = GenerateTemplate()
        ' The time the first template was written. An unchanged time after the cancel means
        ' nothing was written.
        Dim Written As Date = IO.File.GetLastWriteTimeUtc(File)
        CType(MainWindow().rProjectT.View, ToolStripItem).PerformClick()
        Dim F As fProjectT = MyProject.Forms.fProjectT
        Watch(AddressOf CancelListed)
        F.bGenerate.PerformClick()
        F.bClose.PerformClick()
        Assert.Empty(Messages)
        Assert.Equal(Written, IO.File.GetLastWriteTimeUtc(File))
    End Sub

    <Fact>
    Public Sub ImportToScreenFlagsTheUnknownStationAndSavesTheGoodRows()
        Dim File As String = FilledTemplate("ImportScreen")
        ' Data > Import, first item: import to screen.
        CType(MainWindow().rDataI.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fDataI1 = MyProject.Forms.fDataI1
        Watch(Function(D) Choose(D, File))
        F.bFile.PerformClick()
        F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Field"), True)
        F.bImport.PerformClick()
        ' Selecting the tab shows the Field rows in gData.
        F.lsTab.SelectedItem = "Field"
        Dim DT As DataTable = F.gData.DataSource
        ' One error text per sheet row, in order. Only the third row, whose station is Nowhere, is
        ' flagged.
        Assert.Equal({"", "", "Station doesn't exist: Nowhere", ""}, DT.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("Import Error"))).ToArray())
        F.bSave.PerformClick()
        ' Saving skips the flagged row. "<0.1" is stored as 0.1 with its "<" flag set.
        Assert.Equal({"St1 20.5 False", "St1 0.1 True", "St3 19 False"}, FieldRows())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub ImportToScreenDeleteRowsRemovesTheSelectedRows()
        Dim File As String = FilledTemplate("ImportDelete")
        CType(MainWindow().rDataI.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fDataI1 = MyProject.Forms.fDataI1
        Watch(Function(D) Choose(D, File))
        F.bFile.PerformClick()
        F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Field"), True)
        F.bImport.PerformClick()
        F.lsTab.SelectedItem = "Field"
        ' The first and third rows picked with the record selectors.
        Dim View = F.gData.Controls.OfType(Of DataGridView)().First()
        ' The first and third rows are selected, so 20.5 and 18 go and "<0.1" and 19 stay.
        View.Rows(0).Selected = True
        View.Rows(2).Selected = True
        F.bDelete.PerformClick()
        Dim DT As DataTable = F.gData.DataSource
        ' Rows deleted from a DataTable stay in Rows until changes are accepted, and reading their
        ' fields throws. So they are filtered out first.
        Assert.Equal({"<0.1", "19"}, DT.Rows.Cast(Of DataRow).Where(Function(R) R.RowState <> DataRowState.Deleted).Select(Function(R) CStr(R("Temperature"))).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Import To Screen of a Vertical Import row of a category without depths (Flow), then Save.</summary>
    <Fact>
    Public Sub ImportToScreenSavesAVerticalRowWithoutDepths()
        NewDatabase("ImportVertical")
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        Dim File As String = GenerateTemplate()
        Using P As New ExcelPackage(New FileInfo(File))
            ' The depth cells D and E are left empty, because Flow has no depths. The value 7 goes
            ' in column H.
            Dim Row = {"Lake A", "St1", #6/3/2020#, Nothing, Nothing, "Flow", "Flow", 7}
            For C = 0 To 7
                P.Workbook.Worksheets("Vertical Import").Cells(3, C + 1).Value = Row(C)
            Next
            P.Save()
        End Using
        CType(MainWindow().rDataI.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fDataI1 = MyProject.Forms.fDataI1
        Watch(Function(D) Choose(D, File))
        F.bFile.PerformClick()
        F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Vertical Import"), True)
        F.bImport.PerformClick()
        F.bSave.PerformClick()
        ' Station 1 is found from the project and station names, and the value 7 is saved with it.
        Assert.Equal({"1 7"}, Query("SELECT StationID, Flow FROM Flow").Rows.Cast(Of DataRow).Select(Function(R) String.Join(" ", R.ItemArray)).ToArray())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub DirectImportListsTheBadRowAndSavesTheOthers()
        Dim File As String = FilledTemplate("ImportDirect")
        Dim Errors As DataTable = Nothing
        Watch(Function(D)
                  ' The import form is driven from inside the callback. The file dialog that bFile
                  ' opens comes back into this same function, where Choose answers it.
                  If TypeOf D Is fDataI2 Then
                      Dim F As fDataI2 = D
                      F.bFile.PerformClick()
                      F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Field"), True)
                      F.bImport.PerformClick()
                      Errors = F.gData.DataSource
                      F.Close()
                      Return True
                  End If
                  Return Choose(D, File)
              End Function)
        ' Data > Import, second item: import directly.
        CType(MainWindow().rDataI.Items(1).View, ToolStripItem).PerformClick()
        ' Sheet Field, row 5, column B: the third data row, whose station Nowhere does not exist.
        Assert.Equal({"Field 5 B Station doesn't exist"}, Errors.Rows.Cast(Of DataRow).Select(Function(R) String.Join(" ", R.ItemArray)).ToArray())
        ' The other three rows are saved as with import to screen.
        Assert.Equal({"St1 20.5 False", "St1 0.1 True", "St3 19 False"}, FieldRows())
    End Sub

    ''' <summary>Import Directly of the generated template's Station sheet: the coordinates typed in it are saved.</summary>
    <Fact>
    Public Sub DirectImportSavesTheStationsCoordinates()
        NewDatabase("ImportStation")
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Dim File As String = GenerateTemplate()
        Using P As New ExcelPackage(New FileInfo(File))
            ' Project, station, X, Y, group and distance, in the Station sheet's columns A to F.
            Dim Row = {"Lake A", "St1", 10.5, -20.25, "G1", 2}
            For C = 0 To 5
                P.Workbook.Worksheets("Station").Cells(3, C + 1).Value = Row(C)
            Next
            P.Save()
        End Using
        Watch(Function(D)
                  If TypeOf D Is fDataI2 Then
                      Dim F As fDataI2 = D
                      F.bFile.PerformClick()
                      F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Station"), True)
                      F.bImport.PerformClick()
                      F.Close()
                      Return True
                  End If
                  Return Choose(D, File)
              End Function)
        CType(MainWindow().rDataI.Items(1).View, ToolStripItem).PerformClick()
        ' The project name Lake A was turned into ProjectID 1.
        Assert.Equal({"1 St1 10.5 -20.25 G1 2"}, Query("SELECT ProjectID, Name, X, Y, [Group], Distance FROM Station").Rows.Cast(Of DataRow).Select(Function(R) String.Join(" ", R.ItemArray)).ToArray())
    End Sub

    ''' <summary>Lake A with stations St1 (distance 0) and St2 (distance 1); Field temperatures at St1 on five dates
    ''' (5, 3, 3, 9, 5: two modes, 5 met first) and at St2 on the first date ("&lt;7").</summary>
    Private Sub FiveValues(Name As String)
        NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'St2', 11, 21, '', 1, Null)")
        Dim V = {5, 3, 3, 9, 5}
        For I = 0 To 4
            ' June 1 to 5 of 2020 at station 1, from 0 to 1 m, with the temperatures 5, 3, 3, 9, 5
            ' and the flag 0.
            Execute("INSERT INTO Field VALUES (" & I + 1 & ", 1, 1, #6/" & I + 1 & "/2020#, 0, 1, " & V(I) & ", 0)")
        Next
        ' The flag -1 is Access's True, so this value is exported as "<7".
        Execute("INSERT INTO Field VALUES (6, 1, 2, #6/1/2020#, 0, 1, 7, -1)")
        MainWindow().GetData()
    End Sub

    <Fact>
    Public Sub ExportWritesTheRowsBackToTheirSheet()
        FiveValues("Export")
        ' A Stratification row with only station and date set. It is exported with its last two
        ' cells empty.
        Execute("INSERT INTO Metalimnion VALUES (Null, 1, #6/1/2020#, Null, Null)")
        Dim File As String = Path.Combine(Path.GetTempPath(), "Export-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Watch(Function(D)
                  If TypeOf D Is fDataE Then
                      Dim F As fDataE = D
                      F.bFile.PerformClick()
                      F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Field"), True)
                      F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Stratification"), True)
                      ' Checking the root node selects every station.
                      F.TV.Nodes(0).Checked = True
                      F.bExport.PerformClick()
                      F.Close()
                      Return True
                  End If
                  Return Choose(D, File)
              End Function)
        CType(MainWindow().rDataE.View, ToolStripItem).PerformClick()
        Assert.Contains("Export data finished.", Messages)
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Field")
            Assert.Equal({"Project Name", "Station Name", "Date", "From Depth", "To Depth", "Temperature"}, Enumerable.Range(1, 6).Select(Function(C) S.Cells(1, C).Text).ToArray())
            ' Rows are ordered by station, then by date, from sheet row 3. The flagged 7 is
            ' written back as "<7".
            Assert.Equal({"Lake A St1 6/1/2020 0 1 5", "Lake A St1 6/2/2020 0 1 3", "Lake A St1 6/3/2020 0 1 3", "Lake A St1 6/4/2020 0 1 9", "Lake A St1 6/5/2020 0 1 5", "Lake A St2 6/1/2020 0 1 <7"},
                         Enumerable.Range(3, 6).Select(Function(R) String.Join(" ", Enumerable.Range(1, 6).Select(Function(C) S.Cells(R, C).Text))).ToArray())
            Assert.Equal("Lake A St1 6/1/2020  ", String.Join(" ", Enumerable.Range(1, 5).Select(Function(C) P.Workbook.Worksheets("Stratification").Cells(3, C).Text)))
        End Using
    End Sub

    ''' <summary>Excel's definitions on 3, 3, 5, 5, 9 (in the order 5, 3, 3, 9, 5): MODE the first of the tied values, STDEV with n - 1, PERCENTILE interpolated at
    ''' (n - 1)k, SKEW and KURT with their sample corrections.</summary>
    <Fact>
    Public Sub DescriptiveStatisticsFollowExcelsWorksheetFunctions()
        FiveValues("Descriptive")
        Dim Main As fMain = MainWindow()
        CType(Main.rStatistic.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fStatisticD = MyProject.Forms.fStatisticD
        F.TV.Nodes(0).Nodes("S1").Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.bView.PerformClick()
        Dim DT As DataTable = F.gData.DataSource
        ' Reads the Value cell of the row whose Description matches.
        Dim Value = Function(Name As String) CStr(DT.Rows.Cast(Of DataRow).First(Function(R) R("Description") = Name)("Value"))
        ' Worked on 3, 3, 5, 5, 9: the mean is 25 / 5 = 5 and the range is 9 - 3 = 6. Skewness is
        ' 5 / (4 · 3) · 48 / 6^1.5 ≈ 1.3608. Kurtosis is 5 · 6 / (4 · 3 · 2) · 288 / 36 - 3 · 16 /
        ' 6 = 10 - 8 = 2.
        Assert.Equal({"5", "5", "5", "5", "9", "3", "1.3608", "2", "6"}, {"Points Collected", "Mode", "Mean", "Median", "Maximum Value", "Minimum Value", "Skewness", "Kurtosis", "Range"}.Select(Value).ToArray())
        ' K from 1 to 9 gives the 90th down to the 10th percentile. For the 90th, (5 - 1) · 0.9 =
        ' 3.6, which lies between 5 and 9: 5 + 0.6 · 4 = 7.4. For the 40th, 1.6 gives 3 + 0.6 · 2
        ' = 4.2.
        Assert.Equal({"7.4", "5.8", "5", "5", "5", "4.2", "3.4", "3", "3"}, Enumerable.Range(1, 9).Select(Function(K) Value((100 - 10 * K) & " Percentile")).ToArray())
        ' The squared deviations sum to 4 + 4 + 0 + 0 + 16 = 24. Then 24 / 4 = 6, and √6 ≈ 2.4495.
        ' The standard error is √6 / √5 ≈ 1.0954.
        Assert.Equal({"2.4495", "1.0954"}, {"Standard Deviation", "Standard Error"}.Select(Value).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Graph > Distance Plot, viewed for Lake A by month (as it opens), then Export: the Data sheet holds
    ''' the chart's points and its series name (June's averages: 5 at St1, "&lt;7" as 3.5 at St2).</summary>
    <Fact>
    Public Sub GraphExportWritesTheChartsPoints()
        FiveValues("GraphExport")
        Dim Main As fMain = MainWindow()
        Dim File As String = Path.Combine(Path.GetTempPath(), "Graph-" & Guid.NewGuid().ToString("N") & ".xlsx")
        CType(Main.rGraph.Items.First(Function(I) I.Text = "Distance Plot").View, ToolStripItem).PerformClick()
        Dim F As fGraphD = MyProject.Forms.fGraphD
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.bView.PerformClick()
        Watch(Function(D) Choose(D, File))
        F.bExport.PerformClick()
        Assert.Contains("Exporting graph finished.", Messages)
        ' Every series' points, in order, written as "x y".
        Dim Points = F.Graph.ChartGroups(0).ChartData.SeriesList.Cast(Of C1.Win.C1Chart.ChartDataSeries) _
            .SelectMany(Function(S) S.PointData.Cast(Of PointF)).Select(Function(P) P.X & " " & P.Y).ToArray()
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Data")
            ' The sheet holds the same points from row 3, with x in column C and y in column D.
            Assert.Equal(Points, Enumerable.Range(3, Points.Length).Select(Function(R) S.Cells(R, 3).Text & " " & S.Cells(R, 4).Text).ToArray())
            ' Distance 0 is St1's June mean of 5. Distance 1 is St2's "<7", plotted as 3.5.
            Assert.Equal({"0 5", "1 3.5"}, Points)
            Assert.Equal(F.Graph.ChartGroups(0).ChartData(0).Label, S.Cells("A3").Text)
            Assert.Equal("°C", S.Cells("D2").Text)
            ' The Graph chart sheet holds one series.
            Assert.Equal(1, CType(P.Workbook.Worksheets("Graph"), ExcelChartsheet).Chart.Series.Count)
        End Using
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Statistic > Descriptive > Export: the parameter's unit under its name.</summary>
    <Fact>
    Public Sub DescriptiveStatisticsExportWritesTheUnit()
        FiveValues("DescriptiveExport")
        Dim File As String = Path.Combine(Path.GetTempPath(), "Descriptive-" & Guid.NewGuid().ToString("N") & ".xlsx")
        CType(MainWindow().rStatistic.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fStatisticD = MyProject.Forms.fStatisticD
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.bView.PerformClick()
        Watch(Function(D) Choose(D, File))
        F.bExport.PerformClick()
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets(1)
            ' The parameter's name is in F1, with its unit below it in F2.
            Assert.Equal({"Temperature", "°C"}, {S.Cells("F1").Text, S.Cells("F2").Text})
        End Using
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Statistic > Average > Export of a station category: each row names its project.</summary>
    <Fact>
    Public Sub AverageExportOfAStationCategoryNamesTheProject()
        FiveValues("AverageExport")
        Dim File As String = Path.Combine(Path.GetTempPath(), "Average-" & Guid.NewGuid().ToString("N") & ".xlsx")
        CType(MainWindow().rStatistic.Items(1).View, ToolStripItem).PerformClick()
        Dim F As fStatisticA = MyProject.Forms.fStatisticA
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.bView.PerformClick()
        Watch(Function(D) Choose(D, File))
        F.bExport.PerformClick()
        ' Exactly one message, so the export reported nothing else.
        Assert.Equal({"Exporting statistic finished."}, Messages)
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Statistic")
            ' A3 names the project of the first row, and F2 holds the unit.
            Assert.Equal({"Lake A", "°C"}, {S.Cells("A3").Text, S.Cells("F2").Text})
        End Using
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Graph > Profile > Export with a second parameter: each parameter's unit under its name.</summary>
    <Fact>
    Public Sub ProfileExportWritesTheUnitOfTheSecondParameter()
        FiveValues("ProfileExport")
        ' Oxygen is registered with the unit mg/L and the column letter G. The CategoryD query in
        ' the wizard test reads that letter back.
        Execute("INSERT INTO CategoryD VALUES (1, 0, 'Oxygen', 0, 'mg/L', 0, 0, 0, 'G', Null)")
        ' Like every parameter, Oxygen gets a value column and a "<" flag column.
        Execute("ALTER TABLE Field ADD COLUMN Oxygen Double, [Oxygen<] YesNo")
        Execute("UPDATE Field SET Oxygen = 9")
        Dim File As String = Path.Combine(Path.GetTempPath(), "Profile-" & Guid.NewGuid().ToString("N") & ".xlsx")
        GraphTests2.OpenGraph(MainWindow(), "Profile")
        Dim F As fGraphP = MyProject.Forms.fGraphP
        F.TV.SelectedNode = F.TV.Nodes(0).Nodes(0).Nodes(0)
        ' Index 1 is Temperature and index 2 is Oxygen, as the export's headings show.
        F.lsParameter.SelectedIndex = 1
        F.lsParameter2.SelectedIndex = 2
        F.bView.PerformClick()
        Watch(Function(D) Choose(D, File))
        F.bExport.PerformClick()
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Data")
            ' Temperature's heading and unit are in column B, and Oxygen's are in column C.
            Assert.Equal({"Temperature °C", "Oxygen mg/L"}, {S.Cells("B1").Text & " " & S.Cells("B2").Text, S.Cells("C1").Text & " " & S.Cells("C2").Text})
        End Using
        F.bClose.PerformClick()
    End Sub
End Class
