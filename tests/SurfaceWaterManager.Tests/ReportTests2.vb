Imports SurfaceWaterManager.My

''' <summary>Report > Monthly / Yearly > Elevation, Distance Plot, Range Plot and Comparison, Report > All
''' Graphs and All Parameters Trend: the PDF read back as ReportTests does, and the points, labels and colours of the
''' last chart.</summary>
Public Class ReportTests2
    Implements IDisposable

    ''' <summary>Closes the main window, as ReportTests does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MyProject.Forms.fMain.Close()
    End Sub

    ''' <summary>Lake B with St1 at 0 km and St2 at 2 km; Field temperatures at 0 m and 5 m on 1 May and 1 June of 2019
    ''' and 2020 (date k = 0 to 3): 10 + k + station at 0 m, 4 °C less at 5 m.</summary>
    Friend Shared Function Lake(Name As String) As fMain
        ADPath = Path.GetTempPath() & "SurfaceWaterManager-Reports/"
        Directory.CreateDirectory(ADPath)
        Dim Main As fMain = NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, 'Lake B', 'B', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'St2', 11, 21, '', 2, Null)")
        Dim Dates = {"5/1/2019", "6/1/2019", "5/1/2020", "6/1/2020"}, N = 0
        For S = 1 To 2 : For K = 0 To 3 : For Each D In {0, 5}
                    N += 1
                    Execute("INSERT INTO Field VALUES (" & N & ", 1, " & S & ", #" & Dates(K) & "#, " & D & ", " & D & ", " & 10 + K + S - D * 0.8 & ", 0)")
                Next : Next : Next
        Main.GetData()
        Return Main
    End Function

    ''' <summary>Opens a report of the Monthly or Yearly menu.</summary>
    Private Function Open(Of T As Form)(Menu As C1.Win.C1Ribbon.RibbonMenu, Item As String) As T
        CType(Menu.Items.First(Function(I) I.Text = Item).View, ToolStripItem).PerformClick()
        Return MyProject.Forms.fMain.MdiChildren.OfType(Of T).Last()
    End Function

    ''' <summary>Ticks the project, picks Field > Temperature (if the report lists parameters) and views the report.</summary>
    Private Sub View(TV As TreeView, tvP As TreeView, bView As IButtonControl)
        TV.Nodes(0).Checked = True
        If tvP IsNot Nothing Then tvP.SelectedNode = tvP.Nodes(0).Nodes(0)
        Watch()
        bView.PerformClick()
        Assert.Empty(Messages)
    End Sub

    ''' <summary>Each series of a chart: its label and its points as x:y.</summary>
    Private Shared Function Series(Graph As C1.Win.C1Chart.C1Chart) As String()
        Return Graph.ChartGroups(0).ChartData.SeriesList.Cast(Of C1.Win.C1Chart.ChartDataSeries).Select(
            Function(S) S.Label & " " & String.Join(" ", S.PointData.Cast(Of PointF).Select(Function(P) P.X & ":" & P.Y))).ToArray()
    End Function

    <Fact>
    Public Sub MonthlyElevationReportHasTwoChartsAPageAndNoMap()
        Dim Main As fMain = Lake("Elevation")
        For Each R In {"1, 1, Null, #5/1/2019#, 0, 0, 100, 0", "2, 1, Null, #5/11/2019#, 0, 0, 101, 0", "3, 1, Null, #6/1/2019#, 0, 0, 102, 0",
                       "4, 1, Null, #7/1/2019#, 0, 0, 103, 0", "5, 1, Null, #7/21/2019#, 0, 0, 105, 0"}
            Execute("INSERT INTO Elevation VALUES (" & R & ")")
        Next
        Dim F = Open(Of fReportEF)(Main.rReportM, "Elevation")
        View(F.TV, Nothing, F.bView)
        ' Three months: the header with May and June on page 1, July on page 2 (days from the month's first sample).
        Dim Read = ReportTests.Pdf(ADPath & "ReportME.PDF")
        Assert.Equal(2, Read.Pages)
        For Each Line In {"Elevation Monthly Report", "Lake B", "Date Range :", #5/1/2019# & " to " & #7/21/2019#}
            Assert.Contains(Line, Read.Text)
        Next
        Assert.DoesNotContain("Station List", Read.Text)
        Assert.Equal({" 0:103 20:105"}, Series(F.Graph))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub YearlyDistancePlotReportHasAPagePerYear()
        Dim F = Open(Of fReportD)(Lake("Distance").rReportY, "Distance Plot")
        View(F.TV, F.tvP, F.bView)
        Dim Read = ReportTests.Pdf(ADPath & "ReportYD.PDF")
        Assert.Equal(3, Read.Pages)
        For Each Line In {"Temperature Distance Plot Yearly Report", "1. St1 (10, 20)", "2. St2 (11, 21)", #5/1/2019# & " to " & #6/1/2020#}
            Assert.Contains(Line, Read.Text)
        Next
        ' 2020: a series per sampling date along the stations' distances; the average plot holds the year's mean per station.
        Assert.Equal({#5/1/2020# & " 0:11 2:12", #6/1/2020# & " 0:12 2:13"}, Series(F.Graph))
        Assert.Equal({"Average 0:11.5 2:12.5"}, Series(F.Graph2))
        ' Save, cancelled in its dialog: no copy under the offered name.
        Watch(Function(D)
                  D.CancelButton.PerformClick()
                  Return True
              End Function)
        F.bSave.PerformClick()
        Assert.False(File.Exists(F.dSave.FileName))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub MonthlyRangePlotReportDrawsTheMinimumAndMaximum()
        Dim F = Open(Of fReportR)(Lake("Range").rReportM, "Range Plot")
        View(F.TV, F.tvP, F.bView)
        ' The map page, then the four months two a page; June 2020 spans 10 (St1 at 5 m) to 15 (St2 at 0 m).
        Dim Read = ReportTests.Pdf(ADPath & "ReportMR.PDF")
        Assert.Equal(3, Read.Pages)
        Assert.Contains("Temperature Range Plot Monthly Report", Read.Text)
        Assert.Equal({"Minimum 0:10", "Maximum 0:15"}, Series(F.Graph))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub YearlyComparisonReportHasASeriesPerStation()
        Dim F = Open(Of fReportC)(Lake("Comparison").rReportY, "Comparison")
        View(F.TV, F.tvP, F.bView)
        Dim Read = ReportTests.Pdf(ADPath & "ReportYC.PDF")
        Assert.Equal(2, Read.Pages)
        Assert.Contains("Temperature Comparison Yearly Report", Read.Text)
        ' 2020: each station's means on 1 May (day 0) and 1 June (day 31).
        Assert.Equal({"St1 0:11 31:12", "St2 0:12 31:13"}, Series(F.Graph))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub YearlyComparisonReportAveragedByMonthLabelsEveryMonth()
        Dim F = Open(Of fReportC)(Lake("ComparisonMonth").rReportY, "Comparison")
        F.lsTimeU.SelectedIndex = 1
        View(F.TV, F.tvP, F.bView)
        ' 2020: May at day 0 and June at day 31, each month named under its points.
        Assert.Equal({"0 May", "31 Jun"}, F.Graph.ChartArea.AxisX.ValueLabels.Cast(Of C1.Win.C1Chart.ValueLabel).Select(Function(V) V.NumericValue & " " & V.Text))
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Opens Report > All Graphs on a lake and picks Field > Temperature.</summary>
    Private Function AllGraphs(Name As String) As fReportA
        CType(Lake(Name).rReportA.View, ToolStripItem).PerformClick()
        Dim F As fReportA = MyProject.Forms.fReportA
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        Return F
    End Function

    <Fact>
    Public Sub AllGraphsReportWithoutPlanktonSpeciesWritesEveryChart()
        ' The new database's plankton categories hold only their Total.
        Dim F = AllGraphs("AllGraphsNoSpecies")
        View(F.TV, Nothing, F.bView)
        Assert.Equal(10, ReportTests.Pdf(ADPath & "Report.PDF").Pages)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllGraphsReportOfTheIsothermalLayer()
        Dim F = AllGraphs("AllGraphsIsothermal")
        For Each D In {"5/1/2019", "6/1/2019", "5/1/2020", "6/1/2020"}
            Execute("INSERT INTO Metalimnion VALUES (1, 2, #" & D & "#, 0, 0)")
        Next
        F.cStratification.Checked = True
        F.lsStratification.SelectedIndex = 3
        View(F.TV, Nothing, F.bView)
        ' The distance plot names the layer, and its average holds St2 (2 km), the isothermal station, alone.
        Assert.Equal("Isothermal", F.GraphD.ChartLabels("StratificationV").Text)
        Assert.Equal({"Average 2:11.5"}, Series(F.GraphD2))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllGraphsReportWithoutLinesDrawsNoDistanceLines()
        Dim F = AllGraphs("AllGraphsNoLine")
        F.cViewL.Checked = False
        View(F.TV, Nothing, F.bView)
        Assert.All(F.GraphD.ChartGroups(0).ChartData.SeriesList.Cast(Of C1.Win.C1Chart.ChartDataSeries),
                   Sub(S) Assert.Equal(C1.Win.C1Chart.LinePatternEnum.None, S.LineStyle.Pattern))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllGraphsReportDrawsASpeciesInItsSavedColour()
        Dim F = AllGraphs("AllGraphsColour")
        Execute("INSERT INTO CategoryD VALUES (13, 0, 'Daphnia', 9, '', 0, 0, 0, 'G', " & Color.Teal.ToArgb() & ")")
        Execute("ALTER TABLE [Phytoplankton Biomass] ADD COLUMN Daphnia DOUBLE, [Daphnia<] BIT")
        View(F.TV, Nothing, F.bView)
        ' The last plankton charts are Phytoplankton Biomass's.
        Assert.Equal(Color.Teal.ToArgb(), F.GraphPZ.ChartGroups(0).ChartData(0).FillStyle.Color1.ToArgb())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllParametersTrendReportAveragedByYear()
        CType(Lake("AllParametersYear").rReportAT.View, ToolStripItem).PerformClick()
        Dim F As fReportAT = MyProject.Forms.fReportAT
        F.cTimeU.Checked = True
        F.lsTimeU.SelectedIndex = 2
        View(F.TV, Nothing, F.bView)
        ' The cover, then St1's and St2's charts; St2's yearly means sit on 1 January 2019 and 2020.
        Assert.Equal(2, ReportTests.Pdf(ADPath & "ReportTA.PDF").Pages)
        Assert.Equal({" 0:10.5 365:12.5"}, Series(F.Graph))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllParametersTrendReportNotAveragedHalvesALessThanValue()
        CType(Lake("AllParametersRaw").rReportAT.View, ToolStripItem).PerformClick()
        Dim F As fReportAT = MyProject.Forms.fReportAT
        Execute("UPDATE Field SET [Temperature<] = -1 WHERE ID = 15")
        F.cTimeU.Checked = False
        View(F.TV, Nothing, F.bView)
        ' St2's eight samples, its "<15" of 1 June 2020 at 0 m drawn at 7.5.
        Assert.Equal({7.5F, 8, 9, 10, 11, 12, 13, 14}, F.Graph.ChartGroups(0).ChartData(0).PointData.Cast(Of PointF).Select(Function(P) P.Y).OrderBy(Function(Y) Y))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub AllParametersTrendReportOfEqualValuesHasNoRSquared()
        CType(Lake("AllParametersEqual").rReportAT.View, ToolStripItem).PerformClick()
        Dim F As fReportAT = MyProject.Forms.fReportAT
        Execute("UPDATE Field SET Temperature = 7")
        View(F.TV, Nothing, F.bView)
        Assert.Equal("-", F.Graph.ChartLabels("RegressionCV").Text)
        F.bClose.PerformClick()
    End Sub
End Class
