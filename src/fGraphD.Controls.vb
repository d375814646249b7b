' Builds the series and station markers of a chart form and wires its controls to redraw it.
' AddSeries appends a styled series to the first chart group of Graph. It keeps a parallel colour
' array C indexed by the shared Series field, which the mouse handlers also overwrite with the
' legend entry under the cursor. CheckStation records each distinct station once and adds an
' X-axis gridline for it to both Graph and Graph2. Most change handlers call ViewGraph(False) or
' ViewRange, some only while a matching checkbox is on. Enable switches the filter and button
' controls on or off together.
Option Compare Text

Partial Public Class fGraphD
    Inherits System.Windows.Forms.Form

    Public Sub AddSeries(ByVal Label As String)
        Dim S As C1.Win.C1Chart.ChartDataSeries

        'series
        Series = Series + 1
        ' ReDim Preserve keeps the colours already stored; the new slot starts empty, so the line
        ' below fills it with the chart's default colour.
        If Series > UBound(C) Then ReDim Preserve C(Series)
        Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
        ' The series is read back at index Series, which relies on the counter staying in step
        ' with the list; for example, with Series going from 1 to 2, this reads the third series
        ' just added.
        S = Graph.ChartGroups(0).ChartData.SeriesList(Series)

        'color
        If C(Series).IsEmpty Then C(Series) = S.FillStyle.Color1
        S.LineStyle.Thickness = 2
        ' The list index is cast straight to FitTypeEnum, so lsLine's item order must match the
        ' enum; lsLine_Change applies the same mapping.
        S.FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
        S.FillStyle.Color1 = C(Series)

        'symbol
        S.SymbolStyle.Shape = CType(IIf(cViewP.Checked, C1.Win.C1Chart.SymbolShapeEnum.Box, C1.Win.C1Chart.SymbolShapeEnum.None), C1.Win.C1Chart.SymbolShapeEnum)
        S.SymbolStyle.Color = C(Series)
        S.Label = Label
        S = Nothing
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Public Sub CheckStation(ByVal Name As String, ByVal L As Single)
        Dim LL As C1.Win.C1Chart.ValueLabel

        ' If no name matches, I2 ends one past the last index, which becomes the new slot; with
        ' UBound 3 it ends at 4.
        For I2 = 0 To UBound(StationN)
            ' Option Compare Text makes this match case-insensitive, so names differing only in
            ' case count as one station.
            If StationN(I2) = Name Then Exit Sub
        Next

        'add station
        ReDim Preserve StationN(I2), StationL(I2)
        StationN(I2) = Name
        StationL(I2) = L
        LL = Graph.ChartArea.AxisX.ValueLabels.AddNewLabel
        LL.NumericValue = L
        LL.Appearance = C1.Win.C1Chart.ValueLabelAppearanceEnum.BottomPoint
        LL.GridLine = True
        LL.Color = MiscColor(8)

        ' The same label goes on Graph2 so station gridlines line up on both charts.
        LL = Graph2.ChartArea.AxisX.ValueLabels.AddNewLabel
        LL.NumericValue = L
        LL.Appearance = C1.Win.C1Chart.ValueLabelAppearanceEnum.BottomPoint
        LL.GridLine = True
        LL.Color = MiscColor(8)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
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
        bExport2.Enabled = Flag
        bSaveGraph2.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Private Sub Graph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Graph.Click
        Graph.ChartLabels("Tooltip").Visible = False
        If Series < 0 Then Exit Sub
        ' Series holds the legend entry last found by Graph_MouseMove, so a click recolours the
        ' series under the pointer.
        ChangeColor(Graph, C(Series), Series)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Graph.MouseMove
        Dim Lb As C1.Win.C1Chart.Label

        Lb = Graph.ChartLabels("Tooltip")
        Lb.Visible = False

        ' The index of the legend entry under the cursor is written into the shared Series field,
        ' or -1 when there is none.
        Graph.Legend.SeriesFromCoord(e.X, e.Y, 1, Series)
        If Series = -1 Then Exit Sub

        ' The tooltip sits 20 pixels in from the chart's right edge and 27 pixels below the top of
        ' the hovered legend entry.
        Lb.AttachMethodData.X = Graph.Width - Lb.Size.Width - 20
        Lb.AttachMethodData.Y = Graph.Legend.RectFromSeries(0, Series).Y + 27
        Lb.Visible = True
        Lb = Nothing
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub Graph2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Graph2.MouseMove
        ' Moving over Graph2 hides Graph's tooltip so it does not linger.
        Graph.ChartLabels("Tooltip").Visible = False
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated
        ' Date edits redraw only while the date range filter is on.
        If cRangeD.Checked Then ViewGraph(False)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then ViewGraph(False)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsGraph_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGraph.Change
        SetGraph()
        ' SetGraph2 runs only when at least one of the charts is shown.
        If Graph.Visible = True Or Graph2.Visible = True Then SetGraph2()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked = False Then Exit Sub
        ' The tree is rebuilt before the redraw so ViewGraph reads the new grouping.
        ViewTree(TV, cGroup, lsGroup)
        ViewGraph(False)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsLine_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsLine.Change
        For I = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ' The new fit type goes to every series on Graph but only to the first series on
            ' Graph2.
            Graph.ChartGroups(0).ChartData(I).FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
        Next
        Graph2.ChartGroups(0).ChartData(0).FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsStratification_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If cStratification.Checked = True Then ViewGraph(False)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub lsTimeU_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        ' IU is set before the redraw so ViewGraph uses the new time unit.
        IU = lsTimeU.SelectedIndex
        ViewGraph(False)
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub tValue1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress
        ' Enter (character 13) forces validation, which can raise ValueChanged and so ViewRange.
        If e.KeyChar = ChrW(13) Then tValue1.ValidateText()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub tValue1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tValue1.ValueChanged
        If cRangeV.Checked Then ViewRange()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub tValue2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue2.KeyPress
        If e.KeyChar = ChrW(13) Then tValue2.ValidateText()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub tValue2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tValue2.ValueChanged
        If cRangeV.Checked Then ViewRange()
    End Sub
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ' Every selection in tvP redraws the graph.
        ViewGraph(False)
    End Sub

End Class
