Imports System.Reflection
Imports SurfaceWaterManager.My

''' <summary>Graph > Range Plot, Graph > Comparison and Statistic > Histogram.</summary>
Public Class GraphTests2

    ''' <summary>Lake A with stations S1..S3 (S2 coloured red) and Temperature in two years.</summary>
    Private Function LakeWithTemperatures(Name As String) As fMain
        ' Only S2 gets a stored colour, the ARGB integer of red; S1 and S3 keep Null.
        Dim Main As fMain = NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        For S = 1 To 3
            Execute("INSERT INTO Station (ID, ProjectID, Name, Color) VALUES (" & S & ", 1, ""S" & S & """, " & If(S = 2, CStr(Color.Red.ToArgb), "Null") & ")")
        Next
        Dim ID As Integer = 0
        For Y = 2020 To 2021
            For Each M In {1, 7}
                For S = 1 To 3
                    ID += 1
                    ' Temperature = S·10 + month + 100 per year after 2020. For example S2 in
                    ' January 2020 is 21, and S3 in July 2021 is 137.
                    Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (" & ID & ", " & S & ", " & DateToS(DateSerial(Y, M, 15)) & ", 0, 1, " & (S * 10 + M + (Y - 2020) * 100) & ")")
                Next
            Next
        Next
        ' A second sample of S2 in January 2020, and a "<" value of S1 in July 2021 (counted as half).
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (20, 2, " & DateToS(#1/20/2020#) & ", 0, 1, 50)")
        ' This "<" 10 counts as 5 and becomes the July 2021 minimum.
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature, [Temperature<]) VALUES (21, 1, " & DateToS(#7/10/2021#) & ", 0, 1, 10, True)")
        Return Main
    End Function

    ''' <summary>Opens a Graph menu item; the menu's items get their tool strip items when it drops down.</summary>
    Friend Shared Sub OpenGraph(Main As fMain, Menu As String)
        ' The menu must drop down first so that its items have a tool strip item to click.
        CType(Main.rGraph.View, ToolStripDropDownItem).ShowDropDown()
        Main.rGraph.Items.OfType(Of C1.Win.C1Ribbon.RibbonButton).First(Function(I) I.Text = Menu).View.PerformClick()
        ' DoEvents lets the clicked item open its form before the test looks it up.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub RangePlotShowsMinimumAndMaximumPerMonthAndYear()
        Dim Main = LakeWithTemperatures("Range")
        OpenGraph(Main, "Range Plot")
        Dim F As fGraphR = MyProject.Forms.fGraphR
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        Watch()
        F.bView.PerformClick()
        ' A parameter alone is not enough; a project or station must be checked.
        Assert.Equal({"Please select project or station."}, Messages)

        F.TV.Nodes(0).Checked = True
        ' Index 1 groups by month and year. January 2020 has min 11 (S1) and max 50 (S2's second
        ' sample). July 2021 has min 5 from the halved "<" value.
        F.lsTimeU.SelectedIndex = 1
        F.bView.PerformClick()
        Dim Min = F.Graph.ChartGroups(0).ChartData(0), Max = F.Graph.ChartGroups(0).ChartData(1)
        Assert.Equal({11.0F, 17.0F, 111.0F, 5.0F}, Min.PointData.Select(Function(P) P.Y).ToArray())
        Assert.Equal({50.0F, 37.0F, 131.0F, 137.0F}, Max.PointData.Select(Function(P) P.Y).ToArray())
        ' The minimum and maximum series take fixed entries 9 and 10 of MiscColor.
        Assert.Equal(MiscColor(9), Min.FillStyle.Color1)
        Assert.Equal(MiscColor(10), Max.FillStyle.Color1)

        ' A new time unit redraws at once. Index 2 groups by year: 2020 spans 11 to 50, and 2021
        ' spans 5 to 137.
        F.lsTimeU.SelectedIndex = 2
        Assert.Equal({11.0F, 5.0F}, Min.PointData.Select(Function(P) P.Y).ToArray())
        Assert.Equal({50.0F, 137.0F}, Max.PointData.Select(Function(P) P.Y).ToArray())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub ComparisonDrawsAStationPerSeriesAndKeepsASavedColour()
        Dim Main = LakeWithTemperatures("Comparison")
        OpenGraph(Main, "Comparison")
        Dim F As fGraphC = MyProject.Forms.fGraphC
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.lsTimeU.SelectedIndex = 2
        F.bView.PerformClick()
        ' Checking the project draws one series per station, in station order.
        Dim Series = F.Graph.ChartGroups(0).ChartData.SeriesList
        Assert.Equal({"S1", "S2", "S3"}, Series.Cast(Of C1.Win.C1Chart.ChartDataSeries).Select(Function(S) S.Label).ToArray())
        ' S2's stored red is used instead of a default colour.
        Assert.Equal(Color.Red.ToArgb, Series(1).FillStyle.Color1.ToArgb)
        ' S2 per year: (21 + 50 + 27) / 3 and (121 + 127) / 2.
        Assert.Equal({32.6667F, 124.0F}, Series(1).PointData.Select(Function(P) P.Y).ToArray())

        ' A click on S3's legend entry picks blue in the colour dialog; Save Color keeps it.
        PickColour(F.Graph, 2, Color.Blue)
        ' Save Color stores the picked colour's ARGB integer in Station.Color.
        F.bSaveColor.PerformClick()
        Assert.Equal(Color.Blue.ToArgb, CInt(Query("SELECT Color FROM Station WHERE ID = 3").Rows(0)(0)))
        F.bClose.PerformClick()

        ' A fresh form must show S3 in blue, read back from the database.
        OpenGraph(Main, "Comparison")
        F = MyProject.Forms.fGraphC
        F.TV.Nodes(0).Checked = True
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.bView.PerformClick()
        Assert.Equal(Color.Blue.ToArgb, F.Graph.ChartGroups(0).ChartData(2).FillStyle.Color1.ToArgb)
        F.bClose.PerformClick()
    End Sub

    ''' <summary>A click on a series' legend entry, and Colour picked in the colour dialog it opens.</summary>
    Private Shared Sub PickColour(Graph As C1.Win.C1Chart.C1Chart, Series As Integer, Colour As Color)
        ' The rectangle is that of the series' entry in chart group 0 of the legend.
        Dim R As Rectangle = Graph.Legend.RectFromSeries(0, Series)
        ' OnMouseMove is protected, so reflection calls it at the entry's centre so that the chart
        ' sees the pointer over that entry.
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Graph, {New MouseEventArgs(MouseButtons.None, 0, R.X + R.Width \ 2, R.Y + R.Height \ 2, 0)})
        Watch(Function(D)
                  ' The handler reads the dialog's non-public owner field. Only when that is a
                  ' ColorDialog does it set the colour, and it accepts the dialog with OK either
                  ' way.
                  Dim Owner = D.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(D)
                  If TypeOf Owner Is ColorDialog Then CType(Owner, ColorDialog).Color = Colour
                  D.DialogResult = DialogResult.OK
                  Return True
              End Function)
        ' The click that follows the mouse move is what opens the colour dialog for that entry.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Graph, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ComparisonColoursFollowTheStationOverViews()
        Dim Main = LakeWithTemperatures("ComparisonViews")
        OpenGraph(Main, "Comparison")
        Dim F As fGraphC = MyProject.Forms.fGraphC
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        Dim Colours = Function() F.Graph.ChartGroups(0).ChartData.SeriesList.Cast(Of C1.Win.C1Chart.ChartDataSeries).Select(Function(S) S.FillStyle.Color1.ToArgb).ToArray()
        ' S3 alone takes the first default colour; with S1, which comes first, S3 takes the second.
        F.TV.Nodes(0).Nodes(2).Checked = True
        F.bView.PerformClick()
        Dim First = Colours()(0)
        F.TV.Nodes(0).Nodes(0).Checked = True
        F.bView.PerformClick()
        Assert.Equal("S3", F.Graph.ChartGroups(0).ChartData(1).Label)
        Assert.Equal(First, Colours()(0))
        Assert.NotEqual(First, Colours()(1))

        ' A colour picked for S3 stays with it when S3 is shown alone.
        PickColour(F.Graph, 1, Color.Green)
        F.TV.Nodes(0).Nodes(0).Checked = False
        F.bView.PerformClick()
        ' Shown alone, S3 keeps green, not the first default colour.
        Assert.Equal({Color.Green.ToArgb}, Colours())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub HistogramCountsTheValuesInSturgesClasses()
        Dim Main As fMain = NewDatabase("Histogram")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Dim V = {1.0, 2.0, 2.5, 3.0, 4.0, 4.2, 5.5, 7.0, 9.0, 10.0}
        For I = 0 To 9
            Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (" & I + 1 & ", 1, " & DateToS(DateSerial(2020, I + 1, 1)) & ", 0, 1, " & Str(V(I)) & ")")
        Next
        ' Histogram sits under Statistic, not the Graph menu, so it is opened by its own ribbon
        ' button.
        Click(Main.rStatisticH)
        Dim F As fStatisticH = MyProject.Forms.fStatisticH
        Watch()
        F.bView.PerformClick()
        ' The prompt comes before any check of the station.
        Assert.Equal({"Please select a parameter."}, Messages)

        ' Ten values: 5 classes of width 1.8 from 1 to 10.
        F.TV.Nodes(0).Checked = True
        ' Sturges: 1 + log2(10) ≈ 4.32 rounds up to 5 classes over 1 to 10, and 9 / 5 = 1.8.
        ' Counts are 1, 2, 2.5 | 3, 4, 4.2 | 5.5 | 7 | 9, 10.
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.bView.PerformClick()
        Dim Bars = F.Graph.ChartGroups(0).ChartData(0).PointData
        Assert.Equal({3.0F, 3.0F, 1.0F, 1.0F, 2.0F}, Bars.Select(Function(P) P.Y).ToArray())
        Dim Mean = F.Graph.ChartArea.AxisX.ValueLabels(0)
        ' The first value label marks the mean, 48.2 / 10 = 4.82, in MiscColor entry 11.
        Assert.Equal(4.82, Mean.NumericValue, 6)
        Assert.Equal(MiscColor(11), Mean.Color)
        ' The axis titles are centred on the plot.
        Dim PA = F.Graph.ChartArea.PlotArea, X = F.Graph.ChartLabels("X"), Y = F.Graph.ChartLabels("Y")
        ' Precision 0 compares rounded whole pixels. The Y title is compared by its width, its
        ' extent along the plot's height.
        Assert.Equal(PA.Location.X + PA.Size.Width / 2, X.AttachMethodData.X + X.Size.Width / 2, 0)
        Assert.Equal(PA.Location.Y + PA.Size.Height / 2, Y.AttachMethodData.Y + Y.Size.Width / 2, 0)

        ' January to May only: 1, 2, 2.5, 3, 4 in 4 classes of width 0.75.
        F.cRangeD.Checked = True
        F.lsDate1.Value = #1/1/2020#
        F.lsDate2.Value = #5/31/2020#
        F.bView.PerformClick()
        ' Bars still refers to the first series' point data, and the test expects it to hold the
        ' new counts. With 1 + log2(5) ≈ 3.32 there are 4 classes of width 3 / 4 = 0.75, and the
        ' mean is 12.5 / 5 = 2.5.
        Assert.Equal({1.0F, 1.0F, 2.0F, 1.0F}, Bars.Select(Function(P) P.Y).ToArray())
        Assert.Equal(2.5, F.Graph.ChartArea.AxisX.ValueLabels(0).NumericValue, 6)

        ' January only: one value, one class.
        F.lsDate2.Value = #1/31/2020#
        F.bView.PerformClick()
        ' A single value, 1 + log2(1) = 1, gives one class holding it.
        Assert.Equal({1.0F}, Bars.Select(Function(P) P.Y).ToArray())
        F.bClose.PerformClick()
    End Sub
End Class
