Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Graph > Range Plot: per period the minimum and maximum of a parameter over the chosen stations,
''' in the range colours MiscColor(9) / MiscColor(10), as fReportR / fReportA.ViewGraphR draw them.
''' </summary>
Public Class fGraphR
    ''' <summary>
    ''' Holds the rows of the last successful query. Export writes from these rows, so the workbook
    ''' shows what was last drawn, not what the controls select now.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' ViewGraph passes these to HasID and then reads them, unchanged, to build the query, header
    ''' and labels. Nothing else in the form assigns them.
    ''' </summary>
    Dim Table As String, Parameter As String, ParameterQ As String
    Dim HasS As Boolean, Project As String, Station As String, FromQ As String
    ''' <summary>
    ''' Index of the last row in DT and the upper bound of every row loop. The starting value of -1
    ''' makes those loops empty, and it keeps lsTimeI_Change from relabelling before any data is
    ''' loaded.
    ''' </summary>
    Dim RC As Integer = -1
    Dim I, IU As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The pickers are filled before SetGraph lays out the form. The two Nothing arguments take the
    ''' place of the colour buttons that fGraphT passes.
    ''' </summary>
    Private Sub fGraphR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddTimeUnit(lsTimeU, True, True)
        AddTimeLabel(lsTimeI, True, True)
        AddStratification(lsStratification)
        AddLine(lsLine)
        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, Nothing, bClose)
    End Sub

    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        ' Leaves the chart untouched when HasID returns False. Message is True only from the View
        ' button and False for redraws caused by control changes.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub

        ' The query and points of fReportA.ViewGraphR: x is days from the first period.
        IU = lsTimeU.SelectedIndex
        ' DateF1 and DateF2 are joined with no spaces of their own ("SELECT" & DateF1, " GROUP BY"
        ' & DateF2 & "ORDER BY"), so their text must carry its own leading and trailing spaces.
        ' The query returns one row per period, with VMin and VMax over the rows FromQ selects.
        ' Rows are ordered by period so that x grows down the table.
        RC = GetData(DT, QSQL2("SELECT" & DateF1(IU, Table) & ", Min(" & ParameterQ & ") AS VMin, Max(" & ParameterQ & ") AS VMax" & FromQ & " GROUP BY" & DateF2(IU, Table) & "ORDER BY" & DateF2(IU, Table)), True)
        With Graph.ChartGroups(0)
            ' Series 0 is the minimum and series 1 the maximum. S + 9 picks MiscColor(9) and
            ' MiscColor(10), the colours that Export also gives the Excel series.
            For S As Integer = 0 To 1
                .ChartData(S).LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
                .ChartData(S).FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
                .ChartData(S).FillStyle.Color1 = MiscColor(S + 9)
                .ChartData(S).SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Dot, SymbolShapeEnum.None)
                .ChartData(S).SymbolStyle.Color = MiscColor(S + 9)
                ' Both series are cleared first, so an empty result leaves an empty plot instead
                ' of the previous points.
                .ChartData(S).PointData.Clear()
            Next
            For I = 0 To RC
                If Not IsDBNull(DT.Rows(I)("VMin")) Then
                    .ChartData(0).PointData.Add(New PointF(DateDiff("d", RowDate(DT.Rows(0), IU), RowDate(DT.Rows(I), IU)), DT.Rows(I)("VMin")))
                    .ChartData(1).PointData.Add(New PointF(DateDiff("d", RowDate(DT.Rows(0), IU), RowDate(DT.Rows(I), IU)), DT.Rows(I)("VMax")))
                End If
            Next
        End With
        Graph.Header.Text = Parameter & " Range Plot (Minimum / Maximum)"
        With Graph.ChartArea
            ' The plot top moves down 17 px for each header row shown: 40 with neither station nor
            ' stratification, 57 with one, 74 with both. The height then shrinks to match.
            ' Example: with a graph height of 500 and a top of 57, the height is 500 - 57 - 14 =
            ' 429.
            .Location = New Point(.Location.X, IIf(cStratification.Checked And HasS, 74, IIf(cStratification.Checked Or HasS, 57, 40)))
            .Size = New Size(Graph.Width - .Location.X + 5, Graph.Height - .Location.Y - 14)
        End With
        With Graph.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("Station").Visible = HasS
            .Item("StationV").Visible = HasS
            .Item("StationV").Text = Station
            ' The stratification row sits at 62, or at 79 when the station row above it is
            ' visible.
            .Item("Stratification").AttachMethodData.Y = IIf(HasS, 79, 62)
            .Item("Stratification").Visible = cStratification.Checked
            ' The array order must match the items in lsStratification: index 0 is Epilimnion and
            ' index 3 is Isothermal.
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").AttachMethodData.Y = IIf(HasS, 79, 62)
            .Item("StratificationV").Visible = cStratification.Checked
            ' The unit is the selected parameter node's Name from its fourth character on. Export
            ' writes the same text under both value headers.
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        End With
        ' Both calls run after the points are in place. lsTimeI_Change and cRangeV_CheckedChanged
        ' call them on their own, without querying again.
        ViewTime(Graph, DT, lsTimeU, lsTimeI, True, 10)
        ViewRange(Graph, cRangeV, tValue1, tValue2)

        ' Export and saving become available only after this call has filled DT and drawn it.
        Graph.Visible = True
        bExport.Enabled = True
        bSaveGraph.Enabled = True
    End Sub

    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    ''' <summary>A Data sheet (period, minimum, maximum) and a line chart sheet, as fGraphT.Export writes them.</summary>
    Public Sub Export()
        On Error GoTo L1
        ' The caller's culture is saved here and restored at L0. In between, en-US is set so the
        ' interop calls and the M-d-yyyy date text use en-US formats.
        Dim hd As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Excel is late-bound through Object. R is the next worksheet row, and data starts at row
        ' 3 below the name and unit header rows.
        Dim APP As Object = New Microsoft.Office.Interop.Excel.Application, WB, WS, CH As Object, R As Integer = 3

        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        WB = APP.Workbooks.Add
        ' The chart sheet is added first. Worksheets are then deleted from the highest index down,
        ' so the remaining indexes stay valid. The chart sheet is not in Worksheets, so only sheet
        ' 1 and Graph are left.
        CH = WB.Charts.Add(, WB.Worksheets(1))
        CH.Name = "Graph"
        CH.ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlXYScatterLines
        For I = WB.Worksheets.Count To 2 Step -1
            WB.Worksheets(I).Delete()
        Next
        WS = WB.Worksheets(1)
        SetWorksheet(WS, "Data")
        WS.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
        WS.Range("B1:C2").Interior.Color = RGB(194, 214, 154)
        WS.Columns("A:C").ColumnWidth = 12
        WS.Cells(1, 1) = lsTimeU.Text
        WS.Cells(1, 2) = "Minimum"
        WS.Cells(1, 3) = "Maximum"
        WS.Cells(2, 2) = Mid(tvP.SelectedNode.Name, 4)
        WS.Cells(2, 3) = Mid(tvP.SelectedNode.Name, 4)
        ' The period date is written for every row. Minimum and maximum are written only when not
        ' null, which leaves those cells blank otherwise.
        For I = 0 To RC
            WS.Cells(R, 1) = Format(RowDate(DT.Rows(I), IU), "M-d-yyyy")
            If Not IsDBNull(DT.Rows(I)("VMin")) Then
                ' Values are rounded to 4 places, and any comma is turned into a dot decimal
                ' separator.
                WS.Cells(R, 2) = Replace(Math.Round(DT.Rows(I)("VMin"), 4), ",", ".")
                WS.Cells(R, 3) = Replace(Math.Round(DT.Rows(I)("VMax"), 4), ",", ".")
            End If
            ' DoEvents lets Escape reach fGraphR_KeyPress, which sets Cancel. The check runs on
            ' every row and jumps to L0, which closes the workbook without saving.
            My.Application.DoEvents()
            If Cancel Then GoTo L0
            ' Example: with RC = 9 (ten rows), after I = 4 the bar shows 5/10 of Maximum.
            fMain.rProgress.Value = (I + 1) / (RC + 1) * fMain.rProgress.Maximum
            R += 1
        Next
        ' Skipped when there are no rows, so no series is given an inverted range such as A3:A2.
        If RC >= 0 Then
            ' IU = 1 shows month and year, and any higher unit shows only the year. IU = 0 keeps
            ' the daily date text. Example: after ten rows R is 13, so the range is A3:A12.
            If IU > 0 Then WS.Range("A3:A" & R - 1).NumberFormat = IIf(IU = 1, "MMM yyyy", "yyyy")
            For I = 1 To 2
                CH.SeriesCollection.NewSeries()
                ' Chr(65 + I) gives column B (minimum) for I = 1 and column C (maximum) for I = 2.
                ' Each series name points at that column's header cell, B1 or C1.
                CH.SeriesCollection(I).Name = "=Data!" & Chr(65 + I) & "1"
                CH.SeriesCollection(I).Border.Color = RGB(MiscColor(I + 8).R, MiscColor(I + 8).G, MiscColor(I + 8).B)
                CH.SeriesCollection(I).MarkerStyle = Microsoft.Office.Interop.Excel.XlMarkerStyle.xlMarkerStyleCircle
                CH.SeriesCollection(I).XValues = "=Data!A3:A" & R - 1
                CH.SeriesCollection(I).Values = "=Data!" & Chr(65 + I) & "3:" & Chr(65 + I) & R - 1
            Next
        End If
        ' Each SetElement call comes just before the title text it is paired with is set.
        CH.SetElement(2)
        CH.ChartTitle.Text = Graph.Header.Text
        CH.SetElement(301)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).AxisTitle.Text = lsTimeU.Text
        CH.SetElement(309)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels("Y").Text
' Reached after a normal finish, a cancel and an error alike. It resets the progress bar, then
' discards the workbook on Cancel or saves it under FileName otherwise. It then quits Excel and
' restores the culture.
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
    ''' <summary>
    ''' The only caller that passes True.
    ''' </summary>
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        ' Export pumps messages through DoEvents, so this form's controls and mProcedure's are
        ' disabled before it runs and re-enabled after it returns. Nothing happens if
        ' MainProgress(True) returns True or ExportToExcel returns False.
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Graph") Then Exit Sub
        Enable(False)
        mProcedure.Enable(False, "Exporting Range Plot Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    ''' <summary>
    ''' Restores the main window caption before closing.
    ''' </summary>
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    ''' <summary>
    ''' The grouping toggle always rebuilds TV but redraws only when grouping is switched on.
    ''' </summary>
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
    ''' AndAlso keeps a root node (Level 0, with no parent) from being tested. The list follows the
    ''' checkbox, and the checkbox is cleared when stratification does not apply.
    ''' </summary>
    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ' Stratification applies to station categories with depths ("SDp" + ID).
        cStratification.Enabled = e.Node.Level > 0 AndAlso e.Node.Parent.Name Like "SDp*"
        lsStratification.Enabled = cStratification.Enabled
        If Not cStratification.Enabled Then cStratification.Checked = False
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' One handler redraws for the date-range toggle, the stratification toggle and the time unit.
    ''' </summary>
    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged, cStratification.CheckedChanged, lsTimeU.Change
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' The dates matter only while the date range is on.
    ''' </summary>
    Private Sub lsDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated, lsDate2.Validated
        If cRangeD.Checked Then ViewGraph(False)
    End Sub

    Private Sub lsStratification_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If cStratification.Checked Then ViewGraph(False)
    End Sub

    ''' <summary>
    ''' Only the displayed value limits change; no query runs.
    ''' </summary>
    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged, tValue1.ValueChanged, tValue2.ValueChanged
        ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Private Sub tValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress, tValue2.KeyPress
        ' Enter validates the typed text at once through the late-bound ValidateText on the
        ' sending box.
        If e.KeyChar = ChrW(13) Then sender.ValidateText()
    End Sub

    Private Sub lsTimeI_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        ' Only the time labels change, and only once data has been loaded.
        If RC >= 0 Then ViewTime(Graph, DT, lsTimeU, lsTimeI, True, 10)
    End Sub

    ''' <summary>
    ''' The index is cast straight to FitTypeEnum, so lsLine's item order must match that enum. Both
    ''' series change without a new query.
    ''' </summary>
    Private Sub lsLine_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsLine.Change
        Graph.ChartGroups(0).ChartData(0).FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
        Graph.ChartGroups(0).ChartData(1).FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
    End Sub

    ''' <summary>
    ''' One handler serves both checkboxes and restyles both series from their current states.
    ''' </summary>
    Private Sub cViewP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cViewP.CheckedChanged, cViewL.CheckedChanged
        For S As Integer = 0 To 1
            Graph.ChartGroups(0).ChartData(S).SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Dot, SymbolShapeEnum.None)
            Graph.ChartGroups(0).ChartData(S).LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
        Next
    End Sub

    ''' <summary>
    ''' DT lives as long as the form, so it is disposed here together with the form.
    ''' </summary>
    Private Sub fGraphR_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DT.Dispose()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the shared Cancel flag that the Export loop polls between rows.
    ''' </summary>
    Private Sub fGraphR_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub
#End Region

End Class
