Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Graph > Elevation and Graph > Flow: the one parameter of the category named by Tag over time,
''' as fReportEF draws one period, in the program's graph-form style.
''' </summary>
Public Class fGraphEF
    Dim DT As New DataTable
    Dim Table As String, Unit As String, CategoryID As Integer, HasS As Boolean
    Dim ParameterQ As String, ParameterC As Color = DefaultColor
    Dim Project As String, Station As String, FromQ As String
    Dim RC As Integer = -1
    Dim I, IU As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub fGraphEF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tag names both the category and its parameter, as in fReportEF_Load.
        GetData(DT, "SELECT * FROM Category WHERE Name = ?", True, {Tag})
        ' ColumnS decides whether the category has stations: a value that is empty or DBNull (the
        ' & "" turns DBNull into "") leaves HasS False, which hides the station labels and the
        ' group list below.
        CategoryID = CInt(DT.Rows(0).Item("ID")) : HasS = CStr(DT.Rows(0).Item("ColumnS") & "") <> ""
        Table = " [" & Tag & "]"
        ' Reads the unit of the parameter named by Tag within this category; IIfQ gives the query
        ' the unit column to use, with Unit as its alias.
        GetData(DT, "SELECT" & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & " FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryD.Name = ? AND CategoryID = ?", True, {Tag, CategoryID})
        Unit = DT.Rows(0).Item("Unit") & ""
        Graph.ChartLabels("Y").Text = Tag & " (" & Unit & ")"
        ' Reset clears the unit lookup's rows and columns, so DT holds nothing until ViewGraph
        ' fills it.
        DT.Reset()
        Graph.ChartLabels("Station").Visible = HasS
        Graph.ChartLabels("StationV").Visible = HasS
        Graph.Header.Text = Tag
        ' The chart area starts lower (74 rather than 57) when the station label row is shown.
        Graph.ChartArea.Location = New Point(0, IIf(HasS, 74, 57))

        ' With stations, the tree is built with the group option; without them, it is built from
        ' the table alone.
        If HasS Then
            AddGroup(lsGroup)
            ViewTree(TV, cGroup, lsGroup, Table, True)
            cGroup.Visible = True : lsGroup.Visible = True : sTV.Top = 37 : TV.Top = 39
        Else
            ViewTree(TV, Table)
        End If
        AddTimeUnit(lsTimeU, True, True)
        AddTimeLabel(lsTimeI, True, True)
        AddLine(lsLine)
        ' SetGraph gets the form size and the shared controls so this form has the same layout as
        ' the other graph forms.
        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, bChangeColor, bSaveColor, bClose)
    End Sub

    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        ' When HasID returns False nothing is queried or redrawn. The query below uses ParameterQ
        ' and FromQ, and the labels use Project and Station, all of which are handed to HasID.
        If Not HasID(TV, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, CategoryID, CStr(Tag), ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub

        ' The query and the points of fReportA.ViewGraphEF: days from the first period.
        IU = lsTimeU.SelectedIndex
        ' Gives one row per period, averaged and rounded to 4 places, in time order. RC is used as
        ' the last row index: the loops run 0 To RC, and -1 means no rows.
        RC = GetData(DT, QSQL2("SELECT " & DateF1(IU) & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Tag & "]" & FromQ & " GROUP BY" & DateF2(IU) & "ORDER BY" & DateF2(IU)), True)
        With Graph.ChartGroups(0).ChartData(0)
            ' The line list's index is cast straight to FitTypeEnum, so the items in lsLine must
            ' keep the enum's order.
            .FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
            .LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
            .FillStyle.Color1 = ParameterC
            .SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
            .SymbolStyle.Color = ParameterC
            ' Old points are cleared first so that a redraw replaces the series instead of adding
            ' to it.
            .PointData.Clear()
            For I = 0 To RC
                ' X is the number of days from row 0's period to row I's. For example, two periods
                ' 31 days apart give X = 0 and X = 31. Null averages are skipped but still hold
                ' their place in time.
                If Not IsDBNull(DT.Rows(I).Item(Tag)) Then .PointData.Add(New PointF(DateDiff("d", RowDate(DT.Rows(0), IU), RowDate(DT.Rows(I), IU)), CSng(DT.Rows(I).Item(Tag))))
            Next
        End With
        Graph.ChartLabels("ProjectV").Text = Project
        Graph.ChartLabels("StationV").Text = Station
        ' Sizes the chart area to fill the graph below its top offset; ViewTime and ViewRange then
        ' set the axes from the new data.
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)
        ViewTime(Graph, DT, lsTimeU, lsTimeI)
        ViewRange(Graph, cRangeV, tValue1, tValue2)

        ' Export, save and colour buttons are enabled only after a graph has been drawn, because
        ' Export reads DT, RC and IU.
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

    ''' <summary>A Data sheet (period, value) and an XY chart sheet, as fGraphD.Export writes them.</summary>
    Public Sub Export()
        On Error GoTo L1
        Dim hd As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim APP As Object = New Microsoft.Office.Interop.Excel.Application, WB, WS, CH As Object, R As Integer = 3

        ' Numbers become text with a dot decimal under en-US; the saved culture hd is restored at
        ' L0 on every exit path.
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        WB = APP.Workbooks.Add
        ' The chart sheet is added before worksheet 1, so the data sheet is always Worksheets(1).
        CH = WB.Charts.Add(, WB.Worksheets(1))
        CH.Name = "Graph"
        CH.ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlXYScatterLines
        CH.HasLegend = False
        ' Deleting from the highest index down keeps the remaining indices valid; only the Data
        ' sheet and the chart remain.
        For I = WB.Worksheets.Count To 2 Step -1
            WB.Worksheets(I).Delete()
        Next
        WS = WB.Worksheets(1)
        SetWorksheet(WS, "Data")
        WS.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
        WS.Range("B1:B2").Interior.Color = RGB(194, 214, 154)
        WS.Columns("A:B").ColumnWidth = 12
        WS.Cells(1, 1) = lsTimeU.Text
        WS.Cells(1, 2) = Tag
        WS.Cells(2, 2) = Unit
        For I = 0 To RC
            ' Column A gets the period date as M-d-yyyy text. Row R starts at 3, below the two
            ' header rows.
            WS.Cells(R, 1) = Format(RowDate(DT.Rows(I), IU), "M-d-yyyy")
            If Not IsDBNull(DT.Rows(I).Item(Tag)) Then WS.Cells(R, 2) = Replace(Math.Round(DT.Rows(I).Item(Tag), 4), ",", ".")
            My.Application.DoEvents()
            ' DoEvents lets an Escape key press set Cancel; the workbook is then discarded at L0.
            If Cancel Then GoTo L0
            ' For example, RC = 9 gives 10 rows, and row 9 sets the bar to Maximum.
            fMain.rProgress.Value = (I + 1) / (RC + 1) * fMain.rProgress.Maximum
            R += 1
        Next
        If RC >= 0 Then
            ' For time units other than the first, dates show as month and year (IU = 1) or as the
            ' year only.
            If IU > 0 Then WS.Range("A3:A" & R - 1).NumberFormat = IIf(IU = 1, "MMM yyyy", "yyyy")
            CH.SeriesCollection.NewSeries()
            CH.SeriesCollection(1).MarkerStyle = Microsoft.Office.Interop.Excel.XlMarkerStyle.xlMarkerStyleCircle
            ' R has gone one past the last row, so 10 rows give the range A3:A12.
            CH.SeriesCollection(1).XValues = "=Data!A3:A" & R - 1
            CH.SeriesCollection(1).Values = "=Data!B3:B" & R - 1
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
            ' A cancel or an error closes the workbook without saving; otherwise it is saved to
            ' FileName.
            If Cancel Then WB.Close(False) Else WB.Close(True, FileName)
        End If
        If APP IsNot Nothing Then APP.Quit()
        Threading.Thread.CurrentThread.CurrentCulture = hd
        If Not Cancel Then MsgBox("Exporting graph finished.", MsgBoxStyle.Information)
        Exit Sub
L1:
        MsgBox(Err.Description)
        ' An error is handled as a cancel, so the file is discarded and no finished message is
        ' shown.
        Cancel = True
        GoTo L0
    End Sub

#Region "Events"
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        ' Stops here when MainProgress(True) returns True or ExportToExcel returns False.
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Graph") Then Exit Sub
        ' Controls are disabled because Export calls DoEvents, which would otherwise let clicks
        ' start a redraw while rows are being written.
        Enable(False)
        mProcedure.Enable(False, "Exporting " & Tag & " Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bChangeColor.Click
        ChangeColor(Graph, ParameterC, 0)
    End Sub

    Private Sub bSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveColor.Click
        SaveColor(CategoryID, Tag, ParameterC)
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ' The tree is rebuilt for the new grouping, and the graph is redrawn only when grouping is
        ' switched on.
        ViewTree(TV, cGroup, lsGroup, Table, True)
        If cGroup.Checked Then ViewGraph(False)
    End Sub

    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If Not cGroup.Checked Then Exit Sub
        ViewTree(TV, cGroup, lsGroup, Table, True)
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' The graph is requeried when the date range option or the time unit changes, since both
    ''' change the SQL.
    ''' </summary>
    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged, lsTimeU.Change
        ViewGraph(False)
    End Sub

    Private Sub lsDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated, lsDate2.Validated
        If cRangeD.Checked Then ViewGraph(False)
    End Sub

    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged, tValue1.ValueChanged, tValue2.ValueChanged
        ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Private Sub tValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress, tValue2.KeyPress
        ' ChrW(13) is Enter; ValidateText is called late-bound on whichever value box raised the
        ' event.
        If e.KeyChar = ChrW(13) Then sender.ValidateText()
    End Sub

    Private Sub lsTimeI_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        ' Only relabels the time axis, and only once data exists; RC stays -1 until the first
        ' ViewGraph.
        If RC >= 0 Then ViewTime(Graph, DT, lsTimeU, lsTimeI)
    End Sub

    Private Sub lsLine_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsLine.Change
        Graph.ChartGroups(0).ChartData(0).FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
    End Sub

    Private Sub cViewP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cViewP.CheckedChanged
        Graph.ChartGroups(0).ChartData(0).SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
    End Sub

    Private Sub cViewL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cViewL.CheckedChanged
        Graph.ChartGroups(0).ChartData(0).LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
    End Sub

    Private Sub fGraphEF_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fGraphEF_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the shared Cancel flag, which Export checks after each DoEvents.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub
#End Region

End Class
