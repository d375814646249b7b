' Queries averaged metalimnion boundary depths per day, month or year for the checked projects and
' stations (or a whole group), and draws them as a stacked layer-thickness chart (Graph) and a
' boundary-depth line chart (Graph2). It can also export either chart to a new Excel workbook as a
' data sheet plus a chart sheet. User actions go through HasID, which builds the SQL filter in ID;
' then ViewGraph loads DT, sets M and RC and fills both charts; then ViewRange fixes the Y axes.
' The exports and the time-label handler read DT, RC, IU and M, so they depend on ViewGraph having
' run first. With Option Compare Text, the string tests below (=, <>, Like, InStr) ignore case.
Option Compare Text

Public Class fGraphS
    ''' <summary>
    ''' Reused for both ViewGraph queries: first it holds the single maximum-depth row, then one row
    ''' per period with Date or Year/Month, Depth1, Depth2 and DepthM.
    ''' </summary>
    Dim DT As DataTable = New DataTable
    Dim Project As String
    Dim Station As String
    ''' <summary>
    ''' SQL WHERE fragment built by HasID and used by both queries in ViewGraph.
    ''' </summary>
    Dim ID As String
    ''' <summary>
    ''' Deepest field depth for the selection; it is the Y-axis ceiling and the bottom that the
    ''' hypolimnion thickness is measured to.
    ''' </summary>
    Dim M As Single
    ''' <summary>
    ''' True while ViewGraph rebuilds the charts, so lsTimeI_Change does nothing in the meantime.
    ''' </summary>
    Dim LoadingGraph As Boolean
    ''' <summary>
    ''' Taken as the last row index of DT; it stays -1 until the first load, which keeps
    ''' lsTimeI_Change idle.
    ''' </summary>
    Dim RC As Integer = -1
    Dim I As Integer
    Dim I2 As Integer
    Dim I3 As Integer
    ''' <summary>
    ''' Time unit index from lsTimeU: 0 uses the Date column, 1 uses Year and Month, any other value
    ''' uses Year only.
    ''' </summary>
    Dim IU As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Graph") Then Exit Sub
        Enable(False)
        mProcedure.Enable(False, "Exporting Stratification Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bExport2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport2.Click
        If Not ExportToExcel(Graph2.Header.Text, "Graph") Then Exit Sub
        Enable(False)
        mProcedure.Enable(False, "Exporting Stratification Mid Point Graph")
        Export2()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bSaveGraph2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph2.Click
        SaveGraph(Graph2)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup, " Metalimnion", True)
        If cGroup.Checked Then ViewGraph()
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged
        ViewGraph()
    End Sub

    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged
        ViewRange()
    End Sub

    ''' <summary>
    ''' Loops over series 0 to 2, so it returns early when Graph2 has no series yet; unchecked
    ''' switches to another pattern number.
    ''' </summary>
    Private Sub cViewL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cViewL.CheckedChanged
        If Graph2.ChartGroups(0).ChartData.SeriesList.Count = 0 Then Exit Sub
        For I = 0 To 2
            Graph2.ChartGroups(0).ChartData.SeriesList(I).LineStyle.Pattern = CInt(IIf(cViewL.Checked, C1.Win.C1Chart.LinePatternEnum.Solid, CType(5, C1.Win.C1Chart.LinePatternEnum)))
        Next
    End Sub

    Private Sub cViewP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cViewP.CheckedChanged
        If Graph2.ChartGroups(0).ChartData.SeriesList.Count = 0 Then Exit Sub
        For I = 0 To 2
            Graph2.ChartGroups(0).ChartData.SeriesList(I).SymbolStyle.Shape = CInt(IIf(cViewP.Checked, CType(2, C1.Win.C1Chart.SymbolShapeEnum), CType(0, C1.Win.C1Chart.SymbolShapeEnum)))
        Next
    End Sub

    Private Sub fGraphS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fGraphS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Esc sets the shared Cancel flag, which the export loops poll after DoEvents.
        If e.KeyChar = ChrW(27) Then Cancel = True
    End Sub

    Private Sub fGraphS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AddGroup(lsGroup)
        Call ViewTree(TV, cGroup, lsGroup, " Metalimnion", True)
        Call AddTimeUnit(lsTimeU, True, True)
        Call AddTimeLabel(lsTimeI, True, True)
        Call AddLine(lsLine)
        lsGraph.AddItem("Stratification")
        lsGraph.AddItem("Bottom Line")
        lsGraph.AddItem("Stratification & Bottom Line")
        lsGraph.SelectedIndex = 0
        ' Lays out the shared controls; the lines after it size the second chart and its buttons
        ' to match the first.
        Call mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, Nothing, bClose)
        sTV.Height = sGraph.Height - sTV.Top - pFilter.Height + 5
        TV.Height = sTV.Height - 3
        sGraph2.Height = sGraph.Height
        Graph2.Height = Graph.Height
        ' Pins Graph2's X-axis label near the bottom of the chart frame.
        Graph2.ChartLabels("X").AttachMethodData.Y = sGraph.Height - 19
        bSaveGraph2.Top = bView.Top
        bExport2.Top = bView.Top
    End Sub

    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated
        If cRangeD.Checked Then ViewGraph()
    End Sub

    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then ViewGraph()
    End Sub

    Private Sub lsGraph_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGraph.Change
        SetGraph()
        ' Labels are re-centred only when a chart is shown, because SetGraph2 reads plot-area
        ' geometry.
        If Graph.Visible Or Graph2.Visible Then SetGraph2()
    End Sub

    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If Not cGroup.Checked Then Exit Sub
        Call ViewTree(TV, cGroup, lsGroup, " Metalimnion", True)
        ViewGraph()
    End Sub

    Private Sub lsLine_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsLine.Change
        ' The list index is cast straight to FitTypeEnum, so the order of lsLine items must match
        ' the enum's values.
        Graph2.ChartGroups(0).ChartData(0).FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
        Graph2.ChartGroups(0).ChartData(1).FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
        Graph2.ChartGroups(0).ChartData(2).FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
    End Sub

    Private Sub lsTimeI_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        ' Nothing is re-timed before the first load (RC = -1) or while ViewGraph is filling the
        ' charts.
        If RC < 0 Or LoadingGraph Then Exit Sub
        Call ViewTime2(Graph, DT, lsTimeU, lsTimeI)
        Call ViewTime(Graph2, DT, lsTimeU, lsTimeI, True, 5)
    End Sub

    Private Sub lsTimeU_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        ' Changing the unit changes the GROUP BY, so the data is queried again rather than just
        ' re-labelled.
        IU = lsTimeU.SelectedIndex
        ViewGraph()
    End Sub

    Private Sub tValue2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue2.KeyPress
        ' Enter commits the typed text so the value change reaches ViewRange without leaving the
        ' box.
        If e.KeyChar = ChrW(13) Then tValue2.ValidateText()
    End Sub

    Private Sub tValue1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress
        If e.KeyChar = ChrW(13) Then tValue1.ValidateText()
    End Sub

    Private Sub tValue2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tValue2.ValueChanged
        If cRangeV.Checked Then ViewRange()
    End Sub

    Private Sub tValue1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tValue1.ValueChanged
        If cRangeV.Checked Then ViewRange()
    End Sub

    ''' <summary>
    ''' Locks or unlocks the filter and button controls while an export runs.
    ''' </summary>
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph2.Enabled = Flag
        bExport2.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    ''' <summary>
    ''' Writes DT to a new workbook: column A holds the period date, and B to D hold epilimnion,
    ''' metalimnion and hypolimnion thickness from row 3 down. A stacked-column chart sheet then
    ''' references those cells.
    ''' </summary>
    Sub Export()
        On Error GoTo L1
        Dim SWidth1 As Single
        Dim SWidth2 As Single
        Dim Nr As Integer = 3
        Dim CultureBefore As System.Globalization.CultureInfo
        ' The culture is switched to en-US for number and date text, and restored at L0 on every
        ' exit path, including errors and cancel.
        CultureBefore = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Dim ExcelSheet As Object
        Dim ExcelBook As Object
        Dim ExcelApp As Object = New Microsoft.Office.Interop.Excel.Application
        Dim ExcelGraph As Object
        ExcelBook = ExcelApp.Workbooks.Add
        ' The chart is added as a sheet after the first worksheet.
        ExcelGraph = ExcelBook.Charts.Add(, ExcelBook.Worksheets(1))
        With ExcelGraph
            .Name = "Graph"
            .ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlColumnStacked
            .HasLegend = False
        End With
        ' Deletes from the end so the indexes still to be deleted stay valid; only the first
        ' worksheet remains.
        For I = ExcelBook.Worksheets.Count To 2 Step -1
            ExcelBook.Worksheets(I).Delete()
        Next
        ExcelSheet = ExcelBook.Worksheets(1)
        With ExcelSheet
            .Name = "Data"
            .Select()
            .Cells.Select()
            .Cells.Font.Name = "Calibri"
            .Cells.Font.Size = 10
            .Cells.RowHeight = 14.25
            .Cells.Columns.ColumnWidth = 6.43
            .Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
            .Rows("1:2").Font.Bold = True
            .Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            .Range("A1:A2").Interior.Color = RGB(149, 179, 215)
            .Range("B1:D2").Interior.Color = RGB(194, 214, 154)
            .Columns("A:D").ColumnWidth = 10
            .Cells(3, 1).Select()
            .Cells(1, 1) = lsTimeU.Text
            .Cells(1, 2) = "Epilimnion"
            .Cells(1, 3) = "Metalimnion"
            .Cells(1, 4) = "Hypolimnion"
            .Cells(2, 2) = "m"
            .Cells(2, 3) = "m"
            .Cells(2, 4) = "m"
        End With
        For I = 0 To RC
            Dim DRV As DataRow = DT.Rows(I)
            If IU = 0 Then
                ' Monthly and yearly rows have no Date column, so the first day of the month or
                ' year is built with DateSerial.
                ExcelSheet.Cells(Nr, 1) = Format(DRV.Item("Date"), "M-d-yyyy")
            Else
                If IU = 1 Then
                    ExcelSheet.Cells(Nr, 1) = Format(DateSerial(DRV.Item("Year"), DRV.Item("Month"), 1), "M-d-yyyy")
                Else
                    ExcelSheet.Cells(Nr, 1) = Format(DateSerial(DRV.Item("Year"), 1, 1), "M-d-yyyy")
                End If
            End If
            SWidth1 = DRV.Item("Depth1")
            SWidth2 = DRV.Item("Depth2")
            ' Thickness example: Depth1 2.5, Depth2 6 and M 20 write 2.5, 3.5 and 14. A zero
            ' boundary leaves its cell blank, but the hypolimnion column is always written.
            If SWidth1 > 0 Then ExcelSheet.Cells(Nr, 2) = Replace(Math.Round(SWidth1, 4), ",", ".")
            If SWidth1 > 0 And SWidth2 > 0 Then ExcelSheet.Cells(Nr, 3) = Replace(Math.Round(SWidth2 - SWidth1, 4), ",", ".")
            ExcelSheet.Cells(Nr, 4) = Replace(Math.Round(M - SWidth2, 4), ",", ".")
            DRV = Nothing
            My.Application.DoEvents()
            If Cancel Then GoTo L0
            ' Progress is a fraction of the row count, e.g. 10 rows at I = 4 gives half of
            ' Maximum.
            fMain.rProgress.Value = (I + 1) / DT.Rows.Count * fMain.rProgress.Maximum
            Nr += 1
        Next
        If RC >= 0 Then
            ' Nr stopped one past the last data row; e.g. RC = 9 fills rows 3 to 12 and leaves Nr
            ' at 13, so it steps back to 12.
            Nr -= 1
            If IU = 1 Then
                ExcelSheet.Range("A3:A" & Nr).NumberFormat = "MMM yyyy"
            ElseIf IU = 2 Then
                ExcelSheet.Range("A3:A" & Nr).NumberFormat = "yyyy"
            End If
            ExcelSheet.Range("A3:A" & Nr).HorizontalAlignment = IIf(IU = 1, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter)
            For I = 1 To 3
                ExcelGraph.SeriesCollection.NewSeries()
                With ExcelGraph.SeriesCollection(I)
                    .Interior.Color = (New Integer() {0, RGB(250, 150, 150), RGB(250, 250, 150), RGB(150, 150, 250)})(I)
                    .Border.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Border.Color = ColorTranslator.ToOle(Graph.ForeColor)
                    .Values = "=Data!" & ExcelSheet.Cells(3, I + 1).Address(False, False) & ":" & ExcelSheet.Cells(Nr, I + 1).Address(False, False)
                End With
            Next
            ' Only the first series gets category dates; the others share that axis.
            ExcelGraph.SeriesCollection(1).XValues = "=Data!" & ExcelSheet.Cells(3, 1).Address(False, False) & ":" & ExcelSheet.Cells(Nr, 1).Address(False, False)
            ExcelGraph.SetElement(2)
            ExcelGraph.ChartTitle.Text = Graph.Header.Text
            ExcelGraph.SetElement(301)
            ExcelGraph.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).CategoryType = Microsoft.Office.Interop.Excel.XlCategoryType.xlTimeScale
            ExcelGraph.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).AxisTitle.Text = lsTimeU.Text
            ExcelGraph.SetElement(309)
            ExcelGraph.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels("Y").Text
        End If
' Shared exit for success, cancel and error: clears progress, saves and closes the book, quits
' Excel and restores the culture.
L0:
        fMain.rProgress.Value = 0
        If ExcelBook IsNot Nothing Then ExcelBook.Close(True, FileName)
        If ExcelApp IsNot Nothing Then ExcelApp.Quit()
        ExcelGraph = Nothing
        ExcelSheet = Nothing
        ExcelBook = Nothing
        ExcelApp = Nothing
        Threading.Thread.CurrentThread.CurrentCulture = CultureBefore
        If Not Cancel Then MsgBox("Exporting graph finished.", vbInformation)
        Exit Sub
' Any error is shown once and treated as a cancel, so the finished message is skipped.
L1:     MsgBox(Err.Description)
        Cancel = True
        GoTo L0
    End Sub

    ''' <summary>
    ''' Same workbook layout as Export, but columns B to D hold the mid-depth of each layer, and the
    ''' chart sheet is a line chart.
    ''' </summary>
    Sub Export2()
        On Error GoTo L1
        Dim SWidth1 As Single
        Dim SWidth2 As Single
        Dim Nr As Integer = 3
        Dim CultureBefore As System.Globalization.CultureInfo
        CultureBefore = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Dim ExcelSheet As Object
        Dim ExcelBook As Object
        Dim ExcelApp As Object = New Microsoft.Office.Interop.Excel.Application
        Dim ExcelGraph As Object
        ExcelBook = ExcelApp.Workbooks.Add
        ExcelGraph = ExcelBook.Charts.Add(, ExcelBook.Worksheets(1))
        With ExcelGraph
            .Name = "Graph"
            .ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlLine
            .HasLegend = False
        End With
        For I = ExcelBook.Worksheets.Count To 2 Step -1
            ExcelBook.Worksheets(I).Delete()
        Next
        ExcelSheet = ExcelBook.Worksheets(1)
        With ExcelSheet
            .Name = "Data"
            .Select()
            .Cells.Select()
            .Cells.Font.Name = "Calibri"
            .Cells.Font.Size = 10
            .Cells.RowHeight = 14.25
            .Cells.Columns.ColumnWidth = 6.43
            .Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
            .Rows("1:2").Font.Bold = True
            .Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            .Range("A1:A2").Interior.Color = RGB(149, 179, 215)
            .Range("B1:D2").Interior.Color = RGB(194, 214, 154)
            .Columns("A:D").ColumnWidth = 10
            .Cells(3, 1).Select()
            .Cells(1, 1) = lsTimeU.Text
            .Cells(1, 2) = "Epilimnion"
            .Cells(1, 3) = "Metalimnion"
            .Cells(1, 4) = "Hypolimnion"
            .Cells(2, 2) = "m"
            .Cells(2, 3) = "m"
            .Cells(2, 4) = "m"
        End With
        For I = 0 To RC
            Dim DRV As DataRow = DT.Rows(I)
            If IU = 0 Then
                ExcelSheet.Cells(Nr, 1) = Format(DRV.Item("Date"), "M-d-yyyy")
            Else
                If IU = 1 Then
                    ExcelSheet.Cells(Nr, 1) = Format(DateSerial(DRV.Item("Year"), DRV.Item("Month"), 1), "M-d-yyyy")
                Else
                    ExcelSheet.Cells(Nr, 1) = Format(DateSerial(DRV.Item("Year"), 1, 1), "M-d-yyyy")
                End If
            End If
            SWidth1 = DRV.Item("Depth1")
            SWidth2 = DRV.Item("Depth2")
            ' Mid-point example: Depth1 2.5, Depth2 6 and M 20 give 1.25, 4.25 (2.5 + 3.5/2) and
            ' 13 (6 + 14/2).
            If SWidth1 > 0 Then ExcelSheet.Cells(Nr, 2) = Replace(Math.Round(SWidth1 / 2, 4), ",", ".")
            If SWidth1 > 0 And SWidth2 > 0 Then ExcelSheet.Cells(Nr, 3) = Replace(Math.Round(SWidth1 + (SWidth2 - SWidth1) / 2, 4), ",", ".")
            ExcelSheet.Cells(Nr, 4) = Replace(Math.Round(SWidth2 + (M - SWidth2) / 2, 4), ",", ".")
            DRV = Nothing
            My.Application.DoEvents()
            If Cancel Then GoTo L0
            fMain.rProgress.Value = (I + 1) / DT.Rows.Count * fMain.rProgress.Maximum
            Nr += 1
        Next
        If RC >= 0 Then
            Nr -= 1
            If IU = 1 Then
                ExcelSheet.Range("A3:A" & Nr).NumberFormat = "MMM yyyy"
            ElseIf IU = 2 Then
                ExcelSheet.Range("A3:A" & Nr).NumberFormat = "yyyy"
            End If
            ExcelSheet.Range("A3:A" & Nr).HorizontalAlignment = IIf(IU = 1, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter)
            For I = 1 To 3
                ExcelGraph.SeriesCollection.NewSeries()
                ExcelGraph.SeriesCollection(I).Border.Color = (New Integer() {0, RGB(250, 100, 100), RGB(225, 225, 100), RGB(100, 100, 250)})(I)
                ' The marker choice follows the point toggle on the form's second chart.
                ExcelGraph.SeriesCollection(I).MarkerStyle = IIf(cViewP.Checked, Microsoft.Office.Interop.Excel.XlMarkerStyle.xlMarkerStyleCircle, Microsoft.Office.Interop.Excel.XlMarkerStyle.xlMarkerStyleNone)
                ExcelGraph.SeriesCollection(I).Values = "=Data!" & ExcelSheet.Cells(3, I + 1).Address(False, False) & ":" & ExcelSheet.Cells(Nr, I + 1).Address(False, False)
            Next
            ExcelGraph.SeriesCollection(1).XValues = "=Data!" & ExcelSheet.Cells(3, 1).Address(False, False) & ":" & ExcelSheet.Cells(Nr, 1).Address(False, False)
            ExcelGraph.SetElement(2)
            ExcelGraph.ChartTitle.Text = Graph2.Header.Text
            ExcelGraph.SetElement(301)
            ExcelGraph.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).CategoryType = Microsoft.Office.Interop.Excel.XlCategoryType.xlTimeScale
            ExcelGraph.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).AxisTitle.Text = lsTimeU.Text
            ExcelGraph.SetElement(309)
            ExcelGraph.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlValue).AxisTitle.Text = Graph2.ChartLabels("Y").Text
        End If
L0:
        fMain.rProgress.Value = 0
        If ExcelBook IsNot Nothing Then ExcelBook.Close(True, FileName)
        If ExcelApp IsNot Nothing Then ExcelApp.Quit()
        ExcelGraph = Nothing
        ExcelSheet = Nothing
        ExcelBook = Nothing
        ExcelApp = Nothing
        Threading.Thread.CurrentThread.CurrentCulture = CultureBefore
        If Not Cancel Then MsgBox("Exporting graph finished.", vbInformation)
        Exit Sub
L1:     MsgBox(Err.Description)
        Cancel = True
        GoTo L0
    End Sub

    ''' <summary>
    ''' Builds the WHERE filter into ID and the comma-joined Project and Station captions; it
    ''' returns False when nothing is selected. Top-level tree nodes are projects and child nodes
    ''' are stations; each Name carries the numeric key after its first character.
    ''' </summary>
    Function HasID(Optional ByVal Message As Boolean = False) As Boolean
        ' These locals shadow the fields and collect ", name" pieces; the leading ", " is cut off
        ' with Mid when they are stored.
        Dim Project As String
        Dim Station As String
        ID = ""
        For I = 0 To TV.Nodes.Count - 1
            ' A checked project, or any project in group mode, contributes all its stations and
            ' filters by ProjectID rather than by single stations.
            If cGroup.Checked Or TV.Nodes(I).Checked Then
                Project = Project & ", " & TV.Nodes(I).Text
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    Station = Station & ", " & TV.Nodes(I).Nodes(I2).Text
                Next
                If Not cGroup.Checked Then ID = ID & " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        ' The project name is added once even when several of its stations are
                        ' checked, by searching for ", name, " in the running list.
                        If InStr(Project & ", ", ", " & TV.Nodes(I).Text & ", ") = 0 Then Project = Project & ", " & TV.Nodes(I).Text
                        Station = Station & ", " & TV.Nodes(I).Nodes(I2).Text
                        ID = ID & " OR Metalimnion.StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next
        ' In group mode the tree choices are replaced by a Group condition with embedded quotes
        ' doubled; otherwise the leading " OR " is cut off with Mid(ID, 5) and the rest is wrapped
        ' in parentheses.
        Me.ID = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & Replace(lsGroup.Text, """", """""") & """"), "(" & Mid(ID, 5) & ")")
        ' An empty selection gives "()", which is the no-selection signal; group mode always
        ' passes.
        HasID = ID <> "()"
        If Not HasID Then
            If Message Then
                MsgBox("Please select project or station.", vbExclamation)
                TV.Select()
            End If
        Else
            Me.Project = Mid(Project, 3)
            Me.Station = Mid(Station, 3)
            If cRangeD.Checked Then
                ' The date condition is qualified with the Metalimnion table because both tables
                ' in the main query have a Date column.
                Project = Replace(DateRange(lsDate1.Value, lsDate2.Value), "[Date]", "Metalimnion.[Date]")
                If Project <> "" Then Me.ID = Me.ID & " AND" & Project
            End If
        End If
    End Function

    ''' <summary>
    ''' Sizes and shows the two chart frames from the lsGraph choice; "* &amp; *" matches only the
    ''' combined option, which puts the frames side by side.
    ''' </summary>
    Sub SetGraph()
        With sGraph
            ' Example: with form width 1000 and sGraph.Left 200, the split width is (1000 - 200 -
            ' 28) / 2 = 386 and sGraph2.Left becomes 1000 - 386 - 15 = 599; a single frame would
            ' be 785 wide.
            .Width = CInt(IIf(lsGraph.Text Like "* & *", (Me.Width - .Left - 28) / 2, Me.Width - .Left - 15))
            .Visible = lsGraph.Text <> "Bottom Line"
            Graph.Width = .Width + 1
            ' A chart stays hidden until data has been loaded, even if its frame is shown.
            Graph.Visible = .Visible And DT.Rows.Count > 0
            bExport.Visible = .Visible
            bSaveGraph.Visible = .Visible
        End With
        With sGraph2
            .Width = sGraph.Width
            .Left = CInt(IIf(lsGraph.Text Like "* & *", Me.Width - .Width - 15, sGraph.Left))
            .Visible = lsGraph.Text <> "Stratification"
            Graph2.Width = .Width + 1
            Graph2.Left = .Left
            Graph2.Visible = .Visible And DT.Rows.Count > 0
            bExport2.Left = .Left
            bExport2.Visible = .Visible
            bSaveGraph2.Left = .Left + 106
            bSaveGraph2.Visible = .Visible
            ' Close is aligned to the right edge of sGraph2, even when that frame is hidden.
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With
    End Sub

    ''' <summary>
    ''' Refits both chart areas to the control sizes, then centres the axis labels on the plot
    ''' areas.
    ''' </summary>
    Sub SetGraph2()
        With Graph.ChartArea
            .Size = New Size(Graph.Width - .Location.X + 5, Graph.Height - .Location.Y - 14)
            Graph2.ChartArea.Size = New Size(Graph2.Width - .Location.X + 10, Graph2.Height - .Location.Y - 14)
        End With
        ' Both charts are rendered before their PlotArea position and size are read below.
        Graph.GetImage()
        Graph2.GetImage()
        With Graph.ChartLabels
            ' The Y label is measured by its width as it runs along the axis; e.g. plot top 40,
            ' plot height 300 and label width 100 give 40 + 100 = 140.
            .Item("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = Graph.ChartArea.PlotArea.Location.X + (Graph.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
        End With
        With Graph2.ChartLabels
            .Item("Y").AttachMethodData.Y = Graph.ChartLabels("Y").AttachMethodData.Y
            .Item("X").AttachMethodData.X = Graph2.ChartArea.PlotArea.Location.X + (Graph2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
        End With
    End Sub

    ''' <summary>
    ''' Does nothing unless HasID finds a selection; on success it reloads DT, rebuilds every series
    ''' of both charts and applies the Y range.
    ''' </summary>
    Sub ViewGraph(Optional ByVal Message As Boolean = False)
        If Not HasID(Message) Then Exit Sub
        LoadingGraph = True
        ' The first query has no Metalimnion table, so that prefix is removed from the filter; its
        ' single row gives M, and a NULL maximum becomes 0.
        GetData(DT, QSQL2("SELECT Max(DepthT) AS Depth FROM [Field] LEFT JOIN Station ON [Field].StationID = Station.ID WHERE " & Replace(Me.ID, "Metalimnion.", "")), True)
        If IsDBNull(DT.Rows(0).Item("Depth")) Then
            M = 0
        Else
            M = DT.Rows(0).Item("Depth")
        End If
        ' One row per period: Depth1 is the average upper boundary. Depth2 is 0 when the average
        ' lower boundary is 0, is raised to Depth1 + 1 when it lies less than 1 m below, and is
        ' the average otherwise; e.g. DepthF 3 and DepthT 3.5 give Depth2 4. DepthM is the deepest
        ' matched field depth.
        RC = GetData(DT, QSQL2("SELECT " & DateF1(IU, "Metalimnion") & ", " & _
            "Round(Avg(Metalimnion.DepthF), 4) AS Depth1, " & _
            IIfQ("Avg(Metalimnion.DepthT) = 0", 0, _
            IIfQ("Avg(Metalimnion.DepthT) < Avg(Metalimnion.DepthF) + 1", "Round(Avg(Metalimnion.DepthF), 4) + 1", "Round(Avg(Metalimnion.DepthT), 4)", ""), "Depth2") & ", " & _
            "Max([Field].DepthT) AS DepthM " & _
            "FROM (Metalimnion LEFT JOIN [Field] ON Metalimnion.StationID = [Field].StationID AND Metalimnion.[Date] = [Field].[Date]) LEFT JOIN Station ON Metalimnion.StationID = Station.ID WHERE " & Me.ID & _
            " GROUP BY" & DateF2(IU, "Metalimnion") & "ORDER BY" & DateF2(IU, "Metalimnion")), True)
        With Graph.ChartGroups(0)
            ' Graph has four series: epilimnion, metalimnion, hypolimnion, and a separate
            ' hypolimnion series for periods without both boundaries. Graph2 uses only the first
            ' three.
            For I = 0 To 3
                .ChartData(I).PointData.Clear()
                .ChartData(I).FillStyle.Color1 = MiscColor(I + 1)
                If I < 3 Then
                    Graph2.ChartGroups(0).ChartData(I).PointData.Clear()
                    Graph2.ChartGroups(0).ChartData(I).FillStyle.Color1 = MiscColor(I + 5)
                    Graph2.ChartGroups(0).ChartData(I).SymbolStyle.Color = MiscColor(I + 5)
                End If
            Next
            For I = 0 To RC
                If IU = 0 Then
                    ' X is the day count from the first row's period start; e.g. in monthly mode a
                    ' row one month after a 31-day first month gets 31.
                    I2 = DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I).Item("Date"))
                ElseIf IU = 1 Then
                    I2 = DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I).Item("Year"), DT.Rows(I).Item("Month"), 1))
                Else
                    I2 = DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I).Item("Year"), 1, 1))
                End If
                Dim SWidth1 As Single = DT.Rows(I).Item("Depth1")
                Dim SWidth2 As Single = DT.Rows(I).Item("Depth2")
                If SWidth1 > 0 Then
                    .ChartData(0).PointData.Add(New PointF(I2, SWidth1))
                    Graph2.ChartGroups(0).ChartData(0).PointData.Add(New PointF(I2, SWidth1))
                End If
                If SWidth1 > 0 And SWidth2 > 0 Then
                    ' Graph stacks thicknesses while Graph2 plots absolute depths, so Graph gets
                    ' Depth2 - Depth1 and Graph2 gets Depth2.
                    .ChartData(1).PointData.Add(New PointF(I2, SWidth2 - SWidth1))
                    Graph2.ChartGroups(0).ChartData(1).PointData.Add(New PointF(I2, SWidth2))
                End If
                ' Every row adds a bottom segment down to M; it goes to series 2 when both
                ' boundaries are positive and to series 3 otherwise, so those periods show in a
                ' different colour.
                .ChartData(CInt(IIf(SWidth1 > 0 And SWidth2 > 0, 2, 3))).PointData.Add(New PointF(I2, M - SWidth2))
                ' Graph2's third series shows the deepest field depth, and periods without one are
                ' skipped.
                If Not IsDBNull(DT.Rows(I).Item("DepthM")) Then Graph2.ChartGroups(0).ChartData(2).PointData.Add(New PointF(I2, DT.Rows(I).Item("DepthM")))
            Next
        End With
        With Graph.ChartArea
            .Size = New Size(Graph.Width - .Location.X + 5, Graph.Height - .Location.Y - 14)
            .AxisY.Max = M
            Graph2.ChartArea.Size = New Size(Graph2.Width - .Location.X + 10, Graph2.Height - .Location.Y - 14)
            Graph2.ChartArea.AxisY.Max = M
        End With
        ViewTime2(Graph, DT, lsTimeU, lsTimeI)
        ViewTime(Graph2, DT, lsTimeU, lsTimeI, True, 5)
        ' ViewRange resets both Y axes to 0..M, or to the user's range, after the maxima set just
        ' above.
        ViewRange()
        Graph.ChartLabels("ProjectV").Text = Project
        Graph.ChartLabels("StationV").Text = Station
        Graph2.ChartLabels("ProjectV").Text = Project
        Graph2.ChartLabels("StationV").Text = Station
        Graph2.ChartArea.AxisY.Max = Graph.ChartArea.AxisY.Max
        Graph.Visible = sGraph.Visible
        Graph2.Visible = sGraph2.Visible
        bExport.Enabled = True
        bSaveGraph.Enabled = True
        bExport2.Enabled = True
        bSaveGraph2.Enabled = True
        LoadingGraph = False
    End Sub

    ''' <summary>
    ''' Sets both Y axes to 0..M, then replaces either end with the user's value when the range box
    ''' is checked and that value is not null.
    ''' </summary>
    Sub ViewRange()
        With Graph.ChartArea.AxisY
            .Min = 0
            .Max = M
            Graph2.ChartArea.AxisY.Min = 0
            Graph2.ChartArea.AxisY.Max = M
            If cRangeV.Checked And Not IsDBNull(tValue1.Value) Then
                .Min = tValue1.Value
                Graph2.ChartArea.AxisY.Min = tValue1.Value
            End If
            If cRangeV.Checked And Not IsDBNull(tValue2.Value) Then
                .Max = tValue2.Value
                Graph2.ChartArea.AxisY.Max = tValue2.Value
            End If
        End With
    End Sub

End Class
