Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Statistic > Histogram: how many values of a parameter fall in each class over the selected data
''' (the single-parameter filter of fStatisticD), with the mean marked in MiscColor(11).
''' </summary>
Public Class fStatisticH
    ''' <summary>DTV holds the selected values, DT the class table (Class, From, To, Count).</summary>
    Dim DTV As New DataTable
    ''' <summary>
    ''' Shared with Export, which writes whatever rows and Mean the last successful ViewGraph left
    ''' behind.
    ''' </summary>
    Dim DT As New DataTable
    Dim Table As String, Parameter As String, ParameterQ As String
    Dim HasS As Boolean, Project As String, Station As String, FromQ As String
    Dim Mean As Double
    ''' <summary>
    ''' One form-level counter for every loop here; ViewGraph also reuses it as the class index when
    ''' counting.
    ''' </summary>
    Dim I As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub fStatisticH_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddStratification(lsStratification)
        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, Nothing, bClose)
        ' The columns are added once per form. ViewGraph clears only the rows, so each view reuses
        ' this layout and Export reads these column names.
        DT.Columns.Add("Class", GetType(Integer))
        DT.Columns.Add("From", GetType(Double))
        DT.Columns.Add("To", GetType(Double))
        DT.Columns.Add("Count", GetType(Integer))
    End Sub

    ''' <summary>
    ''' The classes: K = Ceiling(Log2(N)) + 1 of them (Sturges' rule, N the number of values), of
    ''' equal width W = (Maximum - Minimum) / K from the minimum to the maximum. A value V falls in
    ''' class Floor((V - Minimum) / W), the maximum in the last class; when all values are equal
    ''' there is one class.
    ''' </summary>
    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        ' Message is True only from bView_Click; every other handler redraws quietly. On failure
        ' the chart, DT and Mean keep the previous view.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub

        ' The values as fStatisticD reads them, a "<" value halved.
        GetData(DTV, QSQL2("SELECT Round(" & ParameterQ & ", 4) AS [" & Parameter & "]" & FromQ & " AND [" & Parameter & "] IS NOT Null"), True)
        Dim N As Integer = DTV.Rows.Count, K As Integer, W As Double, Min As Double, Max As Double, X As Double

        ' Cleared before the N check, so a selection with no values leaves an empty chart and an
        ' empty class table.
        DT.Rows.Clear()
        Graph.ChartGroups(0).ChartData(0).PointData.Clear()
        Graph.ChartArea.AxisX.ValueLabels.Clear()
        If N > 0 Then
            ' Min and Max start from the first value so that no sentinel bounds are needed.
            Min = DTV.Rows(0)(0) : Max = Min : Mean = 0
            For I = 0 To N - 1
                X = DTV.Rows(I)(0)
                If X < Min Then Min = X
                If X > Max Then Max = X
                Mean += X
            Next
            Mean /= N
            ' For example, N = 100 gives Log2 = 6.64, ceiling 7, so K = 8. N = 1 gives Log2 = 0
            ' and K = 1.
            K = CInt(Math.Ceiling(Math.Log(N, 2))) + 1
            ' When every value is equal, W would divide by zero below. With K = 1, W becomes 0 and
            ' every value goes to class 0.
            If Max = Min Then K = 1
            ' For example, Min 2, Max 10 and K 8 give W = 1.
            W = (Max - Min) / K
            For I = 0 To K - 1
                ' The last upper bound is set to Max itself rather than Min + K * W, so rounding
                ' cannot leave the maximum outside the table.
                DT.Rows.Add(I + 1, Math.Round(Min + I * W, 4), Math.Round(IIf(I = K - 1, Max, Min + (I + 1) * W), 4), 0)
            Next
            For Each R As DataRow In DTV.Rows
                X = R(0)
                ' The small allowance keeps a value on a class bound out of the class below it.
                I = IIf(W = 0, 0, Math.Min(K - 1, Math.Floor((X - Min) / W + 0.000000001)))
                ' With Min 2, W 1 and K 8, X = 10 gives Floor(8) = 8, capped to 7 (the last
                ' class). X = 3 gives 1, the second class.
                DT.Rows(I)("Count") += 1
            Next
            For I = 0 To K - 1
                ' Each column stands at its class midpoint, with the count as its height.
                Graph.ChartGroups(0).ChartData(0).PointData.Add(New PointF((DT.Rows(I)("From") + DT.Rows(I)("To")) / 2, DT.Rows(I)("Count")))
            Next
            ' The mean is marked on the X axis with a grid line in the same colour as the MeanV
            ' label.
            With Graph.ChartArea.AxisX.ValueLabels.AddNewLabel()
                .NumericValue = Mean
                .Appearance = ValueLabelAppearanceEnum.BottomPoint
                .GridLine = True
                .Color = MiscColor(11)
            End With
        End If
        Graph.ChartGroups(0).ChartData(0).FillStyle.Color1 = DefaultColor
        Graph.Header.Text = Parameter & " Histogram"

        With Graph.ChartArea
            ' The plot moves down 17 pixels for each extra label row: 57 with neither station nor
            ' stratification, 74 with one, 91 with both.
            .Location = New Point(.Location.X, IIf(cStratification.Checked And HasS, 91, IIf(cStratification.Checked Or HasS, 74, 57)))
            .Size = New Size(Graph.Width - .Location.X + 5, Graph.Height - .Location.Y - 14)
        End With
        With Graph.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("Station").Visible = HasS
            .Item("StationV").Visible = HasS
            .Item("StationV").Text = Station
            ' Every label below the station row moves down 17 pixels when the station is shown.
            .Item("Mean").AttachMethodData.Y = IIf(HasS, 79, 62)
            .Item("MeanV").AttachMethodData.Y = IIf(HasS, 79, 62)
            ' Mean is not reset when N is 0 and would still hold the previous view's value, so "-"
            ' is shown instead.
            .Item("MeanV").Text = IIf(N > 0, Math.Round(Mean, 4) & "", "-")
            .Item("MeanV").Style.ForeColor = MiscColor(11)
            .Item("Stratification").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("Stratification").Visible = cStratification.Checked
            ' This lookup throws unless SelectedIndex is 0 to 3.
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("StratificationV").Visible = cStratification.Checked
            ' Mid drops the first three characters of the selected node's name. The rest is also
            ' written under From and To in Export.
            .Item("X").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        End With
        ' The axis titles centred on the plot, as ViewTime places them.
        Graph.GetImage()
        ' GetImage runs first so that the plot area and label sizes used here are current.
        With Graph.ChartArea.PlotArea
            Graph.ChartLabels("Y").AttachMethodData.Y = .Location.Y + (.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2
            ' For example, plot X 60, plot width 400 and label width 100 give X = 60 + 150 = 210.
            Graph.ChartLabels("X").AttachMethodData.X = .Location.X + (.Size.Width - Graph.ChartLabels("X").Size.Width) / 2
        End With

        ' Export and Save Graph are enabled only once a view has been drawn.
        Graph.Visible = True
        bExport.Enabled = True
        bSaveGraph.Enabled = True
    End Sub

    ''' <summary>
    ''' bExport_Click calls this with False before Export and True after, which locks the filter and
    ''' buttons during the export.
    ''' </summary>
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

    ''' <summary>A Data sheet with the class table and the mean, and a column chart sheet of the counts.</summary>
    Public Sub Export()
        ' Any error shows its text, sets Cancel and jumps to L0, so cleanup runs on every path.
        On Error GoTo L1
        ' The current culture is saved here and restored at L0.
        Dim hd As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim APP As Object = New Microsoft.Office.Interop.Excel.Application, WB, WS, CH As Object, R As Integer = 3

        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        WB = APP.Workbooks.Add
        ' The chart sheet is added before the first worksheet.
        CH = WB.Charts.Add(, WB.Worksheets(1))
        CH.Name = "Graph"
        CH.HasLegend = False
        ' Every sheet but the first is deleted, counting down so that the remaining indices stay
        ' valid.
        For I = WB.Worksheets.Count To 2 Step -1
            WB.Worksheets(I).Delete()
        Next
        WS = WB.Worksheets(1)
        SetWorksheet(WS, "Data")
        WS.Range("A1:C2").Interior.Color = RGB(149, 179, 215)
        WS.Range("D1:D2").Interior.Color = RGB(194, 214, 154)
        WS.Columns("A:D").ColumnWidth = 12
        WS.Cells(1, 1) = "Class"
        WS.Cells(1, 2) = "From"
        WS.Cells(1, 3) = "To"
        ' Row 2 holds the text from the node name under From and To; class rows start at R = 3.
        WS.Cells(2, 2) = Mid(tvP.SelectedNode.Name, 4)
        WS.Cells(2, 3) = Mid(tvP.SelectedNode.Name, 4)
        WS.Cells(1, 4) = "Count"
        For I = 0 To DT.Rows.Count - 1
            WS.Cells(R, 1) = DT.Rows(I)("Class")
            ' Any comma in the number's text becomes a dot.
            WS.Cells(R, 2) = Replace(DT.Rows(I)("From"), ",", ".")
            WS.Cells(R, 3) = Replace(DT.Rows(I)("To"), ",", ".")
            WS.Cells(R, 4) = DT.Rows(I)("Count")
            ' DoEvents lets an Esc keypress set Cancel, and the loop then jumps to cleanup without
            ' saving.
            My.Application.DoEvents()
            If Cancel Then GoTo L0
            ' For example, with 8 classes and Maximum 100, I = 3 gives 4 / 8 * 100 = 50.
            fMain.rProgress.Value = (I + 1) / DT.Rows.Count * fMain.rProgress.Maximum
            R += 1
        Next
        ' The series is added only when there are classes. R is one past the last class row, so 8
        ' classes give R = 11 and the range A3:A10.
        If DT.Rows.Count > 0 Then
            ' The mean goes one blank row below the table.
            WS.Cells(R + 1, 1) = "Mean"
            WS.Cells(R + 1, 2) = Replace(Math.Round(Mean, 4), ",", ".")
            CH.SeriesCollection.NewSeries()
            CH.SeriesCollection(1).Name = "=Data!D1"
            CH.SeriesCollection(1).XValues = "=Data!A3:A" & R - 1
            CH.SeriesCollection(1).Values = "=Data!D3:D" & R - 1
        End If
        CH.SetElement(2)
        CH.ChartTitle.Text = Graph.Header.Text
        CH.SetElement(301)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlCategory).AxisTitle.Text = Graph.ChartLabels("X").Text
        CH.SetElement(309)
        CH.Axes(Microsoft.Office.Interop.Excel.XlAxisType.xlValue).AxisTitle.Text = "Count"
' This point is reached on success, on cancel and after an error.
L0:
        fMain.rProgress.Value = 0
        If WB IsNot Nothing Then
            ' On cancel or error the workbook closes unsaved; otherwise it is saved as FileName.
            If Cancel Then WB.Close(False) Else WB.Close(True, FileName)
        End If
        If APP IsNot Nothing Then APP.Quit()
        Threading.Thread.CurrentThread.CurrentCulture = hd
        ' An error also sets Cancel, so no success message follows the error text.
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
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Graph") Then Exit Sub
        ' Export runs synchronously; only its DoEvents calls keep the window responsive while the
        ' controls are locked.
        Enable(False)
        mProcedure.Enable(False, "Exporting Histogram")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
        ' Unchecking grouping rebuilds the tree but does not redraw.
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
        ' Unchecking here raises cStratification.CheckedChanged, which calls ViewGraph too, so the
        ' graph can be drawn twice.
        If Not cStratification.Enabled Then cStratification.Checked = False
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' One handler serves both check boxes, since either changes the filter.
    ''' </summary>
    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged, cStratification.CheckedChanged
        ViewGraph(False)
    End Sub

    Private Sub lsDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated, lsDate2.Validated
        ' The dates affect the query only when the range is checked.
        If cRangeD.Checked Then ViewGraph(False)
    End Sub

    Private Sub lsStratification_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If cStratification.Checked Then ViewGraph(False)
    End Sub

    Private Sub fStatisticH_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTV.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fStatisticH_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Export reads Cancel after each class row and stops at the next one.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub
#End Region

End Class
