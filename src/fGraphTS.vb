Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Graph > Seasonal Trend: a parameter's values by day of year with the polynomial of the chosen
''' degree, as fReportTS / fReportA.ViewGraphTS draw one period, in the program's graph-form style.
''' </summary>
Public Class fGraphTS
    ''' <summary>
    ''' Rows of the last successful query: the month, the day when the unit is daily, and the
    ''' parameter average. Export writes from the plotted points instead.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' ParameterC is passed to HasID, recoloured by ChangeColor and stored by SaveColor with
    ''' CategoryID.
    ''' </summary>
    Dim Table As String, CategoryID As Integer, Parameter As String, ParameterQ As String, ParameterC As Color = DefaultColor
    Dim HasS As Boolean, Project As String, Station As String, FromQ As String, Unit As String
    ''' <summary>
    ''' RC is the last row index from GetData. Export also uses RC + 1 as the total for the progress
    ''' bar.
    ''' </summary>
    Dim RC As Integer = -1
    Dim I, IU As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub fGraphTS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddTimeUnit(lsTimeU, True, False)
        AddStratification(lsStratification)
        ' The degree list holds 1 to 10. SelectedIndex 1 selects the second item, so the default
        ' degree is 2.
        For I = 1 To 10
            lsDegree.AddItem(I)
        Next
        lsDegree.SelectedIndex = 1
        ' Day of year (29-day February) with the month starts as the time labels.
        For I = 1 To 12
            ' Each month label sits on its first day. Example: March is at 31 + 29 = 60, and
            ' December at 335.
            Graph.ChartArea.AxisX.ValueLabels.Add({0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(I - 1), MonthName(I, True))
        Next
        ' The axis covers days 0 to 366, whatever the data.
        Graph.ChartArea.AxisX.Min = 0
        Graph.ChartArea.AxisX.Max = 366
        Graph.ChartLabels("X").Text = "Day Of Year"
        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, bChangeColor, bSaveColor, bClose)
    End Sub

    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, CategoryID, Parameter, ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub

        ' The query, points and labels of fReportA.ViewGraphTS: x is the day of year (29-day
        ' February), a monthly mean sits mid-month.
        Dim Y As String = IIf(DBType < 2, " Year(" & Table & ".[Date]) ", " Extract(Year FROM" & Table & ".[Date]) ")
        Dim M As String = IIf(DBType < 2, " Month(" & Table & ".[Date]) ", " Extract(Month FROM" & Table & ".[Date]) ")
        Dim D As String = IIf(DBType < 2, ", Day(" & Table & ".[Date]) ", ", Extract(Day FROM" & Table & ".[Date]) "), DD As Integer
        IU = lsTimeU.SelectedIndex
        Unit = Mid(tvP.SelectedNode.Name, 4)
        ' With IU = 0 the query groups by the full date, giving one point per sampled date with
        ' its day. Otherwise it groups by year and month, giving one point per month for each year
        ' with no day column. Rows are ordered by month and then by day.
        RC = GetData(DT, QSQL2("SELECT" & M & "AS [Month]" & IIf(IU = 0, D & "AS [Day]", "") & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY" & IIf(IU = 0, Table & ".[Date]", Y & "," & M) & "ORDER BY" & M & IIf(IU = 0, D, "")), True)
        Graph.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)
        With Graph.ChartGroups(0).ChartData(0)
            ' The points are shown without a connecting line.
            .LineStyle.Pattern = LinePatternEnum.None
            .FillStyle.Color1 = ParameterC
            .SymbolStyle.Color = ParameterC
            .PointData.Clear()
            For I = 0 To RC
                ' Monthly points sit on day 15 of their month, and daily points on their own day.
                ' Example: 10 March daily plots at 60 + 9 = 69, while a March monthly mean plots
                ' at 60 + 15 = 75.
                DD = 15
                If IU = 0 Then DD = DT.Rows(I)("Day") - 1
                If Not IsDBNull(DT.Rows(I)(Parameter)) Then .PointData.Add(New PointF({0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(DT.Rows(I)("Month") - 1) + DD, DT.Rows(I)(Parameter)))
            Next
        End With
        Graph.Header.Text = Parameter & " Seasonal Trend"

        With Graph.ChartArea
            .Location = New Point(.Location.X, IIf(cStratification.Checked And HasS, 108, IIf(cStratification.Checked Or HasS, 91, 74)))
            .Size = New Size(Graph.Width - .Location.X + 5, Graph.Height - .Location.Y - 14)
        End With
        ' Terms 0 to 10 of the polynomial each have a label at 62, or 79 with the station row.
        ' Exponent labels exist from term 2 on and sit 2 px higher, at 60 or 77.
        For I = 0 To 10
            Graph.ChartLabels("RegressionFV" & I).AttachMethodData.Y = IIf(HasS, 79, 62)
            If I > 1 Then Graph.ChartLabels("RegressionFVX" & I).AttachMethodData.Y = IIf(HasS, 77, 60)
        Next
        ' Renders the chart once so that the PlotArea and label sizes read below reflect the new
        ' layout.
        Graph.GetImage()
        With Graph.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("Station").Visible = HasS
            .Item("StationV").Text = Station
            .Item("StationV").Visible = HasS
            ' With the station row shown, the label rows move down 17 px. The C2 label sits 3 px
            ' above the R² row.
            .Item("RegressionF").AttachMethodData.Y = IIf(HasS, 79, 62)
            .Item("RegressionC").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("RegressionC2").AttachMethodData.Y = IIf(HasS, 93, 76)
            .Item("RegressionCV").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("Stratification").AttachMethodData.Y = IIf(HasS, 113, 96)
            .Item("Stratification").Visible = cStratification.Checked
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").AttachMethodData.Y = IIf(HasS, 113, 96)
            .Item("StratificationV").Visible = cStratification.Checked
            .Item("Y").Text = Parameter & " (" & Unit & ")"
            ' The Y label is centred on the plot's height using its Size.Width. Example: with a
            ' plot top of 100, a height of 300 and a label width of 120, Y = 100 + 90 = 190.
            .Item("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            ' The X label is centred the same way across the plot's width.
            .Item("X").AttachMethodData.X = Graph.ChartArea.PlotArea.Location.X + (Graph.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
        End With
        ' Draws the fit of the degree chosen in lsDegree. lsDegree_Change calls it alone, so
        ' changing the degree needs no new query.
        ViewTrend(Graph, lsDegree)
        ViewRange(Graph, cRangeV, tValue1, tValue2)

        Graph.Visible = True
        bExport.Enabled = True
        bSaveGraph.Enabled = True
        bChangeColor.Enabled = True
        bSaveColor.Enabled = True
    End Sub

    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bChangeColor.Enabled = Flag
        bSaveColor.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    ''' <summary>
    ''' A Data sheet (day of year, value, and the fitted polynomial and R²) and an XY chart sheet, as
    ''' fGraphD.Export writes them.
    ''' </summary>
    Public Sub Export()
        On Error GoTo L1
        ' The saved culture is restored at L0 on every path through it. Meanwhile en-US is in
        ' effect for the interop calls.
        Dim hd As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim APP As Object = New Microsoft.Office.Interop.Excel.Application, WB, WS, CH As Object, R As Integer = 3

        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        WB = APP.Workbooks.Add
        CH = WB.Charts.Add(, WB.Worksheets(1))
        CH.Name = "Graph"
        CH.ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlXYScatterLines
        ' There is a single series, so no legend is shown.
        CH.HasLegend = False
        ' Deleting from the top index down keeps indexes valid. The chart sheet is not in
        ' Worksheets.
        For I = WB.Worksheets.Count To 2 Step -1
            WB.Worksheets(I).Delete()
        Next
        WS = WB.Worksheets(1)
        SetWorksheet(WS, "Data")
        WS.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
        WS.Range("B1:B2").Interior.Color = RGB(194, 214, 154)
        WS.Columns("A:B").ColumnWidth = 12
        WS.Cells(1, 1) = "Day Of Year"
        WS.Cells(1, 2) = Parameter
        WS.Cells(2, 2) = Unit
        WS.Cells(1, 4) = "Regression Line"
        Dim F As String = ""
        For I = lsDegree.SelectedIndex + 1 To 0 Step -1
            F &= Graph.ChartLabels("RegressionFV" & I).Text & IIf(I > 1 And Graph.ChartLabels("RegressionFV" & I).Text <> "", "^" & I, "")
        Next
        WS.Cells(1, 5) = F
        WS.Cells(2, 4) = "R²"
        WS.Cells(2, 5) = Graph.ChartLabels("RegressionCV").Text
        ' Exports the plotted points, not the DT rows. x is already the day of year, and null
        ' averages are already left out.
        For Each P As PointF In Graph.ChartGroups(0).ChartData(0).PointData
            WS.Cells(R, 1) = P.X
            WS.Cells(R, 2) = Replace(Math.Round(P.Y, 4), ",", ".")
            My.Application.DoEvents()
            If Cancel Then GoTo L0
            ' Because null rows were never plotted, the written count can be smaller than RC + 1.
            ' Example: RC = 9 with one null row writes 9 rows, so the bar stops at 9/10.
            fMain.rProgress.Value = (R - 2) / (RC + 1) * fMain.rProgress.Maximum
            R += 1
        Next
        ' R is above 3 only if at least one point was written, so an empty range is never charted.
        If R > 3 Then
            CH.SeriesCollection.NewSeries()
            CH.SeriesCollection(1).MarkerStyle = Microsoft.Office.Interop.Excel.XlMarkerStyle.xlMarkerStyleCircle
            CH.SeriesCollection(1).XValues = "=Data!A3:A" & R - 1
            CH.SeriesCollection(1).Values = "=Data!B3:B" & R - 1
        End If
        ' Each SetElement call comes before the title text it precedes is set.
        CH.SetElement(2)
        CH.ChartTitle.Text = Graph.Header.Text
        CH.SetElement(301)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).AxisTitle.Text = "Day Of Year"
        CH.SetElement(309)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels("Y").Text
' Resets the progress bar, then discards the workbook on Cancel or saves it under FileName, quits
' Excel and restores the culture.
L0:
        fMain.rProgress.Value = 0
        If WB IsNot Nothing Then
            If Cancel Then WB.Close(False) Else WB.Close(True, FileName)
        End If
        If APP IsNot Nothing Then APP.Quit()
        Threading.Thread.CurrentThread.CurrentCulture = hd
        If Not Cancel Then MsgBox("Exporting graph finished.", MsgBoxStyle.Information)
        Exit Sub
' Shows the error and sets Cancel, so L0 discards the workbook and skips the finished message.
L1:
        MsgBox(Err.Description)
        Cancel = True
        GoTo L0
    End Sub

#Region "Events"
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    ''' <summary>
    ''' The controls stay disabled while Export pumps messages. Nothing happens if
    ''' MainProgress(True) returns True or ExportToExcel returns False.
    ''' </summary>
    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Graph") Then Exit Sub
        Enable(False)
        mProcedure.Enable(False, "Exporting Seasonal Trend Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bChangeColor.Click
        ' Recolours series 0 of the chart from ParameterC.
        ChangeColor(Graph, ParameterC, 0)
    End Sub

    Private Sub bSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveColor.Click
        ' Stores the current colour for this category and parameter.
        SaveColor(CategoryID, Parameter, ParameterC)
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
        If cGroup.Checked Then ViewGraph(False)
    End Sub

    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If Not cGroup.Checked Then Exit Sub
        ViewTree(TV, cGroup, lsGroup)
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' AndAlso skips root nodes, which have no Parent. The stratification list is enabled only
    ''' together with its checkbox.
    ''' </summary>
    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ' Stratification applies to station categories with depths ("SDp" + ID).
        cStratification.Enabled = e.Node.Level > 0 AndAlso e.Node.Parent.Name Like "SDp*"
        lsStratification.Enabled = cStratification.Enabled
        If Not cStratification.Enabled Then cStratification.Checked = False
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' One handler redraws for the date range, the stratification toggle and the time unit. The
    ''' time unit switches between daily and monthly points.
    ''' </summary>
    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged, cStratification.CheckedChanged, lsTimeU.Change
        ViewGraph(False)
    End Sub

    Private Sub lsDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated, lsDate2.Validated
        If cRangeD.Checked Then ViewGraph(False)
    End Sub

    Private Sub lsStratification_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If cStratification.Checked Then ViewGraph(False)
    End Sub

    ''' <summary>
    ''' Only the value limits are reapplied; no query runs.
    ''' </summary>
    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged, tValue1.ValueChanged, tValue2.ValueChanged
        ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Private Sub tValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress, tValue2.KeyPress
        ' Enter validates the typed value at once.
        If e.KeyChar = ChrW(13) Then sender.ValidateText()
    End Sub

    Private Sub lsDegree_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDegree.Change
        ' Refits only after a graph has been drawn, and reuses the current points.
        If Graph.Visible Then ViewTrend(Graph, lsDegree)
    End Sub

    Private Sub fGraphTS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the table held for the form's lifetime along with the form.
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fGraphTS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the shared Cancel flag that the Export loop checks between points.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub
#End Region

End Class
