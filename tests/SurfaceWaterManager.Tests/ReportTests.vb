Imports SurfaceWaterManager.My

''' <summary>The PDF reports: Report > Yearly > Trend, Report > All Graphs and the others, viewed and saved
''' through their forms' own buttons; the written PDF read back with poppler's pdfinfo and pdftotext, or the charts' points.</summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>Closes the main window, whose progress bar the jobs painted: left to the end of the run, Mono finalizes that
    ''' bar's back buffer and then disposes it again from its tool strip host, which ends the run.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MyProject.Forms.fMain.Close()
    End Sub

    ''' <summary>Lake A with stations St1 (10, 20) and St2 (11, 21); Field temperatures at St1 in 2019 and 2020; one
    ''' species (Daphnia, column G) in each plankton category, as Project > Parameters adds it.</summary>
    Private Function Lake(Name As String) As fMain
        ' GDI+ (libgdiplus) opens the chart pictures itself and does not see MONO_IOMAP: the scratch folder is given with "/".
        ADPath = Path.GetTempPath() & "SurfaceWaterManager-Reports/"
        Directory.CreateDirectory(ADPath)
        Dim Main As fMain = NewDatabase(Name)
        For Each C In {10, 11, 12, 13}
            Execute("INSERT INTO CategoryD VALUES (" & C & ", 0, 'Daphnia', 7, '', 0, 0, 0, 'G', Null)")
            Execute("ALTER TABLE [" & Query("SELECT Name FROM Category WHERE ID = " & C).Rows(0)(0) & "] ADD COLUMN Daphnia DOUBLE, [Daphnia<] BIT")
        Next
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'St2', 11, 21, '', 1, Null)")
        Dim Dates = {#5/1/2019#, #6/1/2019#, #7/1/2019#, #5/1/2020#, #6/1/2020#, #7/1/2020#}
        For I = 0 To 5
            Execute("INSERT INTO Field VALUES (" & I + 1 & ", 1, 1, #" & Dates(I).ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture) & "#, 0, 1, " & 10 + I & ", 0)")
        Next
        Main.GetData()
        Return Main
    End Function

    ''' <summary>The page count and the text of a PDF, as poppler reads them.</summary>
    Friend Shared Function Pdf(File As String) As (Pages As Integer, Text As String)
        Dim Run = Function(Tool As String, Args As String)
                      Dim P = Process.Start(New ProcessStartInfo(Tool, Args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
                      Dim Output = P.StandardOutput.ReadToEnd()
                      P.WaitForExit()
                      Return Output
                  End Function
        Dim Info As String = Run("pdfinfo", """" & File & """")
        Dim Pages = CInt(Info.Split({vbLf}, StringSplitOptions.None).First(Function(L) L.StartsWith("Pages:")).Substring(6).Trim())
        Return (Pages, Run("pdftotext", "-layout """ & File & """ -"))
    End Function

    ''' <summary>Save, with the file chosen in its dialog: the bytes written there.</summary>
    Private Function Save(Click As Action, File As String) As Byte()
        Watch(Function(D) Choose(D, File))
        Click()
        Return IO.File.ReadAllBytes(File)
    End Function

    Private Function NewFile() As String
        Return Path.Combine(Path.GetTempPath(), "Report-" & Guid.NewGuid().ToString("N") & ".pdf")
    End Function

    <Fact>
    Public Sub YearlyTrendReportWritesTheHeaderTheMapAndAChartPerYear()
        Dim Main As fMain = Lake("YearlyTrend")
        CType(Main.rReportY.Items.First(Function(I) I.Text = "Trend").View, ToolStripItem).PerformClick()
        Dim F As fReportT = Main.MdiChildren.OfType(Of fReportT).Last()
        F.TV.Nodes(0).Nodes("S1").Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        Dim Report As String = ADPath & "ReportYT.PDF"
        Dim Read = Pdf(Report)
        ' Page 1: title, project, stations, date range and the station map; page 2: the charts of 2019 and 2020.
        Assert.Equal(2, Read.Pages)
        For Each Line In {"Surface Water Manager", "Temperature Trend Yearly Report", "Project Name :", "Lake A", "Station List :",
                          "1. St1 (10, 20)", "Date Range :", #5/1/2019# & " to " & #7/1/2020#}
            Assert.Contains(Line, Read.Text)
        Next
        Assert.Equal(IO.File.ReadAllBytes(Report), Save(AddressOf F.bSave.PerformClick, NewFile()))

        ' A date range with no data: the message, and no report written.
        IO.File.Delete(Report)
        F.cRangeD.Checked = True
        F.lsDate1.Value = #1/1/2015#
        F.lsDate2.Value = #12/31/2015#
        Watch()
        F.bView.PerformClick()
        Assert.Equal({"There is no data for selected project / station / date range."}, Messages)
        Assert.False(IO.File.Exists(Report))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub YearlyTrendReportNotAveragedHalvesALessThanValue()
        Dim Main As fMain = Lake("YearlyTrendRaw")
        Execute("UPDATE Field SET [Temperature<] = -1 WHERE ID = 6")
        CType(Main.rReportY.Items.First(Function(I) I.Text = "Trend").View, ToolStripItem).PerformClick()
        Dim F As fReportT = Main.MdiChildren.OfType(Of fReportT).Last()
        F.TV.Nodes(0).Nodes("S1").Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.cTimeU.Checked = False
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' 2020: 13 and 14, then "<15" on 1 July as 7.5, as the averaged chart takes it.
        Assert.Equal({13.0F, 14.0F, 7.5F}, Points(F.Graph, 0).Select(Function(P) P.Y))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllGraphsReportWritesTheHeaderTheMapAndEveryChart()
        Dim Main As fMain = Lake("AllGraphs")
        CType(Main.rReportA.View, ToolStripItem).PerformClick()
        Dim F As fReportA = MyProject.Forms.fReportA
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        Dim Read = Pdf(ADPath & "Report.PDF")
        ' Page 1: title, project, stations and map; then two charts a page for the 18 charts.
        Assert.Equal(10, Read.Pages)
        For Each Line In {"Surface Water Manager", "Temperature Report", "Project Name :", "Lake A", "Station List :", "1. St1 (10, 20)", "2. St2 (11, 21)"}
            Assert.Contains(Line, Read.Text)
        Next
        Assert.Equal(IO.File.ReadAllBytes(ADPath & "Report.PDF"), Save(AddressOf F.bSave.PerformClick, NewFile()))
        ' The distance plot: a series per month, holding that month's point at St1 (0 km).
        Dim Months = F.GraphD.ChartGroups(0).ChartData.SeriesList.Cast(Of C1.Win.C1Chart.ChartDataSeries)
        Assert.Equal({"May 2019 0:10", "Jun 2019 0:11", "Jul 2019 0:12", "May 2020 0:13", "Jun 2020 0:14", "Jul 2020 0:15"},
                     Months.Select(Function(S) S.Label & " " & String.Join(" ", S.PointData.Cast(Of PointF).Select(Function(P) P.X & ":" & P.Y))).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Report > Daily > Profile.</summary>
    <Fact>
    Public Sub DailyProfileReportDrawsAProfilePerDate()
        Dim Main As fMain = Lake("DailyProfile")
        CType(Main.rReportD.View, ToolStripDropDownItem).ShowDropDown()
        Click(Main.rReportD, 0)
        Dim F As fReportP = MyProject.Forms.fReportP
        F.TV.SelectedNode = F.TV.Nodes(0).Nodes(0)
        ' Parameter 1 still "-", as the form opens.
        Watch()
        F.bView.PerformClick()
        Assert.Equal({"Please select parameter."}, Messages)
        F.lsParameter.SelectedIndex = 1
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        Dim Read = Pdf(ADPath & "ReportDP.PDF")
        ' Page 1: title, project, station and date range; then two profiles a page for the six sampling dates.
        Assert.Equal(4, Read.Pages)
        For Each Line In {"Profile Daily Report", "Lake A", "St1", #5/1/2019# & " to " & #7/1/2020#}
            Assert.Contains(Line, Read.Text)
        Next
        ' Save, cancelled in its dialog: no copy under the offered name.
        Watch(AddressOf CancelFile)
        F.bSave.PerformClick()
        Assert.False(File.Exists(F.dSave.FileName))
        F.bClose.PerformClick()
    End Sub

    ''' <summary>The points of a series of a report form's chart.</summary>
    Private Shared Function Points(Graph As C1.Win.C1Chart.C1Chart, Series As Integer) As PointF()
        Return Graph.ChartGroups(0).ChartData(Series).PointData.Cast(Of PointF).ToArray()
    End Function

    <Fact>
    Public Sub ProfileReportDrawsTheLastSampleParameterOfTheLastCategory()
        Dim Main As fMain = Lake("Profile")
        Execute("INSERT INTO [Phytoplankton Biomass] (ID, StationID, [Date], DepthF, DepthT, Daphnia) VALUES (1, 1," & DateToS(#7/1/2020#) & ", 0, 2, 4)")
        CType(Main.rReportD.View, ToolStripDropDownItem).ShowDropDown()
        Click(Main.rReportD, 0)
        Dim F As fReportP = MyProject.Forms.fReportP
        F.TV.SelectedNode = F.TV.Nodes(0).Nodes(0)
        F.lsParameter.SelectedIndex = 1
        ' The sample list offers the last parameter of the last category, and its station filter finds the sample.
        Dim Samples As DataTable = F.lsParameter3.DataSource
        F.lsParameter3.SelectedIndex = Samples.Rows.IndexOf(Samples.Select("Parameter = 'Phytoplankton Biomass - Daphnia'").Single())
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' The cover and the six dates' charts two a page; the last chart (7/1/2020) has the sample at depth 1.
        Dim Read = Pdf(ADPath & "ReportDP.PDF")
        Assert.Equal(4, Read.Pages)
        Assert.Contains("Profile Daily Report", Read.Text)
        Assert.Equal({1.0F}, Points(F.Graph, 1).Select(Function(P) P.Y))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub PlanktonReportGroupsByTheAverageUnitChosenBeforeTheFirstView()
        Dim Main As fMain = Lake("Plankton")
        Dim Dates = {#5/1/2020#, #5/15/2020#, #6/1/2020#}
        For I = 0 To 2
            Execute("INSERT INTO [Zooplankton Concentration] (ID, StationID, [Date], DepthF, DepthT, Total, Daphnia) VALUES (" & I + 1 & ", 1," & DateToS(Dates(I)) & ", 0, 1, 10, " & I + 2 & ")")
        Next
        CType(Main.rReportY.Items.First(Function(I) I.Text = "Zooplankton Concentration").View, ToolStripItem).PerformClick()
        Dim F As fReportPZ = Main.MdiChildren.OfType(Of fReportPZ).Last()
        F.TV.Nodes(0).Nodes("S1").Checked = True
        F.lsTimeU.SelectedIndex = 1
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' Averaged by month: May and June 2020, one point each.
        Assert.Equal({0.0F, 31.0F}, Points(F.Graph, 0).Select(Function(P) P.X))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub PlanktonReportDrawsTheSpeciesLeftTicked()
        Dim Main As fMain = Lake("PlanktonTicked")
        Execute("INSERT INTO CategoryD VALUES (10, 0, 'Bosmina', 7, '', 0, 0, 0, 'H', Null)")
        Execute("ALTER TABLE [Zooplankton Concentration] ADD COLUMN Bosmina DOUBLE, [Bosmina<] BIT")
        Execute("INSERT INTO [Zooplankton Concentration] (ID, StationID, [Date], DepthF, DepthT, Total, Daphnia, Bosmina) VALUES (1, 1," & DateToS(#5/1/2020#) & ", 0, 1, 10, 2, 3)")
        CType(Main.rReportY.Items.First(Function(I) I.Text = "Zooplankton Concentration").View, ToolStripItem).PerformClick()
        Dim F As fReportPZ = Main.MdiChildren.OfType(Of fReportPZ).Last()
        F.TV.Nodes(0).Nodes("S1").Checked = True
        ' Daphnia (the first in the list) unticked: Bosmina alone, with its PDF.
        F.lsParameter.SetItemChecked(0, False)
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        Assert.Equal("Bosmina", F.Graph.ChartGroups(0).ChartData(0).Label)
        Assert.Equal(2, Pdf(ADPath & "ReportYZo.PDF").Pages)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub SeasonalTrendReportAveragedByMonthWritesAChartPerYear()
        Dim Main As fMain = Lake("SeasonalTrend")
        CType(Main.rReportY.Items.First(Function(I) I.Text = "Seasonal Trend").View, ToolStripItem).PerformClick()
        Dim F As fReportTS = MyProject.Forms.fReportTS
        F.TV.Nodes(0).Nodes("S1").Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.cTimeU.Checked = True
        F.lsTimeU.SelectedIndex = 1
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' The cover with the map, then the charts of 2019 and 2020.
        Dim Read = Pdf(ADPath & "ReportYTS.PDF")
        Assert.Equal(2, Read.Pages)
        Assert.Contains("Temperature Seasonal Trend Yearly Report", Read.Text)
        ' Save, cancelled in its dialog: no copy under the offered name.
        Watch(AddressOf CancelFile)
        F.bSave.PerformClick()
        Assert.False(File.Exists(F.dSave.FileName))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub YearlyStratificationReportWritesAPagePerYear()
        Dim Main As fMain = Lake("Stratification")
        For Each D In {#5/1/2019#, #6/1/2019#, #7/1/2019#, #5/1/2020#, #6/1/2020#, #7/1/2020#}
            Execute("INSERT INTO Metalimnion VALUES (1, 1," & DateToS(D) & ", 2, 5)")
        Next
        CType(Main.rReportY.Items.First(Function(I) I.Text = "Stratification").View, ToolStripItem).PerformClick()
        Dim F As fReportS = Main.MdiChildren.OfType(Of fReportS).Last()
        F.TV.Nodes(0).Nodes("S1").Checked = True
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' The cover, then one page per year with the layers and the bottom line.
        Dim Read = Pdf(ADPath & "ReportYS.PDF")
        Assert.Equal(3, Read.Pages)
        Assert.Contains("Stratification Yearly Report", Read.Text)
        ' Save, cancelled in its dialog: no copy under the offered name.
        Watch(AddressOf CancelFile)
        F.bSave.PerformClick()
        Assert.False(File.Exists(F.dSave.FileName))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllGraphsReportAveragedByYearPlotsEverySeasonalDate()
        Dim Main As fMain = Lake("AllGraphsYear")
        CType(Main.rReportA.View, ToolStripItem).PerformClick()
        Dim F As fReportA = MyProject.Forms.fReportA
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.lsTimeU.SelectedIndex = 2
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' The trend has the two years; the seasonal trend has each of the six dates.
        Assert.Equal(2, Points(F.GraphT, 0).Length)
        Assert.Equal(6, Points(F.GraphTS, 0).Length)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllGraphsReportByGroupDrawsTheElevationOfTheGroupsProjects()
        Dim Main As fMain = Lake("AllGraphsGroup")
        Execute("UPDATE Station SET [Group] = 'North' WHERE ID = 1")
        Execute("INSERT INTO Project VALUES (2, 'Lake B', 'B', '')")
        Execute("INSERT INTO Station VALUES (3, 2, 'St3', 12, 22, '', 0, Null)")
        Execute("INSERT INTO Elevation VALUES (1, 1, Null, #5/1/2019#, Null, Null, 100, 0)")
        Execute("INSERT INTO Elevation VALUES (2, 2, Null, #5/1/2019#, Null, Null, 200, 0)")
        CType(Main.rReportA.View, ToolStripItem).PerformClick()
        Dim F As fReportA = MyProject.Forms.fReportA
        F.cGroup.Checked = True
        F.lsGroup.SelectedIndex = 0
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        ' The chart is drawn again for Flow: its Elevation points are read as it is invalidated, which needs a handle.
        Dim Elevation As Single() = Nothing
        F.GraphEF.Handle.ToString()
        AddHandler F.GraphEF.Invalidated, Sub() If F.GraphEF.Header.Text = "Elevation" Then Elevation = Points(F.GraphEF, 0).Select(Function(P) P.Y).ToArray()
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        Assert.True(IO.File.Exists(ADPath & "Report.PDF"))
        ' Elevation is kept by project: Lake A's, whose St1 is in the group.
        Assert.Equal({100.0F}, Elevation)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllParametersTrendReportByGroupListsTheGroupsStations()
        Dim Main As fMain = Lake("AllParametersGroup")
        Execute("UPDATE Station SET [Group] = 'North' WHERE ID = 1")
        CType(Main.rReportAT.View, ToolStripItem).PerformClick()
        Dim F As fReportAT = MyProject.Forms.fReportAT
        F.cGroup.Checked = True
        F.lsGroup.SelectedIndex = 0
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' The cover lists St1 alone, then St1's Temperature chart.
        Dim Read = Pdf(ADPath & "ReportTA.PDF")
        Assert.Equal(2, Read.Pages)
        Assert.Contains("1. St1 (10, 20)", Read.Text)
        Assert.DoesNotContain("St2", Read.Text)
        F.bClose.PerformClick()
    End Sub
End Class
