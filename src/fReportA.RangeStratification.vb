' Draws two time-series charts on the report form: a min/max range plot for the selected
' parameter, and a lake stratification depth plot built from station and date filters. Each
' routine runs a grouped query through GetData into the shared DT table, takes the row count in
' RC, and plots points on C1 charts. The x position of every point is the number of days since the
' first returned period, whose granularity the shared IU value selects. Shared time-axis
' formatting is then left to ViewTime or ViewTime2. Option Compare Text makes string comparisons
' such as Q1 <> "" case-insensitive.
Option Compare Text

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

    Public Sub ViewGraphR()
        ' The query returns one row per period defined by DF1/DF2, holding the smallest and
        ' largest value of the parameter expression; the ORDER BY keeps row 0 as the earliest
        ' period, which the x offsets below rely on.
        RC = GetData(DT, QSQL2("SELECT" & DF1 & ", Min(" & ParameterQ & ") AS VMin, Max(" & ParameterQ & ") AS VMax" & FromQ & " GROUP BY" & DF2 & "ORDER BY" & DF2), True)
        With GraphR.ChartGroups(0)
            .ChartData(0).LineStyle.Pattern = IIf(cViewL.Checked = True, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
            .ChartData(0).FitType = lsLine.SelectedIndex
            .ChartData(0).FillStyle.Color1 = MiscColor(0 + 9)
            .ChartData(0).SymbolStyle.Shape = IIf(cViewP.Checked = True, C1.Win.C1Chart.SymbolShapeEnum.Dot, C1.Win.C1Chart.SymbolShapeEnum.None)
            .ChartData(0).SymbolStyle.Color = MiscColor(0 + 9)
            .ChartData(0).PointData.Clear()
            .ChartData(1).LineStyle.Pattern = IIf(cViewL.Checked = True, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
            .ChartData(1).FitType = lsLine.SelectedIndex
            .ChartData(1).FillStyle.Color1 = MiscColor(1 + 9)
            .ChartData(1).SymbolStyle.Shape = IIf(cViewP.Checked = True, C1.Win.C1Chart.SymbolShapeEnum.Dot, C1.Win.C1Chart.SymbolShapeEnum.None)
            .ChartData(1).SymbolStyle.Color = MiscColor(1 + 9)
            .ChartData(1).PointData.Clear()

            ' IU picks how a period is keyed: 0 by full Date, 1 by Year and Month (pinned to day
            ' 1), 2 by Year (pinned to 1 January). For example, with IU = 1 and rows for 2000/1
            ' and 2000/3, the x values are 0 and 60. Rows with a null minimum add to neither
            ' series, so the two series stay paired point for point.
            Select Case IU
                Case 0
                    For I = 0 To RC
                        If IsDBNull(DT.Rows(I).Item("VMin")) = False Then
                            .ChartData(0).PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I).Item("Date")), DT.Rows(I).Item("VMin")))
                            .ChartData(1).PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I).Item("Date")), DT.Rows(I).Item("VMax")))
                        End If
                    Next
                Case 1
                    For I = 0 To RC
                        If IsDBNull(DT.Rows(I).Item("VMin")) = False Then
                            .ChartData(0).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I).Item("Year"), DT.Rows(I).Item("Month"), 1)), DT.Rows(I).Item("VMin")))
                            .ChartData(1).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I).Item("Year"), DT.Rows(I).Item("Month"), 1)), DT.Rows(I).Item("VMax")))
                        End If
                    Next
                Case 2
                    For I = 0 To RC
                        If IsDBNull(DT.Rows(I).Item("VMin")) = False Then
                            .ChartData(0).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I).Item("Year"), 1, 1)), DT.Rows(I).Item("VMin")))
                            .ChartData(1).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I).Item("Year"), 1, 1)), DT.Rows(I).Item("VMax")))
                        End If
                    Next
            End Select
        End With
        With GraphR
            .Header.Text = Parameter & " Range Plot (Minimum / Maximum)"
            With .ChartArea
                ' The plot area moves down to make room for header labels: 74 when both the
                ' station and stratification labels show, 57 when one of them shows, 40 when
                ' neither does. The size on the next line is taken from this new location.
                .Location = New Point(.Location.X, IIf(cStratification.Checked = True And HasS = True, 74, IIf(cStratification.Checked = True Or HasS = True, 57, 40)))
                .Size = New Size(GraphR.Width - .Location.X + 5, GraphR.Height - .Location.Y - 14)
            End With
            With .ChartLabels
                .Item("ProjectV").Text = Project
                .Item("Station").Visible = HasS
                .Item("StationV").Visible = HasS
                .Item("StationV").Text = Station
                ' The stratification label sits lower (79 rather than 62) when the station label
                ' row above it is visible.
                .Item("Stratification").AttachMethodData.Y = IIf(HasS = True, 79, 62)
                .Item("Stratification").Visible = cStratification.Checked
                ' The list index maps directly into this fixed array, so lsStratification must
                ' hold exactly these four entries in this order.
                .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
                .Item("StratificationV").AttachMethodData.Y = IIf(HasS = True, 79, 62)
                .Item("StratificationV").Visible = cStratification.Checked
                .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
            End With
        End With
        ViewTime(GraphR, DT, lsTimeU, lsTimeI, True, 10)
    End Sub

    Public Sub ViewGraphS()
        Dim S As String
        Dim D1, D2, D3 As Single
        Dim Q1 As String

        ' Builds an OR list of filters. With group mode on, the loop adds nothing and S is
        ' replaced below. Otherwise a checked project node adds its whole project, and an
        ' unchecked one contributes only its checked station child nodes; node names carry a
        ' one-character prefix before the ID.
        For I = 0 To TV.Nodes.Count - 1
            If (cGroup.Checked = True Or TV.Nodes(I).Checked = True) Then
                If cGroup.Checked = False Then S = S & " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked = True Then S = S & " OR Metalimnion.StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                Next
            End If
        Next
        ' Mid(S, 5) removes the leading " OR " left by the first term, so " OR Station.ProjectID =
        ' 3" becomes "(Station.ProjectID = 3)". Double quotes in the group name are doubled so the
        ' literal stays closed.
        S = IIf(cGroup.Checked = True, QSQL("Station.[Group] = """ & Replace(lsGroup.Text, """", """""") & """"), "(" & Mid(S, 5) & ")")
        If cRangeD.Checked = True Then
            Q1 = Replace(DateRange(lsDate1.Value, lsDate2.Value), "[Date]", "Metalimnion.[Date]")
            If Q1 <> "" Then S = S & " AND" & Q1
        End If
        ' This query has no Metalimnion table, so the prefix is removed and the StationID and
        ' [Date] filters apply to [Field] instead. Its result, the deepest total depth in the
        ' selection, becomes D3, the common depth scale; it is 0 when no rows match.
        GetData(DT, QSQL2("SELECT Max(DepthT) AS Depth FROM [Field] LEFT JOIN Station ON [Field].StationID = Station.ID WHERE " & Replace(S, "Metalimnion.", "")), True)
        If IsDBNull(DT.Rows(0).Item("Depth")) = True Then D3 = 0 Else D3 = DT.Rows(0).Item("Depth")
        ' Per period, Depth1 is the mean DepthF. Depth2 is 0 when the mean DepthT is 0, and
        ' otherwise at least one unit below Depth1: mean DepthF 5 and mean DepthT 5.4 give 6.
        ' DepthM is the deepest field reading for the period.
        RC = GetData(DT, QSQL2("SELECT " & DateF1(IU, "Metalimnion") & ", Round(Avg(Metalimnion.DepthF), 4) AS Depth1, " & IIfQ("Avg(Metalimnion.DepthT) = 0", 0, IIfQ("Avg(Metalimnion.DepthT) < Avg(Metalimnion.DepthF) + 1", "Round(Avg(Metalimnion.DepthF), 4) + 1", "Round(Avg(Metalimnion.DepthT), 4)", ""), "Depth2") & ", Max([Field].DepthT) AS DepthM FROM (Metalimnion LEFT JOIN [Field] ON Metalimnion.StationID = [Field].StationID AND Metalimnion.[Date] = [Field].[Date]) LEFT JOIN Station ON Metalimnion.StationID = Station.ID WHERE " & S & " GROUP BY" & DateF2(IU, "Metalimnion") & "ORDER BY" & DateF2(IU, "Metalimnion")), True)
        With GraphS.ChartGroups(0)
            ' Indexes 0 to 3 are the GraphS series; only the first three have matching series on
            ' GraphS2.
            For I = 0 To 3
                .ChartData(I).FillStyle.Color1 = MiscColor(I + 1)
                .ChartData(I).PointData.Clear()
                If I < 3 Then
                    With GraphS2.ChartGroups(0).ChartData(I)
                        .LineStyle.Pattern = IIf(cViewL.Checked = True, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
                        .FitType = lsLine.SelectedIndex
                        .FillStyle.Color1 = MiscColor(I + 5)
                        .SymbolStyle.Shape = IIf(cViewP.Checked = True, C1.Win.C1Chart.SymbolShapeEnum.Box, C1.Win.C1Chart.SymbolShapeEnum.None)
                        .SymbolStyle.Color = MiscColor(I + 5)
                        .PointData.Clear()
                    End With
                End If
            Next
            For I = 0 To RC
                If IU = 0 Then
                    I2 = DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I).Item("Date"))
                ElseIf IU = 1 Then
                    I2 = DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I).Item("Year"), DT.Rows(I).Item("Month"), 1))
                Else
                    I2 = DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I).Item("Year"), 1, 1))
                End If
                D1 = DT.Rows(I).Item("Depth1")
                D2 = DT.Rows(I).Item("Depth2")
                ' GraphS receives layer thicknesses that add up to D3. With D1 4, D2 9 and D3 20
                ' the values are 4, 5 and 11. GraphS2 plots positions instead: the midpoint of the
                ' top layer (2), the lower boundary (9), and the maximum depth.
                If D1 > 0 Then
                    .ChartData(0).PointData.Add(New PointF(I2, D1))
                    GraphS2.ChartGroups(0).ChartData(0).PointData.Add(New PointF(I2, D1 / 2))
                End If
                If D1 > 0 And D2 > 0 Then
                    .ChartData(1).PointData.Add(New PointF(I2, D2 - D1))
                    GraphS2.ChartGroups(0).ChartData(1).PointData.Add(New PointF(I2, D2))
                End If
                ' Without both boundaries the remaining depth goes to series 3 instead of 2, so
                ' those periods are drawn apart from layered ones.
                .ChartData(IIf(D1 > 0 And D2 > 0, 2, 3)).PointData.Add(New PointF(I2, D3 - D2))
                GraphS2.ChartGroups(0).ChartData(2).PointData.Add(New PointF(I2, DT.Rows(I).Item("DepthM")))
            Next
        End With
        With GraphS
            With .ChartArea
                .Size = New Size(GraphS.Width - .Location.X + 5, GraphS.Height - .Location.Y - 14)
                .AxisY.Max = D3
            End With
            With GraphS2.ChartArea
                ' GraphS2 is sized from GraphS's plot-area origin, and both y axes end at D3, so
                ' the two charts line up depth for depth.
                .Size = New Size(GraphS2.Width - GraphS.ChartArea.Location.X + 10, GraphS2.Height - GraphS.ChartArea.Location.Y - 14)
                .AxisY.Max = D3
            End With
        End With
        ViewTime2(GraphS, DT, lsTimeU, lsTimeI)
        ViewTime(GraphS2, DT, lsTimeU, lsTimeI, True, 10)
        GraphS.ChartLabels.Item("ProjectV").Text = Project
        GraphS.ChartLabels.Item("StationV").Text = Station
        GraphS2.ChartLabels.Item("ProjectV").Text = Project
        GraphS2.ChartLabels.Item("StationV").Text = Station
    End Sub

End Class
