Imports SurfaceWaterManager.My

''' <summary>Statistic > All Parameters Average.</summary>
Public Class StatisticTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        MyProject.Forms.fMain.Close()
    End Sub

    ''' <summary>Lake B by month: a row per category and parameter, a column per month in order (July 2019 only from the
    ''' project-level Elevation), each cell the mean of the month's samples at both stations.</summary>
    <Fact>
    Public Sub AllParametersAverageHasAColumnPerMonth()
        Dim Main As fMain = ReportTests2.Lake("AllAverage")
        Execute("INSERT INTO Elevation VALUES (1, 1, Null, #7/15/2019#, 0, 0, 100, 0)")
        CType(Main.rStatistic.Items(2).View, ToolStripItem).PerformClick()
        Dim F As fStatisticAA = MyProject.Forms.fStatisticAA
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        Dim DT As DataTable = F.gData.DataSource
        Assert.Equal("Parameter May 2019 Jun 2019 Jul 2019 May 2020 Jun 2020", String.Join(" ", DT.Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName)))
        Assert.Equal({"Field - Temperature 9.5 10.5  11.5 12.5", "Elevation - Elevation   100  "}, DT.Rows.Cast(Of DataRow).Take(2).Select(Function(R) String.Join(" ", R.ItemArray)).ToArray())
        F.bClose.PerformClick()
    End Sub
End Class
