Option Compare Text
Imports C1.Win.C1Chart
Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws two charts for one plankton table: GraphPZ plots each category's average per period,
    ''' and GraphPZ2 plots each category as a percentage of that period's total. Both charts are
    ''' saved as JPG files, and ViewReport loads them by the same names.
    ''' </summary>
    Sub ViewGraphPZ(ByVal Table As String)
        Dim SQL, Column, ColumnN, Unit, RangeD As String, Title As Object
        ' Builds the station filter in the same way as ViewGraphS. A checked project filters by
        ' project and skips its stations. Stations count only under unchecked projects. In group
        ' mode nothing is collected here.
        For I = 0 To TV.Nodes.Count - 1
            If cGroup.Checked Or TV.Nodes(I).Checked Then
                If cGroup.Checked = False Then SQL &= " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then SQL &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                Next
            End If
        Next
        ' Mid drops the leading " OR ".
        SQL = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & lsGroup.Text & """"), "(" & Mid(SQL, 5) & ")")
        If cRangeD.Checked Then
            RangeD = DateRange(lsDate1.Value, lsDate2.Value)
            If RangeD <> "" Then SQL &= " AND" & RangeD
        End If
        Dim Table2 As New DataTable
        ' A Category row named exactly Table must exist, because Rows(0) is read with no check.
        GetData(Table2, QSQL("SELECT * FROM Category WHERE Name = """ & Table & """"), True)
        I = Table2.Rows(0).Item("ID")
        GraphPZ.ChartGroups(0).ChartData.SeriesList.Clear()
        GraphPZ2.ChartGroups(0).ChartData.SeriesList.Clear()
        RC = GetData(Table2, QSQL2("SELECT CategoryD.Name, Color," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & "FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = " & I & " AND CategoryD.Name <> 'Total' ORDER BY [Column]"), True)
        If RC >= 0 Then ReDim CPZ(RC)
        For I = 0 To RC
            RangeD = "[" & Table2.Rows(I).Item("Name") & "]"
            ' RangeD is reused here to hold the bracketed column name. When the companion column
            ' with a trailing "<" is nonzero, the value is halved before it is averaged.
            Column &= ", Round(Avg(" & IIfQ("[" & Table2.Rows(I).Item("Name") & "<] <> 0", RangeD & " / 2", RangeD, "") & "), 4) AS" & RangeD
            ' Adds this column to the per-period total, with nulls counted as 0.
            ColumnN &= " +" & IIfQ(RangeD & " IS Null", 0, RangeD, "")
            ' The Y label takes its unit from the first row whose unit is not empty. Because of
            ' Option Compare Text, the Like test ignores case.
            If Unit = "" And Table2.Rows(I).Item("Unit") & "" <> "" Then
                Unit = Table2.Rows(I).Item("Unit")
                GraphPZ.ChartLabels("Y").Text = IIf(Table Like "*Concentration", "Concentration", "Biomass") & " (" & Unit & ")"
                GraphPZ2.ChartLabels("Y").Text = GraphPZ.ChartLabels("Y").Text
            End If
            ' Adds one new series per row on each chart, so ChartData(I) below exists for every
            ' row.
            GraphPZ.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            GraphPZ2.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            If IsDBNull(Table2.Rows(I).Item("Color")) And CPZ(I).IsEmpty Then CPZ(I) = GraphPZ.ChartGroups(0).ChartData(I).FillStyle.Color1
            If Not IsDBNull(Table2.Rows(I).Item("Color")) Then CPZ(I) = Color.FromArgb(Table2.Rows(I).Item("Color"))
        Next
        ' Mid drops the leading " +". With no columns, the total is the constant 0.
        ColumnN = IIf(ColumnN = "", " 0", Mid(ColumnN, 3)) & " AS [~Total_] "
        ' The outer query adds the [~Total_] column to the per-period averages. TOP 100 PERCENT
        ' lets the inner ORDER BY stand inside the derived table when DBType is 1.
        RC = GetData(DT, QSQL2("SELECT Q.*," & ColumnN & "FROM (SELECT" & IIf(DBType = 1, " TOP 100 PERCENT", "") & DateF1(IU, "") & Column & " FROM [" & Table & "] LEFT JOIN Station ON [" & Table & "].StationID = Station.ID WHERE " & SQL & " GROUP BY" & DateF2(IU, "") & "ORDER BY" & DateF2(IU, "") & QAS & "Q"), True)

        'Cal
        For I = 0 To Table2.Rows.Count - 1
            With GraphPZ.ChartGroups(0).ChartData(I)
                .Label = Table2.Rows(I).Item("Name")
                ' The entries in lsLine must follow the order of FitTypeEnum.
                .FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
                .FillStyle.Color1 = CPZ(I)
                ' Inside this nested With the dot refers to the GraphPZ2 series. After End With it
                ' refers to GraphPZ again.
                With GraphPZ2.ChartGroups(0).ChartData(I)
                    .Label = Table2.Rows(I).Item("Name")
                    .FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
                    .FillStyle.Color1 = CPZ(I)
                End With
                Select Case IU
                    Case 0
                        For I2 = 0 To RC
                            Title = DT.Rows(I2).Item(.Label)
                            If Not IsDBNull(Title) Then
                                .PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")), CSng(Title)))
                                ' The percentage is the value divided by the period total, times
                                ' 100. A value of 3 against a total of 12 gives 25.
                                GraphPZ2.ChartGroups(0).ChartData(I).PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")), CSng(Title / DT.Rows(I2).Item("~Total_") * 100)))
                            End If
                        Next
                    Case 1
                        For I2 = 0 To RC
                            Title = DT.Rows(I2).Item(.Label)
                            If Not IsDBNull(Title) Then
                                .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1)), CSng(Title)))
                                GraphPZ2.ChartGroups(0).ChartData(I).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1)), CSng(Title / DT.Rows(I2).Item("~Total_") * 100)))
                            End If
                        Next
                    Case 2
                        For I2 = 0 To RC
                            Title = DT.Rows(I2).Item(.Label)
                            If Not IsDBNull(Title) Then
                                .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I2).Item("Year"), 1, 1)), CSng(Title)))
                                GraphPZ2.ChartGroups(0).ChartData(I).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I2).Item("Year"), 1, 1)), CSng(Title / DT.Rows(I2).Item("~Total_") * 100)))
                            End If
                        Next
                End Select
                ' With a single period, the point at X 0 is repeated at X 1, so the series has two
                ' points. A value of 5 gives the points (0, 5) and (1, 5).
                If RC = 0 And Not IsDBNull(Title) Then
                    .PointData.Add(New PointF(1, CSng(Title)))
                    GraphPZ2.ChartGroups(0).ChartData(I).PointData.Add(New PointF(1, CSng(Title / DT.Rows(0).Item("~Total_") * 100)))
                End If
            End With
        Next
        GraphPZ.Header.Text = Table
        GraphPZ.ChartLabels("ProjectV").Text = Project
        GraphPZ.ChartLabels("StationV").Text = Station
        GraphPZ2.Header.Text = Table & " Percentage"
        GraphPZ2.ChartLabels("ProjectV").Text = Project
        GraphPZ2.ChartLabels("StationV").Text = Station
        ' ViewTime lays out GraphPZ's X axis. Its labels are then copied so that both charts share
        ' the same ticks.
        ViewTime(GraphPZ, DT, lsTimeU, lsTimeI, True, 10)
        GraphPZ2.ChartArea.AxisX.ValueLabels.Clear()
        For I = 0 To GraphPZ.ChartArea.AxisX.ValueLabels.Count - 1
            GraphPZ2.ChartArea.AxisX.ValueLabels.Add(GraphPZ.ChartArea.AxisX.ValueLabels(I).NumericValue, GraphPZ.ChartArea.AxisX.ValueLabels(I).Text)
        Next
        ' Labels are tilted by -30 degrees only when the time interval index is below 2 and there
        ' are more than five labels.
        GraphPZ2.ChartArea.AxisX.AnnotationRotation = IIf(lsTimeI.SelectedIndex < 2 And GraphPZ.ChartArea.AxisX.ValueLabels.Count > 5, -30, 0)
        ' Renders both charts so that the PlotArea location and size read below match the current
        ' layout.
        GraphPZ.GetImage()
        GraphPZ2.GetImage()
        With GraphPZ.ChartArea.PlotArea
            ' The Y label is centred using its width because it runs vertically. With a plot top
            ' of 40, a plot height of 300 and a label width of 100, it is placed at 140.
            GraphPZ.ChartLabels("Y").AttachMethodData.Y = .Location.Y + (.Size.Height - GraphPZ.ChartLabels("Y").Size.Width) / 2
            GraphPZ.ChartLabels("X").AttachMethodData.X = .Location.X + (.Size.Width - GraphPZ.ChartLabels("X").Size.Width) / 2
        End With
        With GraphPZ2.ChartArea.PlotArea
            GraphPZ2.ChartLabels("Y").AttachMethodData.Y = .Location.Y + (.Size.Height - GraphPZ2.ChartLabels("Y").Size.Width) / 2
            GraphPZ2.ChartLabels("X").AttachMethodData.X = .Location.X + (.Size.Width - GraphPZ2.ChartLabels("X").Size.Width) / 2
        End With
        With GraphPZ.Legend
            ' A size of -1 lets each legend size itself. The legend is then placed 20 pixels from
            ' the right edge.
            .Size = New Size(-1, -1)
            .Location = New Point(GraphPZ.Width - .Size.Width - 20, .Location.Y)
            GraphPZ2.Legend.Size = New Size(-1, -1)
            GraphPZ2.Legend.Location = .Location
            ' Renders again so that .Size holds the legend's actual size before it is copied.
            GraphPZ.GetImage()
            Dim Location As Point = .Location, Size As Size = .Size
            ' The chart area shrinks to leave room for the legend. Both charts are then
            ' re-rendered because the plot area has moved, and the axis labels are centred again.
            GraphPZ.ChartArea.Size = New Size(GraphPZ.Width - Size.Width - 27, GraphPZ.Height - GraphPZ.ChartArea.Location.Y - 14)
            GraphPZ2.ChartArea.Size = GraphPZ.ChartArea.Size
            GraphPZ.GetImage()
            GraphPZ2.GetImage()
            With GraphPZ.ChartLabels
                .Item("Y").AttachMethodData.Y = GraphPZ.ChartArea.PlotArea.Location.Y + (GraphPZ.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
                .Item("X").AttachMethodData.X = GraphPZ.ChartArea.PlotArea.Location.X + (GraphPZ.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
                .Item("Legend").AttachMethodData.X = Location.X + 5
                .Item("Legend").AttachMethodData.Y = Location.Y - 12
                .Item("LegendS").AttachMethodData.X = Location.X - 5
                .Item("LegendS").AttachMethodData.Y = Location.Y + Size.Height / 2 - 10
                ' The LegendS frame is 10 pixels wider and 32 pixels taller than the legend.
                ' GraphPZ2 reuses this size.
                .Item("LegendS").Size = New Size(Size.Width + 10, Size.Height + 32)
            End With
            With GraphPZ2.ChartLabels
                .Item("Y").AttachMethodData.Y = GraphPZ2.ChartArea.PlotArea.Location.Y + (GraphPZ2.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
                .Item("X").AttachMethodData.X = GraphPZ2.ChartArea.PlotArea.Location.X + (GraphPZ2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
                .Item("Legend").AttachMethodData.X = Location.X + 5
                .Item("Legend").AttachMethodData.Y = Location.Y - 12
                .Item("LegendS").AttachMethodData.X = Location.X - 5
                .Item("LegendS").AttachMethodData.Y = Location.Y + Size.Height / 2 - 10
                .Item("LegendS").Size = GraphPZ.ChartLabels("LegendS").Size
            End With
            ' ViewReport opens these exact file names, so any change here must also be made there.
            GraphPZ.SaveImage(ADPath & Table & ".JPG", Drawing.Imaging.ImageFormat.Jpeg)
            GraphPZ2.SaveImage(ADPath & Table & " Percentage.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        End With
    End Sub

End Class
