Imports SurfaceWaterManager.My

''' <summary>
''' Graph > Profile, Graph > Elevation and Flow, Graph > Trend and Graph > Seasonal
''' Trend, each through its form's own controls.
''' </summary>
Public Class GraphTests1
    Implements IDisposable

    ''' <summary>Closes the main window, whose progress bar the Profile export painted, as ExcelTests does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the test class after each test, so the main window opened by NewDatabase
        ' is closed before the next test creates its own database.
        MyProject.Forms.fMain.Close()
    End Sub

    ''' <summary>A new database with Lake A and its station S1.</summary>
    Private Function LakeWithStation(Name As String) As fMain
        ' Project 1 and station 1 are the IDs that AddField and the tree-node paths in the tests
        ' rely on, so every field row lands under Lake A, S1.
        Dim Main As fMain = NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Return Main
    End Function

    ''' <summary>
    ''' Writes a Temperature row for station 1. Str keeps a period as the decimal separator whatever
    ''' the culture, so the SQL stays valid. Below sets the "&lt;" flag of the value.
    ''' </summary>
    Private Sub AddField(ID As Integer, D As Date, DepthF As Double, DepthT As Double, Value As Double, Optional Below As Boolean = False)
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature, [Temperature<]) VALUES (" & ID & ", 1, " & DateToS(D) & ", " &
                Str(DepthF) & ", " & Str(DepthT) & ", " & Str(Value) & ", " & If(Below, "True", "False") & ")")
    End Sub

    ''' <summary>
    ''' The tests compare whole arrays, so the order of the series' points is part of what they
    ''' check.
    ''' </summary>
    Private Function Points(S As C1.Win.C1Chart.ChartDataSeries) As PointF()
        Return S.PointData.Cast(Of PointF).ToArray()
    End Function

    <Fact>
    Public Sub ProfileDrawsTheDepthsOfADateAndSavesTheAdjustedStratification()
        Dim Main = LakeWithStation("Profile")
        ' 1 June: depth 2 twice (a sample from 1 to 3 m counts at its middle), a "<" value at 6 m.
        AddField(1, #6/1/2021#, 0, 0, 24)
        AddField(2, #6/1/2021#, 2, 2, 23)
        ' A 1 to 3 m sample counts at 2 m, so together with the 23 above the profile expects (23 +
        ' 21) / 2 = 22 at 2 m.
        AddField(3, #6/1/2021#, 1, 3, 21)
        AddField(4, #6/1/2021#, 4, 4, 15)
        ' A "<" value: the expected profile plots this 8 at 6 m as 4, half of it.
        AddField(5, #6/1/2021#, 6, 6, 8, True)
        AddField(6, #7/1/2021#, 0, 0, 25)
        AddField(7, #7/1/2021#, 5, 5, 10)
        ' Stored stratification of 1 June is 1 to 5 m. The July row of 0 to 0 is expected back
        ' unchanged after the save.
        Execute("INSERT INTO Metalimnion VALUES (Null, 1, " & DateToS(#6/1/2021#) & ", 1, 5)")
        Execute("INSERT INTO Metalimnion VALUES (Null, 1, " & DateToS(#7/1/2021#) & ", 0, 0)")
        GraphTests2.OpenGraph(Main, "Profile")
        Dim F As fGraphP = MyProject.Forms.fGraphP
        ' With no date selected, View must raise the selection prompt and nothing else.
        Watch()
        F.bView.PerformClick()
        Assert.Equal({"Please select project, station and date."}, Messages)

        ' The dates come newest first under the station.
        Dim June As TreeNode = F.TV.Nodes(0).Nodes(0).Nodes(1)
        ' The nodes under the station are newest first, so index 1 is 1 June, not 1 July.
        Assert.Equal(#6/1/2021#, CDate(June.Text))
        F.TV.SelectedNode = June
        ' Index 1 is the item that the axis title asserted below reads as Temperature.
        F.lsParameter.SelectedIndex = 1
        F.bView.PerformClick()
        ' Each point is (value, depth): the two 2 m values merge into 22, and the "<" 8 at 6 m
        ' becomes 4.
        Assert.Equal({New PointF(24, 0), New PointF(22, 2), New PointF(15, 4), New PointF(4, 6)}, Points(F.Graph.ChartGroups(0).ChartData(0)))
        Assert.Equal("Temperature (°C)", F.Graph.ChartLabels("X").Text)
        Assert.Equal("Lake A, S1, " & June.Text, F.Graph.ChartLabels("ProjectV").Text)
        ' The stored stratification of the date is shown, and the layers follow the depths typed.
        Assert.Equal({1.0, 5.0}, {CDbl(F.tDepth1.Value), CDbl(F.tDepth2.Value)})
        F.cViewS.Checked = True
        ' The upper depth is typed below the lower one on purpose; the label and alarm zone are
        ' expected to put them in order as 2 - 4.
        F.tDepth1.Value = 4
        F.tDepth2.Value = 2
        Assert.Equal("Metalimnion (2 - 4 m)", F.Graph.ChartLabels("SC2V").Text)
        ' Zone M is the metalimnion band on the plot, so its extents follow the two depths typed.
        Dim M = F.Graph.ChartArea.PlotArea.AlarmZones("M")
        Assert.Equal({2.0, 4.0}, {M.UpperExtent, M.LowerExtent})
        ' A stratified date shows the three layers, not the isothermal zone.
        Assert.Equal({True, True, True, False}, {"E", "M", "H", "I"}.Select(Function(Z) F.Graph.ChartArea.PlotArea.AlarmZones(Z).Visible).ToArray())

        Watch()
        ' Only the selected date is written back: June becomes 2 to 4, July stays 0 to 0.
        F.bSaveStratification.PerformClick()
        Assert.Equal({"Saving adjusted stratification finished."}, Messages)
        Dim Rows = Query("SELECT StationID, [Date], DepthF, DepthT FROM Metalimnion ORDER BY [Date]").Rows.Cast(Of DataRow).
            Select(Function(R) $"{R(0)} {CDate(R(1)):yyyy-MM-dd} {R(2)} {R(3)}").ToArray()
        Assert.Equal({"1 2021-06-01 2 4", "1 2021-07-01 0 0"}, Rows)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub ProfileDepthRangeLimitsTheDepthAxis()
        Dim Main = LakeWithStation("DepthRange")
        ' Seven depths from 0 to 6 m, with values from 20 down to 14.
        For I = 0 To 6
            AddField(I + 1, #6/1/2021#, I, I, 20 - I)
        Next
        GraphTests2.OpenGraph(Main, "Profile")
        Dim F As fGraphP = MyProject.Forms.fGraphP
        F.TV.SelectedNode = F.TV.Nodes(0).Nodes(0).Nodes(0)
        F.lsParameter.SelectedIndex = 1
        F.bView.PerformClick()
        ' Ticking the range with the two depths moves the depth axis at once, before any further
        ' View.
        F.cRangeD.Checked = True
        F.tValueD1.Value = 1
        F.tValueD2.Value = 5
        Assert.Equal({1.0, 5.0}, {F.Graph.ChartArea.AxisY.Min, F.Graph.ChartArea.AxisY.Max})
        ' Unticked, the next View gives the depth axis back to the data's 0 to 6 m.
        F.cRangeD.Checked = False
        ' Once the box is unticked, a fresh View is needed to restore the axis.
        F.bView.PerformClick()
        Assert.Equal({0.0, 6.0}, {F.Graph.ChartArea.AxisY.Min, F.Graph.ChartArea.AxisY.Max})
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub ProfileExportLeavesTheDepthsWithoutAValueBlank()
        Dim Main = LakeWithStation("ProfileExportBlank")
        ' Oxygen is not measured at 2 m, nor Rotifers in the deeper zooplankton sample.
        Execute("INSERT INTO CategoryD VALUES (1, 0, 'Oxygen', 0, 'mg/L', 0, 0, 0, 'G', Null)")
        ' The Oxygen parameter needs both its CategoryD row and its value and "<" columns in
        ' Field.
        Execute("ALTER TABLE Field ADD COLUMN Oxygen Double, [Oxygen<] YesNo")
        AddField(1, #6/1/2021#, 0, 0, 24)
        AddField(2, #6/1/2021#, 2, 2, 22)
        AddField(3, #6/1/2021#, 4, 4, 18)
        ' Oxygen is 13 at 0 m and 9 at 4 m, and stays empty at 2 m.
        Execute("UPDATE Field SET Oxygen = 13 - DepthF WHERE DepthF <> 2")
        Execute("INSERT INTO CategoryD VALUES (10, 0, 'Rotifers', 7, '', 0, 0, 0, 'G', Null)")
        Execute("ALTER TABLE [Zooplankton Concentration] ADD COLUMN Rotifers Double, [Rotifers<] YesNo")
        ' This sample spans 0 to 1 m, so it counts at 0.5 m with 30 Rotifers.
        Execute("INSERT INTO [Zooplankton Concentration] (ID, StationID, [Date], DepthF, DepthT, Total, Rotifers) VALUES (1, 1, " & DateToS(#6/1/2021#) & ", 0, 1, 40, 30)")
        ' The 4 to 6 m sample counts at 5 m and has a Total but no Rotifers.
        Execute("INSERT INTO [Zooplankton Concentration] (ID, StationID, [Date], DepthF, DepthT, Total) VALUES (2, 1, " & DateToS(#6/1/2021#) & ", 4, 6, 20)")
        GraphTests2.OpenGraph(Main, "Profile")
        Dim F As fGraphP = MyProject.Forms.fGraphP
        F.TV.SelectedNode = F.TV.Nodes(0).Nodes(0).Nodes(0)
        F.lsParameter.SelectedIndex = 1
        F.lsParameter2.SelectedIndex = 2
        ' With both extra lists set, the export carries Temperature, Oxygen and Rotifers.
        F.lsParameter3.SelectedIndex = 2
        Assert.Equal("Rotifers", F.lsParameter3.Text)
        F.bView.PerformClick()
        ' A unique name keeps repeated or parallel runs from sharing one workbook.
        Dim File As String = Path.Combine(Path.GetTempPath(), "ProfileBlank-" & Guid.NewGuid().ToString("N") & ".xlsx")
        ' The handler given to Watch answers the export's save dialog with File.
        Watch(Function(D) Choose(D, File))
        F.bExport.PerformClick()
        Assert.Equal({"Exporting graph finished."}, Messages)
        Using P As New OfficeOpenXml.ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Data")
            ' Rows 3 to 5, columns 1 to 6 without column 4. Depth, Temperature and Oxygen fill
            ' columns 1 to 3, and the zooplankton depth and Rotifers fill 5 and 6. Row 4 therefore
            ' reads 2, 22, empty Oxygen, then depth 5 with empty Rotifers. Row 5 has no
            ' zooplankton at all.
            Assert.Equal({"0 24 13 0.5 30", "2 22  5 ", "4 18 9  "}, Enumerable.Range(3, 3).Select(Function(R) String.Join(" ", Enumerable.Range(1, 6).Where(Function(C) C <> 4).Select(Function(C) S.Cells(R, C).Text))).ToArray())
        End Using
        F.bClose.PerformClick()
    End Sub

    <Theory>
    <InlineData("Elevation", "Elevation (ft)")>
    <InlineData("Flow", "Flow (cfs)")>
    Public Sub ElevationAndFlowDrawTheMonthlyMeans(Tag As String, YTitle As String)
        Dim Main = LakeWithStation(Tag)
        ' Elevation is kept per project, Flow per station.
        Dim Owner = If(Tag = "Elevation", "ProjectID", "StationID")
        ' January 5 and 20 average to 101. There is no March value, so March gets no point.
        Dim Values = {(#1/5/2021#, 100.0), (#1/20/2021#, 102.0), (#2/10/2021#, 99.0), (#4/1/2021#, 97.5)}
        For I = 0 To Values.Length - 1
            Execute($"INSERT INTO [{Tag}] (ID, {Owner}, [Date], [{Tag}]) VALUES ({I + 1}, 1, {DateToS(Values(I).Item1)}, {Str(Values(I).Item2)})")
        Next
        GraphTests2.OpenGraph(Main, Tag)
        ' Elevation and Flow share the form type fGraphEF, so the window is found by its Tag
        ' instead of a default instance.
        Dim F As fGraphEF = Main.MdiChildren.OfType(Of fGraphEF).Single(Function(G) CStr(G.Tag) = Tag)
        Assert.Equal("Graph (" & Tag & ")", F.Text)
        Assert.Equal("Lake A", F.TV.Nodes(0).Text)
        ' Flow lists the station under the project; Elevation has no station nodes.
        Assert.Equal(If(Tag = "Flow", 1, 0), F.TV.Nodes(0).Nodes.Count)
        Watch()
        F.bView.PerformClick()
        ' With nothing checked, View must only prompt.
        Assert.Equal({"Please select project or station."}, Messages)

        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        ' Months (the default unit) at their days from January: the two January values averaged.
        Assert.Equal({New PointF(0, 101), New PointF(31, 99), New PointF(90, 97.5)}, Points(F.Graph.ChartGroups(0).ChartData(0)))
        Assert.Equal(YTitle, F.Graph.ChartLabels("Y").Text)
        Assert.Equal(Tag, F.Graph.Header.Text)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub TrendShowsTheLeastSquaresLineOverTheDays()
        Dim Main = LakeWithStation("Trend")
        ' Values on the line y = 0.02x + 10.
        Dim First = #1/15/2019#
        ' 36 monthly dates from 15 January 2019, each with a value exactly on the line.
        For I = 0 To 35
            Dim D = DateAdd("m", I, First)
            AddField(I + 1, D, 0, 1, 10 + 0.02 * DateDiff("d", First, D))
        Next
        GraphTests2.OpenGraph(Main, "Trend")
        Dim F As fGraphT = MyProject.Forms.fGraphT
        ' tvP picks the parameter, and TV checks the station.
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.TV.Nodes(0).Nodes(0).Checked = True
        ' Index 0 is the time unit under which each value is its own point, as the 36 points below
        ' show.
        F.lsTimeU.SelectedIndex = 0
        F.bView.PerformClick()

        ' x is the number of days since the first date.
        Dim P = Points(F.Graph.ChartGroups(0).ChartData(0))
        Assert.Equal(36, P.Length)
        ' X values are the day counts, not month numbers.
        Assert.Equal(Enumerable.Range(0, 36).Select(Function(I) CSng(DateDiff("d", First, DateAdd("m", I, First)))), P.Select(Function(Q) Q.X))
        ' An exact fit rounds to the stated coefficients, and the RegressionCV label reads 1.
        Assert.Equal("y = 0.02x + 10", F.Graph.ChartLabels("RegressionFV").Text)
        Assert.Equal("1", F.Graph.ChartLabels("RegressionCV").Text)
        Assert.Equal("Temperature Trend", F.Graph.Header.Text)
        ' The trend line takes the first entry of MiscColor.
        Assert.Equal(MiscColor(0), F.Graph.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub TrendOfElevationByGroupTakesTheGroupsProjects()
        Dim Main = LakeWithStation("TrendGroup")
        ' S1 is the only station, so the group North holds Lake A only.
        Execute("UPDATE Station SET [Group] = ""North""")
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""Lake"", """")")
        Execute("INSERT INTO Elevation VALUES (1, 1, Null, #5/1/2019#, Null, Null, 100, 0)")
        Execute("INSERT INTO Elevation VALUES (2, 1, Null, #6/1/2019#, Null, Null, 101, 0)")
        ' Lake B has no station in the group, so its 200 is expected not to be drawn.
        Execute("INSERT INTO Elevation VALUES (3, 2, Null, #5/1/2019#, Null, Null, 200, 0)")
        GraphTests2.OpenGraph(Main, "Trend")
        Dim F As fGraphT = MyProject.Forms.fGraphT
        F.cGroup.Checked = True
        ' With the group box ticked, the only group stands for its projects instead of checked
        ' nodes.
        F.lsGroup.SelectedIndex = 0
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        Watch()
        F.bView.PerformClick()
        Assert.Empty(Messages)
        ' Lake A's elevations: its station S1 is in the group.
        Assert.Equal({New PointF(0, 100), New PointF(31, 101)}, Points(F.Graph.ChartGroups(0).ChartData(0)))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub SeasonalTrendFitsThePolynomialOfTheChosenDegree()
        Dim Main = LakeWithStation("Seasonal")
        ' Two years of a quadratic in the day of year (a 29-day February: 10 March is day 69).
        Dim ID = 0
        For Y = 2019 To 2020
            For M = 1 To 12
                ' X is the zero-based day of a 366-day year: 9 for 10 January, 40 for 10 February,
                ' 69 for 10 March. The same X is used in 2019, so both years lie on one curve.
                Dim X = {0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(M - 1) + 9
                ID += 1
                AddField(ID, DateSerial(Y, M, 10), 0, 1, 0.001 * X * X - 0.2 * X + 15)
            Next
        Next
        GraphTests2.OpenGraph(Main, "Seasonal Trend")
        Dim F As fGraphTS = MyProject.Forms.fGraphTS
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        Dim P = Points(F.Graph.ChartGroups(0).ChartData(0))
        ' There are 24 monthly samples.
        Assert.Equal(24, P.Length)
        ' Ordered by month and day: the two Januaries, the two Februaries, then 10 March.
        Assert.Equal({9.0F, 9.0F, 40.0F, 40.0F, 69.0F}, P.Take(5).Select(Function(Q) Q.X))

        ' The default degree 2 fits exactly; degree 1 does not; degree 3 adds no cubic term.
        Dim Trend = F.Graph.ChartGroups(0).ChartData.TrendsList(0)
        ' The number of terms is the degree plus one, so the default degree 2 uses 3.
        Assert.Equal(3, Trend.RegressionOptions.NumTerms)
        ' Each power has its own label, so the signs are split across RegressionFV2, FV1 and FV0.
        Assert.Equal({"y = 0.001x", " - 0.2x", " + 15"}, {F.Graph.ChartLabels("RegressionFV2").Text, F.Graph.ChartLabels("RegressionFV1").Text, F.Graph.ChartLabels("RegressionFV0").Text})
        Assert.True(F.Graph.ChartLabels("RegressionFVX2").Visible)
        Assert.Equal("1", F.Graph.ChartLabels("RegressionCV").Text)

        ' Changing the degree refits at once without View. A straight line cannot match the
        ' quadratic, so RegressionCV drops below 1 and the x² label is empty.
        F.lsDegree.SelectedIndex = 0
        Assert.Equal(2, Trend.RegressionOptions.NumTerms)
        Assert.NotEqual("1", F.Graph.ChartLabels("RegressionCV").Text)
        Assert.Equal("", F.Graph.ChartLabels("RegressionFV2").Text)

        ' Index 2 is degree 3. The cubic coefficient of an exact quadratic is near zero, so its
        ' label stays empty while the quadratic term keeps 0.001.
        F.lsDegree.SelectedIndex = 2
        Assert.Equal(4, Trend.RegressionOptions.NumTerms)
        Assert.Equal("", F.Graph.ChartLabels("RegressionFV3").Text)
        Assert.Equal("y = 0.001x", F.Graph.ChartLabels("RegressionFV2").Text)
        F.bClose.PerformClick()
    End Sub
End Class
