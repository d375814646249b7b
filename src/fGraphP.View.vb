Partial Public Class fGraphP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the selected tree node's text parses as a date and the first
    ''' parameter list has an item past index 0 selected. It then copies the three list texts into P
    ''' for ViewGraph. Otherwise it returns False, and with Message set it says what is missing and
    ''' focuses that control.
    ''' </summary>
    Function HasID(Optional ByVal Message As Boolean = False) As Boolean
        If IsNothing(TV.SelectedNode) OrElse Not IsDate(TV.SelectedNode.Text) Then
            If Message = True Then
                MsgBox("Please select project, station and date.", MsgBoxStyle.Exclamation)
                TV.Select()
            End If
        ElseIf lsParameter.SelectedIndex < 1 Then
            If Message = True Then
                MsgBox("Please select parameter.", MsgBoxStyle.Exclamation)
                lsParameter.Select()
            End If
        Else
            ' P(1) and P(2) are copied even when their lists are at index 0; ViewGraph checks
            ' HasP2 and HasP3 before using them.
            P(0) = lsParameter.Text
            P(1) = lsParameter2.Text
            P(2) = lsParameter3.Text
            Return True
        End If
    End Function
    ''' <summary>
    ''' Builds a depth profile from the first parameter's field rows, overlays up to two more
    ''' parameters rescaled onto the first one's X axis, then places the legend, labels and
    ''' stratification depths. With Message False, a missing selection exits silently.
    ''' </summary>
    Sub ViewGraph(Optional ByVal Message As Boolean = False)
        If Not HasID(Message) Then Return

        Dim DT As New DataTable
        ' LoadingGraph stays True for the whole rebuild and is cleared only just before
        ' ViewStratification is called.
        LoadingGraph = True
        TN = TV.SelectedNode
        HasP2 = lsParameter2.SelectedIndex > 0
        HasP3 = lsParameter3.SelectedIndex > 0
        ' IP is the slot of the third parameter in both the series list and C. It is 2 when a
        ' second parameter is shown and 1 otherwise, so series indexes stay contiguous.
        IP = IIf(HasP2, 2, 1)
        'Color 1
        GetData(DT, QSQL("SELECT Color FROM CategoryD WHERE CategoryID = 1 AND Name = """ & P(0) & """"), True)
        ' Rows(0) needs the CategoryD query to return a row; a null Color keeps the existing C(0).
        If Not IsDBNull(DT.Rows(0)!Color) Then C(0) = Color.FromArgb(DT.Rows(0)!Color)

        'Series 1
        RC = GetData(Me.DT, QSQL2("SELECT (DepthF + DepthT) / 2 AS Depth" & Parameter & " FROM [Field] WHERE StationID = " & Mid(TN.Parent.Name, 2) & " AND [Date] =") & DateToS(CDate(TN.Text)) & "GROUP BY (DepthF + DepthT) / 2 ORDER BY (DepthF + DepthT) / 2", False)

        ' Series 0 always holds the first parameter, plotted with its value on X and its depth on
        ' Y.
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
        With Graph.ChartGroups(0).ChartData.SeriesList(0)
            .Label = P(0)
            .LineStyle.Thickness = 2
            .FillStyle.Color1 = C(0)
            .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
            .SymbolStyle.Color = C(0)
        End With
        'Series 2
        If HasP2 Then
            'color
            GetData(DT, QSQL("SELECT Color FROM CategoryD WHERE CategoryID = 1 AND Name = """ & P(1) & """"), False)
            If Not IsDBNull(DT.Rows(0)!Color) Then C(1) = Color.FromArgb(DT.Rows(0)!Color)
            'Series
            Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            With Graph.ChartGroups(0).ChartData.SeriesList(1)
                .Label = P(1)
                .LineStyle.Thickness = 2
                .FillStyle.Color1 = C(1)
                .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
                .SymbolStyle.Color = C(1)
            End With
            'point of P2
            With Graph2.ChartGroups(0).ChartData(0)
                ' The second parameter's values go on Graph2 at Y = 0 so that Graph2's X axis
                ' scales to their range.
                .PointData.Clear()
                For I = 0 To RC
                    If Not IsDBNull(Me.DT.Rows(I)(P(1))) Then .PointData.Add(New PointF(Me.DT.Rows(I)(P(1)), 0))
                Next
            End With
            'check resize
            Graph2.GetImage()
            'View
            XMin(1) = Graph2.ChartArea.AxisX.Min
            ' X(1) holds the span of the second parameter's range, not its maximum. With an auto
            ' range of 5 to 25, XMin(1) is 5 and X(1) is 20.
            X(1) = Graph2.ChartArea.AxisX.Max - XMin(1)
            ' A typed lower bound replaces XMin(1). The span runs from that bound to the typed
            ' upper bound, or to the auto maximum when there is none.
            If cRangeV2.Checked Then
                If Not IsDBNull(tValue21.Value) Then XMin(1) = tValue21.Value
                If Not IsDBNull(tValue22.Value) Then
                    X(1) = tValue22.Value - XMin(1)
                Else
                    X(1) = Graph2.ChartArea.AxisX.Max - XMin(1)
                End If
            End If
        End If
        'Series 3
        If HasP3 Then
            'Color
            GetData(DT, QSQL("SELECT Color FROM CategoryD WHERE CategoryID = " & Val(lsParameter3.Columns(1).Text) & " AND Name = """ & P(2) & """"), False)
            ' The third parameter's colour goes into C(IP) to match its series index. Its category
            ' comes from column 1 of lsParameter3 rather than the fixed 1 used for the first two
            ' parameters.
            If Not IsDBNull(DT.Rows(0)!Color) Then C(Me.IP) = Color.FromArgb(DT.Rows(0)!Color)
            'Point
            GetData(DT2, QSQL2("SELECT (DepthF + DepthT) / 2 AS Depth, Round(Avg(" & _
                           IIfQ("[" & P(2) & "<] <> 0", "[" & P(2) & "] / 2", "[" & P(2) & "]", "") & "), 4) AS [" & P(2) & "] FROM [" & lsParameter3.Columns(2).Text & "] WHERE StationID = " & Mid(TN.Parent.Name, 2) & " AND [Date] =" & DateToS(CDate(TN.Text)) & "GROUP BY (DepthF + DepthT) / 2 ORDER BY (DepthF + DepthT) / 2"), True)
            'Series
            Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            With Graph.ChartGroups(0).ChartData.SeriesList(Me.IP)
                .Label = P(2)
                .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dot
                .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Dot
                .SymbolStyle.OutlineColor = ForeColor
                .SymbolStyle.Color = C(Me.IP)
            End With
            'point of P3
            With Graph3.ChartGroups(0).ChartData.SeriesList(0)
                ' DT2 comes from the table named in column 2 of lsParameter3, averaged per
                ' mid-depth and rounded to 4 places.
                .PointData.Clear()
                For I = 0 To DT2.Rows.Count - 1
                    If Not IsDBNull(DT2.Rows(I)(P(2))) Then .PointData.Add(New PointF(DT2.Rows(I)(P(2)), 0))
                Next
            End With
            'check resize
            Graph3.GetImage()
            'View
            XMin(2) = Graph3.ChartArea.AxisX.Min
            ' Same range logic as for the second parameter, using tValue31 and tValue32.
            X(2) = Graph3.ChartArea.AxisX.Max - XMin(2)
            If cRangeV3.Checked Then
                If Not IsDBNull(tValue31.Value) Then XMin(2) = tValue31.Value
                If Not IsDBNull(tValue32.Value) Then
                    X(2) = tValue32.Value - XMin(2)
                Else
                    X(2) = Graph3.ChartArea.AxisX.Max - XMin(2)
                End If
            End If
        End If
        'Series 1 point
        With Graph.ChartGroups(0).ChartData
            ' Depth is the midpoint of DepthF and DepthT, so each point is (value, mid-depth).
            ' Rows with a null value are skipped.
            For I = 0 To Me.DT.Rows.Count - 1
                If Not IsDBNull(Me.DT.Rows(I)(P(0))) Then .SeriesList(0).PointData.Add(New PointF(Me.DT.Rows(I)(P(0)), Me.DT.Rows(I)("Depth")))
            Next
        End With
        'set Xmin, Xmax
        Graph.GetImage()
        ' The auto range read here becomes XMin(0) and X(0), the default main range.
        With Graph.ChartArea.AxisX
            .AutoMax = True
            .AutoMin = True
            XMin(0) = .Min
            X(0) = .Max - .Min

            ' Auto minimum is kept only if no checked range box holds a lower bound. If only the
            ' second or third range sets one, the main axis is fixed at its auto minimum instead.
            .AutoMin = (cRangeV.Checked = False Or IsDBNull(tValue1.Value)) And (cRangeV2.Checked = False Or IsDBNull(tValue21.Value)) And (cRangeV3.Checked = False Or IsDBNull(tValue31.Value))
            If Not .AutoMin Then
                If cRangeV.Checked = True AndAlso Not IsDBNull(tValue1.Value) Then
                    .Min = tValue1.Value
                Else
                    .Min = XMin(0)
                End If
            End If
            ' The maximum follows the same rule and falls back to the auto maximum XMin(0) + X(0).
            .AutoMax = (cRangeV.Checked = False Or IsDBNull(tValue2.Value)) And (cRangeV2.Checked = False Or IsDBNull(tValue22.Value)) And (cRangeV3.Checked = False Or IsDBNull(tValue32.Value))
            If Not .AutoMax Then
                If cRangeV.Checked = True AndAlso Not IsDBNull(tValue2.Value) Then
                    .Max = tValue2.Value
                Else
                    .Max = XMin(0) + X(0)
                End If
            End If
            ' The final axis range is read back because series 2 and 3 are drawn in its
            ' coordinates.
            XMin(0) = .Min
            X(0) = .Max - .Min
        End With
        Graph.GetImage()
        'other series point
        With Graph.ChartGroups(0).ChartData
            If HasP2 Then
                For I = 0 To Me.DT.Rows.Count - 1
                    ' Each second-parameter value is mapped linearly from its own range onto the
                    ' main X range. With XMin(1) = 10, X(1) = 20, XMin(0) = 0 and X(0) = 100, a
                    ' value of 15 lands at (15 - 10) * 100 / 20 + 0 = 25.
                    If Not IsDBNull(Me.DT.Rows(I)(P(1))) Then .SeriesList(1).PointData.Add(New PointF(((Me.DT.Rows(I)(P(1)) - XMin(1)) * X(0) / X(1)) + XMin(0), Me.DT.Rows(I)("Depth")))
                Next
            End If
            If HasP3 Then
                For I = 0 To DT2.Rows.Count - 1
                    ' Third-parameter values are mapped the same way from XMin(2) and X(2), using
                    ' depths from DT2.
                    If Not IsDBNull(DT2.Rows(I)(P(2))) Then .SeriesList(Me.IP).PointData.Add(New PointF(((DT2.Rows(I)(P(2)) - XMin(2)) * X(0) / X(2)) + XMin(0), DT2.Rows(I)("Depth")))
                Next
            End If
        End With
        'View Legend
        With Graph.Legend
            .Visible = HasP2 Or HasP3
            If .Visible = True Then
                ' The legend is pinned 20 px inside the chart's right edge. GetImage then lays it
                ' out so its final Location and Size can be kept in LL and LS.
                .Size = New Size(-1, -1)
                .Location = New Point(Graph.Width - .Size.Width - 20, .Location.Y)
                Graph.GetImage()

                LL = .Location : LS = .Size
            End If
        End With
        'Context
        With Graph.ChartLabels
            ' ProjectV shows the node's grandparent, its parent and the node itself, separated by
            ' commas.
            .Item("ProjectV").Text = TN.Parent.Parent.Text & ", " & TN.Parent.Text & ", " & TN.Text
            .Item("X").Text = P(0) & " (" & Unit(lsParameter.SelectedIndex) & ")"
            .Item("X2").Visible = HasP2
            .Item("X2L").Visible = HasP2
            .Item("X20").Visible = HasP2
            .Item("X21").Visible = HasP2
            .Item("X22").Visible = HasP2
            .Item("X23").Visible = HasP2
            .Item("X24").Visible = HasP2
            .Item("X3").Visible = HasP3
            .Item("X3L").Visible = HasP3
            .Item("X30").Visible = HasP3
            .Item("X31").Visible = HasP3
            .Item("X32").Visible = HasP3
            .Item("X33").Visible = HasP3
            .Item("X34").Visible = HasP3
            .Item("Legend").Visible = HasP2 Or HasP3
            .Item("LegendS").Visible = HasP2 Or HasP3
            If HasP2 Or HasP3 Then
                ' The Legend label sits 12 px above the legend. LegendS frames it, starting 10 px
                ' to its left and made 15 px wider and 32 px taller.
                .Item("Legend").AttachMethodData.X = LL.X
                .Item("Legend").AttachMethodData.Y = LL.Y - 12
                .Item("LegendS").AttachMethodData.X = LL.X - 10
                .Item("LegendS").AttachMethodData.Y = LL.Y + LS.Height / 2 - 10
                .Item("LegendS").Size = New Size(LS.Width + 15, LS.Height + 32)
            End If
            If HasP2 Then .Item("X2").Text = P(1) & " (" & Unit(lsParameter2.SelectedIndex) & ")"
            If HasP3 Then .Item("X3").Text = P(2) & " (" & lsParameter3.Columns(4).Text & ")"
        End With
        'stratification
        GetData(DTM, "SELECT DepthF, DepthT FROM Metalimnion WHERE StationID = " & Mid(TN.Parent.Name, 2) & QSQL2(" AND [Date] =") & DateToS(CDate(TN.Text)), False)
        ' Both depths fall back to 0 when the Metalimnion query returns no row or a null value.
        tDepth1.Value = 0 : tDepth2.Value = 0
        If DTM.Rows.Count > 0 Then
            If Not IsDBNull(DTM.Rows(0)!DepthF) Then tDepth1.Value = DTM.Rows(0)!DepthF
            If Not IsDBNull(DTM.Rows(0)!DepthT) Then tDepth2.Value = DTM.Rows(0)!DepthT
        End If
        LoadingGraph = False
        ViewStratification()
        ' Only the local colour table is disposed; Me.DT keeps the field rows.
        DT.Dispose()
        Graph.Visible = True
        bExport.Enabled = True
        bSaveGraph.Enabled = True
        bChangeColor.Enabled = True
        bSaveColor.Enabled = True
        bSaveStratification.Enabled = True
    End Sub

End Class
