' Turns the form's selections into SQL fragments, loads the grouped averages, and lays out and
' fills two charts. HasID turns checked parameters and the project/station/date tree into the
' shared fields Parameter, ParameterP, ParameterT, ID, D, Project and Station. ViewGraph needs
' those fields, so it calls HasID first, then queries DT and DTP, builds the series and ends with
' SetGraph2 to position the legends and labels. SetGraph sizes and shows the chart frames and
' buttons from the graph-type choice. Option Compare Text makes the Like tests and text
' comparisons below case-insensitive.
Option Compare Text

Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    Public Function HasID(Optional ByVal Message As Boolean = False) As Boolean
        Dim D1 As Date, D2 As Date
        Dim ProjectL As String, StationL As String, IDDate As String
        ' With nothing checked the function returns its default False and leaves the SQL fields
        ' unchanged.
        If lsParameter.CheckedItems.Count = 0 Then
            If Message Then
                MsgBox("Please select parameter.", MsgBoxStyle.Exclamation)
                lsParameter.Select()
            End If
        Else
            Parameter = ""
            ParameterP = ""
            ParameterT = ""
            ' Each checked column adds a rounded per-period average, a Sum over those averages,
            ' and a term of a row total, with IIfQ building the conditional expressions.
            For I = 0 To lsParameter.CheckedItems.Count - 1
                ID = "[" & lsParameter.CheckedItems(I) & "]"
                Parameter &= ", Round(Avg(" & IIfQ("[" & lsParameter.CheckedItems(I) & "<] <> 0", ID & " / 2", ID, "") & "), 4) AS " & ID
                ParameterP &= ", Sum(" & ID & ") AS" & ID
                ParameterT &= " +" & IIfQ(ID & " IS Null", 0, ID, "")
            Next
            ' Each fragment starts with a separator. Mid is 1-based, so Mid(s, 2) drops the
            ' leading comma and Mid(s, 3) drops the leading " +".
            ParameterP = Mid(ParameterP, 2)
            ParameterT = Mid(ParameterT, 3) + " AS [~Total_] "

            ID = ""
            D = ""
            ' Top-level nodes are projects, their children are stations and grandchildren are
            ' dates. Node names carry one leading character before the numeric ID, which Mid(Name,
            ' 2) strips.
            For I = 0 To TV.Nodes.Count - 1
                If cGroup.Checked Or TV.Nodes(I).Checked Then
                    ProjectL += ", " + TV.Nodes(I).Text
                    For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                        StationL += ", " + TV.Nodes(I).Nodes(I2).Text
                    Next
                    ID &= " OR Station.ProjectID = " + Mid(TV.Nodes(I).Name, 2)
                Else
                    For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                        If TV.Nodes(I).Nodes(I2).Checked Then
                            ' Projects are deduplicated by searching the comma-wrapped list for ",
                            ' name, ", so a name does not match inside a longer name.
                            If InStr(ProjectL & ", ", ", " & TV.Nodes(I).Text & ", ", CompareMethod.Text) = 0 Then ProjectL += ", " + TV.Nodes(I).Text
                            StationL += ", " + TV.Nodes(I).Nodes(I2).Text
                            ID &= " OR StationID = " + Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                        ElseIf Not cRangeD.Checked Then
                            Dim Temp1 As String = " OR StationID = " + Mid(TV.Nodes(I).Nodes(I2).Name, 2) + " AND ("
                            Dim Temp2 As String = ""
                            For I3 = 0 To TV.Nodes(I).Nodes(I2).Nodes.Count - 1
                                If TV.Nodes(I).Nodes(I2).Nodes(I3).Checked Then
                                    If InStr(ProjectL & ", ", ", " & TV.Nodes(I).Text & ", ", CompareMethod.Text) = 0 Then ProjectL += ", " + TV.Nodes(I).Text
                                    If InStr(StationL, TV.Nodes(I).Nodes(I2).Text, CompareMethod.Text) = 0 Then StationL += ", " + TV.Nodes(I).Nodes(I2).Text
                                    ' D holds the single chosen date's text, or "-" once a second
                                    ' date is checked.
                                    D = IIf(D = "", TV.Nodes(I).Nodes(I2).Nodes(I3).Text, "-")
                                    ' Each term reads like "StationID = 7 AND ([Date] = d1 OR
                                    ' [Date] = d2)", joined to other terms by OR. AND binds
                                    ' tighter than OR, so each date list stays tied to its
                                    ' station.
                                    Temp2 += " OR [Date] =" + DateToS(TV.Nodes(I).Nodes(I2).Nodes(I3).Text)
                                End If
                            Next
                            If Temp2 <> "" Then IDDate &= Temp1 & Mid(Temp2, 5) & ")"
                        End If
                    Next
                End If
            Next
            ' Group mode replaces the tree filter with a filter on the group name, with quotes
            ' doubled. Otherwise Mid(ID, 5) drops the leading " OR ".
            ID = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & Replace(lsGroup.Text, """", """""") & """"), Mid(ID, 5))
            If cRangeD.Checked Then
                Dim DR As String = DateRange(lsDate1.Value, lsDate2.Value)
                If DR <> "" Then ID = "(" + ID + ") AND" + DR
                ' An empty bound is filled from the smallest or largest date found under the
                ' current filter, so D can show the actual span.
                If IsDBNull(lsDate1.Value) Or IsDBNull(lsDate2.Value) Then
                    GetData(DT, "SELECT Min(Date) AS DateMin, Max(Date) AS DateMax FROM" & Table & " LEFT JOIN Station ON" & Table & ".StationID = Station.ID" & IIf(ID = "", "", " WHERE " + ID), True)
                    D1 = CDate(DT.Rows(0).Item("DateMin"))
                    D2 = CDate(DT.Rows(0).Item("DateMax"))
                End If
                D1 = IIf(IsDBNull(lsDate1.Value), D1, lsDate1.Value)
                D2 = IIf(IsDBNull(lsDate2.Value), D2, lsDate2.Value)
                D = D1 & IIf(D1 = D2, "", "  to  " & D2)
            Else
                ' Without a range, the station-and-date terms are OR-ed onto the filter. If
                ' nothing else was selected, their leading " OR " is dropped instead.
                ID &= IIf(ID = "", Mid(IDDate, 5), IDDate)
            End If
            Project = Mid(ProjectL, 3)
            Station = Mid(StationL, 3)

            ' The result is True only when some filter text was produced.
            HasID = (ID <> "")
            If Not HasID And Message Then
                MsgBox("Please select project or station.", MsgBoxStyle.Exclamation)
                TV.Select()
            End If
        End If
    End Function
    Public Sub SetGraph()
        With sGraph
            ' A graph type containing " & " shows both charts side by side, each taking half the
            ' width left after margins. For example, a form 1000 wide with Left 10 gives (1000 -
            ' 10 - 28) / 2 = 481.
            .Width = IIf(lsGraph.Text Like "* & *", (Me.Width - .Left - 28) / 2, Me.Width - .Left - 15)
            ' The first chart is hidden only for exactly "Percentage". The second chart is shown
            ' for any type that contains "Percentage".
            .Visible = lsGraph.Text <> "Percentage"
            Graph.Width = .Width + 1
            ' A chart is shown only when its frame is visible and the last query returned rows.
            Graph.Visible = .Visible And DT.Rows.Count > 0
            bExport.Visible = .Visible
            bSaveGraph.Visible = .Visible
        End With

        With sGraph2
            .Width = sGraph.Width
            ' With two charts the second is right-aligned against the form edge; otherwise it
            ' takes the first chart's position.
            .Left = IIf(lsGraph.Text Like "* & *", Me.Width - .Width - 15, sGraph.Left)
            .Visible = lsGraph.Text Like "*Percentage*"
            Graph2.Width = .Width + 1
            Graph2.Left = .Left
            Graph2.Visible = .Visible And DT.Rows.Count > 0
            bExport2.Left = .Left
            bExport2.Visible = .Visible
            bSaveGraph2.Left = .Left + 106
            bSaveGraph2.Visible = .Visible
            ' The Close button follows the right edge of the second frame even when that frame is
            ' hidden.
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With
    End Sub
    Public Sub SetGraph2()
        Dim L As Point, S As Size
        With Graph.Legend
            ' A size of -1 lets the legend size itself. GetImage renders the chart so the computed
            ' legend size and location can be read back and copied to Graph2, keeping both legends
            ' the same.
            .Size = New Size(-1, -1)
            .Location = New Point(Graph.Width - .Size.Width - 20, .Location.Y)
            Graph.GetImage()
            L = .Location
            S = .Size
        End With
        Graph2.Legend.Size = S
        Graph2.Legend.Location = L

        ' The plot area is narrowed by the legend width plus a margin. Both charts are then
        ' rendered again so their plot areas are recalculated before labels are centred on them.
        Graph.ChartArea.Size = New Size(Graph.Width - S.Width - 27, Graph.Height - Graph.ChartArea.Location.Y - 14)
        Graph2.ChartArea.Size = Graph.ChartArea.Size
        Graph.GetImage()
        Graph2.GetImage()

        With Graph.ChartLabels
            ' The Y label is centred by comparing its width with the plot height. The X label is
            ' centred by comparing its width with the plot width.
            .Item("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = Graph.ChartArea.PlotArea.Location.X + (Graph.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
            .Item("Legend").AttachMethodData.X = L.X + 5
            .Item("Legend").AttachMethodData.Y = L.Y - 12
            .Item("LegendS").AttachMethodData.X = L.X - 5
            .Item("LegendS").AttachMethodData.Y = L.Y + S.Height / 2 - 10
            ' LegendS frames the legend: it is 10 wider and 32 taller than the legend and starts 5
            ' to its left.
            .Item("LegendS").Size = New Size(S.Width + 10, S.Height + 32)
        End With

        With Graph2.ChartLabels
            .Item("Y").AttachMethodData.Y = Graph2.ChartArea.PlotArea.Location.Y + (Graph2.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = Graph2.ChartArea.PlotArea.Location.X + (Graph2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
            .Item("Legend").AttachMethodData.X = L.X + 5
            .Item("Legend").AttachMethodData.Y = L.Y - 12
            .Item("LegendS").AttachMethodData.X = L.X - 5
            .Item("LegendS").AttachMethodData.Y = L.Y + S.Height / 2 - 10
            .Item("LegendS").Size = Graph.ChartLabels.Item("LegendS").Size
        End With
    End Sub
    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        If Not HasID(Message) Then Exit Sub

        Dim DTC As New DataTable
        Dim P As String, I4 As Integer = -1

        ' LoadingGraph stays True while the series and labels are rebuilt.
        LoadingGraph = True
        ' RC is used below as the last row index of DT. When DBType is 1, TOP 100 PERCENT is added
        ' so the inner query may carry ORDER BY inside a derived table. The outer query adds the
        ' [~Total_] column.
        RC = GetData(DT, QSQL2("SELECT Q.*," + ParameterT + "FROM (SELECT" & IIf(DBType = 1, " TOP 100 PERCENT", "") & DateF1(IU, "") & Parameter & " FROM" & Table & " LEFT JOIN Station ON" & Table & ".StationID = Station.ID WHERE " & ID & " GROUP BY" & DateF2(IU, "") & "ORDER BY" & DateF2(IU, "") & QAS & "Q"), True)

        ' Without a GROUP BY in the outer query, DTP gets one row holding, for each parameter, the
        ' sum of its per-period averages.
        GetData(DTP, QSQL2("SELECT" & ParameterP & " FROM (SELECT" & DateF1(IU, "") & Parameter & " FROM" & Table & " LEFT JOIN Station ON" & Table & ".StationID = Station.ID WHERE " & ID & " GROUP BY" & DateF2(IU, "") & QAS & "Q"), True)
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        Graph2.ChartGroups(0).ChartData.SeriesList.Clear()

        ' I4 counts only checked items, so it matches the index of the series just added. The
        ' series Tag and C(I) keep the item's position in the full list.
        For I = 0 To lsParameter.Items.Count - 1
            If lsParameter.GetItemChecked(I) Then
                P = lsParameter.Items(I)
                I4 += 1
                GetData(DTC, "SELECT Color FROM CategoryD WHERE CategoryID = " + CStr(CategoryID) + QSQL(" AND Name = """ & Replace(P, """", """""") & """"), True)
                ' A stored category colour replaces C(I); otherwise the colour already in C(I) is
                ' kept.
                If DTC.Rows.Count > 0 AndAlso Not IsDBNull(DTC.Rows(0).Item("Color")) Then C(I) = Color.FromArgb(DTC.Rows(0).Item("Color"))

                Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                Graph2.ChartGroups(0).ChartData.SeriesList.AddNewSeries()

                With Graph.ChartGroups(0).ChartData(I4)
                    .Tag = I
                    .Label = P 'Parameter
                    .FillStyle.Color1 = C(I)
                    ' The fit type is taken directly from the selected list index.
                    .FitType = lsLine.SelectedIndex
                    ' X values are days from the first row's period. Daily data uses the Date
                    ' column, monthly uses the first day of each month, and yearly uses 1 January.
                    ' For example, January to March of a non-leap year gives 59. Null values are
                    ' skipped, but row 0 still sets the origin.
                    Select Case IU
                        Case 0
                            For I2 = 0 To RC
                                If Not IsDBNull(DT.Rows(I2).Item(P)) Then _
                                .PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")), CSng(DT.Rows(I2).Item(P))))
                            Next
                        Case 1
                            For I2 = 0 To RC
                                If Not IsDBNull(DT.Rows(I2).Item(P)) Then _
                                .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1)), CSng(DT.Rows(I2).Item(P))))
                            Next
                        Case 2
                            For I2 = 0 To RC
                                If Not IsDBNull(DT.Rows(I2).Item(P)) Then _
                                .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I2).Item("Year"), 1, 1)), CSng(DT.Rows(I2).Item(P))))
                            Next
                    End Select
                    ' A single period gets a second point at x = 1 with the same value, so the
                    ' series has two points.
                    If RC = 0 AndAlso Not IsDBNull(DT.Rows(0).Item(P)) Then _
                    .PointData.Add(New PointF(1, CSng(DT.Rows(0).Item(P))))
                End With

                ' Graph2's series get only tag, label, colour and fit settings here; no points are
                ' added to them in this method.
                With Graph2.ChartGroups(0).ChartData(I4)
                    .Tag = I
                    .Label = P
                    .FillStyle.Color1 = C(I)
                    .FitType = lsLine.SelectedIndex
                End With
            End If
        Next
        With Graph.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            ' Label texts are set before SetGraph2 so the centring uses their final sizes.
            .Item("X").Text = "Time Unit (" & lsTimeU.Text & ")"
        End With

        With Graph2.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
        End With

        ViewGraphP()
        ViewTime()
        ViewRange(Graph, cRangeV, tValue1, tValue2)
        ViewTime()
        ' Layout comes last, after the data, ranges and label texts are in place.
        SetGraph2()
        Graph.Visible = sGraph.Visible
        Graph2.Visible = sGraph2.Visible

        bExport.Enabled = True
        bSaveGraph.Enabled = True
        bSaveColor.Enabled = True
        bExport2.Enabled = True
        bSaveGraph2.Enabled = True
        LoadingGraph = False
    End Sub

End Class
