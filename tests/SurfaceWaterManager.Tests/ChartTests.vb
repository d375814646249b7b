''' <summary>The trend fits that the trend graphs and reports (J21, J22, J40, J41) draw and print.</summary>
Public Class ChartTests

    Private Function Trend(Degree As Integer, Y As Func(Of Double, Double)) As C1.Win.C1Chart.C1Chart
        Dim F As New fReportTS
        For I = 1 To 10 : F.lsDegree.AddItem(I) : Next
        F.lsDegree.SelectedIndex = Degree - 1
        For X = 0 To 9
            F.Graph.ChartGroups(0).ChartData(0).PointData.Add(New PointF(X, Y(X)))
        Next
        F.Graph.GetImage()
        ViewTrend(F.Graph, F.lsDegree)
        Return F.Graph
    End Function

    <Fact>
    Public Sub StraightLineGivesItsSlopeAndRsqOne()
        Dim Graph = Trend(1, Function(X) 2 * X + 1)
        Assert.Equal("1", Graph.ChartLabels("RegressionCV").Text)
        Dim Coeffs = Graph.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics.Coeffs
        Assert.Equal(1.0, Coeffs(0), 6)
        Assert.Equal(2.0, Coeffs(1), 6)
    End Sub

    <Fact>
    Public Sub PolynomialOfTheChosenDegree()
        Dim Graph = Trend(2, Function(X) 0.5 * X * X - 3 * X + 4)
        Dim Coeffs = Graph.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics.Coeffs
        Assert.Equal({4.0, -3.0, 0.5}, Enumerable.Range(0, 3).Select(Function(I) Math.Round(Coeffs(I), 6)).ToArray())
        Assert.Equal("1", Graph.ChartLabels("RegressionCV").Text)
    End Sub
End Class
