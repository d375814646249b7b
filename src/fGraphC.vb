Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Graph > Comparison: one series per station over time in the station's colour, as fReportC /
''' fReportA.ViewGraphC draw one period; a legend entry clicked changes its colour, Save Color
''' writes the colours to Station.Color.
''' </summary>
Public Class fGraphC
    ''' <summary>
    ''' DT holds the queried rows: one per station and period, ordered by period and then station
    ''' name.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' Station IDs and their saved Color values are read again on every view.
    ''' </summary>
    Dim DTC As New DataTable
    Dim Table As String, Parameter As String, ParameterQ As String
    Dim HasS As Boolean, Project As String, Station As String, FromQ As String
    ''' <summary>
    ''' Holds one colour per station, indexed by station ID, and grows as higher IDs appear. An
    ''' empty entry means no colour has been picked.
    ''' </summary>
    Dim CS(0) As Color
    ''' <summary>
    ''' Holds the index of the series being filled, or the legend entry under the mouse; -1 means
    ''' none. CheckSeries, ViewGraph and the mouse handlers all share it.
    ''' </summary>
    Dim Series As Integer = -1
    ''' <summary>
    ''' Holds the index of DT's last row as GetData returns it, so -1 means no rows; Export and
    ''' lsTimeI_Change both test it.
    ''' </summary>
    Dim RC As Integer = -1
    Dim I, IU As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub fGraphC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, True, False)
        AddTimeUnit(lsTimeU, True, True)
        AddTimeLabel(lsTimeI, True, True)
        AddStratification(lsStratification)
        AddLine(lsLine)
        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, bSaveColor, bClose)
    End Sub

    ''' <summary>
    ''' fReportC.CheckSeries: Series becomes the index of the station's series, a new one when the
    ''' station has none yet, coloured by Station.Color, else by the colour picked for the station (CS, by
    ''' ID), else by the series' own default colour.
    ''' </summary>
    Private Sub CheckSeries(ByVal ID As Integer, ByVal Label As String)
        ' The field Series is the loop variable. When no series has this ID, the loop leaves
        ' Series at Count, which is exactly the index AddNewSeries gives. For example, with three
        ' series the new one is index 3.
        For Series = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            If Graph.ChartGroups(0).ChartData.SeriesList(Series).Tag = ID Then Exit Sub
        Next
        ' ReDim Preserve keeps colours already picked. For example, CS(0 to 2) with ID 7 becomes
        ' CS(0 to 7).
        If ID > UBound(CS) Then ReDim Preserve CS(ID)
        With Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            For Each R As DataRow In DTC.Rows
                ' A saved Station.Color replaces any colour picked for the station. It is read as
                ' an ARGB integer.
                If R("ID") = ID AndAlso Not IsDBNull(R("Color")) Then CS(ID) = Color.FromArgb(R("Color"))
            Next
            ' If neither colour exists, the series keeps the chart's default fill, and the symbols
            ' take that colour too.
            If Not CS(ID).IsEmpty Then .FillStyle.Color1 = CS(ID)
            .SymbolStyle.Color = .FillStyle.Color1
            .SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
            .LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
            .LineStyle.Thickness = 2
            ' The position in lsLine is cast straight to FitTypeEnum, so the list's order has to
            ' follow that enum.
            .FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
            ' The Tag carries the station ID, which Export, bSaveColor_Click and Graph_Click use
            ' to map a series back to its station.
            .Tag = ID
            .Label = Label
        End With
    End Sub

    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        ' If HasID returns False, the graph and its rows are left as they were.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub

        ' The query and points of fReportA.ViewGraphC: x is days from the first period.
        IU = lsTimeU.SelectedIndex
        ' The rows are averaged per station and period, then ordered by period first. Export
        ' depends on this order to start a new sheet row each time the period changes.
        RC = GetData(DT, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN, " & DateF1(IU, Table) & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY " & Table & ".StationID, Station.Name," & DateF2(IU, Table) & " ORDER BY " & DateF2(IU, Table) & ", Station.Name"), True)
        GetData(DTC, "SELECT ID, Color FROM Station", True)
        Series = -1
        ' All series are rebuilt, so a station that is no longer in the result loses its series.
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        For I = 0 To RC
            CheckSeries(DT.Rows(I)("StationID"), DT.Rows(I)("StationN"))
            ' x is the number of days from the first row's period to this row's. For example, a
            ' first row of 1 Jan and this row at 1 Mar gives 59 in a non-leap year. A null average
            ' adds no point, but the station's series still exists.
            If Not IsDBNull(DT.Rows(I)(Parameter)) Then Graph.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DateDiff("d", RowDate(DT.Rows(0), IU), RowDate(DT.Rows(I), IU)), CSng(DT.Rows(I)(Parameter))))
        Next
        ' Reset so a click recolours nothing until the mouse has hovered over a legend entry.
        Series = -1
        Graph.Header.Text = Parameter & " Comparison"

        ' The legend sits at the right, the plot fills the rest (fReportA.ViewGraphC).
        Graph.Legend.Size = New Size(-1, -1)
        Graph.Legend.Location = New Point(Graph.Width - Graph.Legend.Size.Width - 20, Graph.Legend.Location.Y)
        Graph.GetImage()
        Dim LL As Point = Graph.Legend.Location, LS As Size = Graph.Legend.Size
        ' The plot starts lower (74 rather than 57) when the stratification label is shown.
        Graph.ChartArea.Location = New Point(Graph.ChartArea.Location.X, IIf(cStratification.Checked, 74, 57))
        ' The plot's width leaves room for the legend plus a 15-pixel gap.
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X - LS.Width - 15, Graph.Height - Graph.ChartArea.Location.Y - 14)
        With Graph.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            .Item("Stratification").Visible = cStratification.Checked
            ' The selected index of lsStratification picks from these four names, so the list must
            ' keep the same order.
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").Visible = cStratification.Checked
            ' Uses the selected node's name from its fourth character on, the same text Export
            ' writes in row 2 under each station.
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
            ' The legend's title and box are placed around the legend's laid-out location and
            ' size.
            .Item("Legend").AttachMethodData.X = LL.X + 5
            .Item("Legend").AttachMethodData.Y = LL.Y - 12
            .Item("LegendS").AttachMethodData.X = LL.X - 5
            .Item("LegendS").AttachMethodData.Y = LL.Y + (LS.Height / 2) - 10
            .Item("LegendS").Size = New Size(LS.Width + 10, LS.Height + 32)
        End With
        ViewTime2(Graph, DT, lsTimeU, lsTimeI)
        ' A single x label is moved to the middle of the axis.
        If Graph.ChartArea.AxisX.ValueLabels.Count = 1 Then Graph.ChartArea.AxisX.ValueLabels.Item(0).NumericValue = (Graph.ChartArea.AxisX.Max - Graph.ChartArea.AxisX.Min) / 2 + Graph.ChartArea.AxisX.Min
        ViewRange(Graph, cRangeV, tValue1, tValue2)

        Graph.Visible = True
        bExport.Enabled = True
        bSaveGraph.Enabled = True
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
        bSaveColor.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    ''' <summary>A Data sheet (period, one column per station) and an XY chart sheet with a series per station.</summary>
    Public Sub Export()
        ' Any error goes to L1, which shows the message, sets Cancel and jumps to L0, so the
        ' workbook is closed without being saved.
        On Error GoTo L1
        ' The current culture is kept so that L0 can restore it once the en-US culture set for
        ' Excel is no longer needed.
        Dim hd As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' R starts at 2 because rows 1 and 2 hold the headers; data starts at row 3.
        Dim APP As Object = New Microsoft.Office.Interop.Excel.Application, WB, WS, CH As Object, R As Integer = 2
        ' MinValue never equals a real period, so the first row always starts a sheet row.
        Dim D As Date = Date.MinValue, N As Integer = Graph.ChartGroups(0).ChartData.SeriesList.Count

        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        WB = APP.Workbooks.Add
        ' The chart sheet goes after the first worksheet. The other worksheets are then deleted
        ' from the last one down, because deleting shifts the indices of later sheets.
        CH = WB.Charts.Add(, WB.Worksheets(1))
        CH.Name = "Graph"
        CH.ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlXYScatterLines
        For I = WB.Worksheets.Count To 2 Step -1
            WB.Worksheets(I).Delete()
        Next
        WS = WB.Worksheets(1)
        SetWorksheet(WS, "Data")
        WS.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
        WS.Columns("A").ColumnWidth = 12
        WS.Cells(1, 1) = lsTimeU.Text
        For S As Integer = 0 To N - 1
            WS.Cells(1, S + 2) = Graph.ChartGroups(0).ChartData(S).Label
            WS.Cells(2, S + 2) = Mid(tvP.SelectedNode.Name, 4)
        Next
        ' The rows come ordered by period, so each new period starts a new sheet row.
        For I = 0 To RC
            ' For example, rows for stations A and B in January and then A in February fill sheet
            ' rows 3 and 4.
            If RowDate(DT.Rows(I), IU) <> D Then
                D = RowDate(DT.Rows(I), IU) : R += 1
                WS.Cells(R, 1) = Format(D, "M-d-yyyy")
            End If
            For S As Integer = 0 To N - 1
                ' The column is found by matching the series Tag to the row's StationID; column B
                ' is series 0.
                If Graph.ChartGroups(0).ChartData(S).Tag = DT.Rows(I)("StationID") AndAlso Not IsDBNull(DT.Rows(I)(Parameter)) Then WS.Cells(R, S + 2) = Replace(Math.Round(DT.Rows(I)(Parameter), 4), ",", ".")
            Next
            ' DoEvents lets fGraphC_KeyPress see Escape and set Cancel. The progress bar then
            ' moves, reaching half at I = 49 when RC = 99.
            My.Application.DoEvents()
            If Cancel Then GoTo L0
            fMain.rProgress.Value = (I + 1) / (RC + 1) * fMain.rProgress.Maximum
        Next
        ' Series are built only when there are rows; otherwise the ranges would point at header
        ' rows only.
        If RC >= 0 Then
            If IU > 0 Then WS.Range("A3:A" & R).NumberFormat = IIf(IU = 1, "MMM yyyy", "yyyy")
            For S As Integer = 1 To N
                CH.SeriesCollection.NewSeries()
                ' The series name refers to the station's header cell; for example, S = 1 gives
                ' "=Data!B1".
                CH.SeriesCollection(S).Name = "=Data!" & WS.Cells(1, S + 1).Address(False, False)
                With Graph.ChartGroups(0).ChartData(S - 1).FillStyle.Color1
                    CH.SeriesCollection(S).Border.Color = RGB(.R, .G, .B)
                End With
                CH.SeriesCollection(S).MarkerStyle = Microsoft.Office.Interop.Excel.XlMarkerStyle.xlMarkerStyleCircle
                ' Every series shares the dates in A3:A{R} as x, and its y values come from its
                ' own column. For example, S = 2 gives C3:C{R}.
                CH.SeriesCollection(S).XValues = "=Data!A3:A" & R
                CH.SeriesCollection(S).Values = "=Data!" & WS.Cells(3, S + 1).Address(False, False) & ":" & WS.Cells(R, S + 1).Address(False, False)
            Next
        End If
        CH.SetElement(2)
        CH.ChartTitle.Text = Graph.Header.Text
        CH.SetElement(301)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).AxisTitle.Text = lsTimeU.Text
        CH.SetElement(309)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels("Y").Text
L0:
        fMain.rProgress.Value = 0
        If WB IsNot Nothing Then
            ' A cancelled export closes the workbook unsaved; otherwise it is saved as FileName.
            If Cancel Then WB.Close(False) Else WB.Close(True, FileName)
        End If
        If APP IsNot Nothing Then APP.Quit()
        Threading.Thread.CurrentThread.CurrentCulture = hd
        If Not Cancel Then MsgBox("Exporting graph finished.", MsgBoxStyle.Information)
        Exit Sub
L1:
        MsgBox(Err.Description)
        Cancel = True
        GoTo L0
    End Sub

#Region "Events"
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        ' The export stops here whenever MainProgress(True) returns True.
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Graph") Then Exit Sub
        ' The controls stay disabled during Export and are enabled again afterwards, whether or
        ' not it finished.
        Enable(False)
        mProcedure.Enable(False, "Exporting Comparison Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    ''' <summary>Each station shown keeps its series colour as Station.Color (the statement of fGraphCP's Save).</summary>
    Private Sub bSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveColor.Click
        ConnectionOpen()
        For S As Integer = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ' Each series writes its fill colour as an ARGB integer to the station that its Tag
            ' names.
            ExecuteQuery("UPDATE Station SET Color = ? WHERE ID = ?", Graph.ChartGroups(0).ChartData(S).FillStyle.Color1.ToArgb, CInt(Graph.ChartGroups(0).ChartData(S).Tag))
        Next
        ConnectionClose()
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    ''' <summary>fGraphD's legend handlers: hovering an entry shows the tooltip, a click recolours that series.</summary>
    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Graph.MouseMove
        Dim Lb As C1.Win.C1Chart.Label = Graph.ChartLabels("Tooltip")
        Lb.Visible = False
        ' SeriesFromCoord sets Series to the legend entry under the mouse, or -1. Graph_Click then
        ' relies on that value.
        Graph.Legend.SeriesFromCoord(e.X, e.Y, 1, Series)
        If Series = -1 Then Exit Sub
        Lb.AttachMethodData.X = Graph.Width - Lb.Size.Width - 20
        ' The tooltip is placed beside the hovered legend entry, at the right edge of the chart.
        Lb.AttachMethodData.Y = Graph.Legend.RectFromSeries(0, Series).Y + 27
        Lb.Visible = True
    End Sub

    Private Sub Graph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Graph.Click
        Graph.ChartLabels("Tooltip").Visible = False
        If Series < 0 Then Exit Sub
        ' Passes the colour slot of the clicked series' station, which is looked up through its
        ' Tag.
        ChangeColor(Graph, CS(Graph.ChartGroups(0).ChartData(Series).Tag), Series)
    End Sub

    Private Sub fGraphC_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Graph.ChartLabels("Tooltip").Visible = False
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

    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ' Stratification applies to station categories with depths ("SDp" + ID).
        cStratification.Enabled = e.Node.Level > 0 AndAlso e.Node.Parent.Name Like "SDp*"
        lsStratification.Enabled = cStratification.Enabled
        ' Unchecking a checked box raises cStratification.CheckedChanged, which calls ViewGraph
        ' before the next line does.
        If Not cStratification.Enabled Then cStratification.Checked = False
        ViewGraph(False)
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged, cStratification.CheckedChanged, lsTimeU.Change
        ViewGraph(False)
    End Sub

    Private Sub lsDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated, lsDate2.Validated
        If cRangeD.Checked Then ViewGraph(False)
    End Sub

    Private Sub lsStratification_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If cStratification.Checked Then ViewGraph(False)
    End Sub

    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged, tValue1.ValueChanged, tValue2.ValueChanged
        ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Private Sub tValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress, tValue2.KeyPress
        ' Enter makes the typed value take effect without the focus leaving the box.
        If e.KeyChar = ChrW(13) Then sender.ValidateText()
    End Sub

    Private Sub lsTimeI_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        ' Only the time labels are redrawn, and only when rows exist.
        If RC >= 0 Then ViewTime2(Graph, DT, lsTimeU, lsTimeI)
    End Sub

    Private Sub lsLine_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsLine.Change, cViewP.CheckedChanged, cViewL.CheckedChanged
        ' Existing series are restyled in place, without running the query again.
        For S As Integer = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            Graph.ChartGroups(0).ChartData(S).FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
            Graph.ChartGroups(0).ChartData(S).SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
            Graph.ChartGroups(0).ChartData(S).LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
        Next
    End Sub

    Private Sub fGraphC_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTC.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fGraphC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Export reads Cancel after each DoEvents, so Escape stops it and the workbook is closed
        ' without being saved.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub
#End Region

End Class
