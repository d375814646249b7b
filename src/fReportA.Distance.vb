' Draws two distance plots of the selected parameter: GraphD gets one series per date, month or
' year of averages against distance, and GraphD2 gets a single series averaged over the whole
' period, with a fitted trend. ViewGraphD rebuilds both charts from scratch, reusing the shared
' Series counter and the StationN and StationL arrays that AddSeries and CheckStation fill while
' rows are read. Layout runs in passes: each GetImage recomputes the chart geometry that the next
' block reads to place the legend, axis titles and rotated station labels. Option Compare Text
' makes = and <> on strings case-insensitive here.
Option Compare Text

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form


#Region "Graph"
    ''' <summary>
    ''' Date1, Month1 and Year1 start at their defaults (year and month 0), so the first row
    ''' normally opens a new series. Rows arrive sorted by DF2 and then Distance, so a change of key
    ''' marks the start of the next series.
    ''' </summary>
    Sub ViewGraphD()
        Dim Month1 As Byte
        Dim Year1 As Integer
        Dim Date1 As Date
        Dim Loc As Point
        Dim Size As Size

        ' Averages the parameter per station, distance and time bucket. The rows come back ordered
        ' by time and then distance, which keeps each series' points in distance order.
        RC = GetData(DT, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN, Distance," & DF1 & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY " & Table & ".StationID, Station.Name, Distance," & DF2 & "ORDER BY" & DF2 & ", Distance"), True)
        ' Series starts at -1 so that the first AddSeries call makes it 0. StationN is reset with
        ' only slot 0, and stations are read from index 1 on.
        Series = -1
        ReDim StationN(0)

        'GraphD
        GraphD.ChartGroups(0).ChartData.SeriesList.Clear()

        ' The selected time unit picks the series key: 0 uses the exact date, 1 uses month and
        ' year, and 2 uses the year alone.
        Select Case lsTimeU.SelectedIndex
            Case 0
                For I = 0 To RC
                    If Date1 <> DT.Rows(I).Item("Date") Then
                        Date1 = DT.Rows(I).Item("Date")
                        AddSeries(Date1)
                        ' Series indexes the series that AddSeries has just added.
                        GraphD.ChartGroups(0).ChartData.SeriesList(Series).Label = Date1
                    End If
                    ' A row with no distance cannot be placed on the X axis, so it is not passed
                    ' to CheckStation and adds no point.
                    If Not IsDBNull(DT.Rows(I).Item("Distance")) Then CheckStation(DT.Rows(I).Item("StationN"), DT.Rows(I).Item("Distance"))

                    If Not (IsDBNull(DT.Rows(I).Item("Distance")) Or IsDBNull(DT.Rows(I).Item(Parameter))) Then GraphD.ChartGroups(0).ChartData.SeriesList(Series).PointData.Add(New System.Drawing.PointF(DT.Rows(I).Item("Distance"), DT.Rows(I).Item(Parameter)))
                Next
            Case 1
                For I = 0 To RC
                    If Not IsDBNull(DT.Rows(I).Item("Distance")) Then
                        ' In this case a row without a distance is skipped before the key test, so
                        ' it can never open a series that would stay empty.
                        If Month1 <> DT.Rows(I).Item("Month") Or Year1 <> DT.Rows(I).Item("Year") Then
                            Month1 = DT.Rows(I).Item("Month")
                            Year1 = DT.Rows(I).Item("Year")
                            AddSeries(MonthName(Month1, True) & " " & Year1)
                            GraphD.ChartGroups(0).ChartData.SeriesList(Series).Label = MonthName(Month1, True) & " " & Year1
                        End If
                        If Not IsDBNull(DT.Rows(I).Item("Distance")) Then CheckStation(DT.Rows(I).Item("StationN"), DT.Rows(I).Item("Distance"))

                        If Not (IsDBNull(DT.Rows(I).Item("Distance")) Or IsDBNull(DT.Rows(I).Item(Parameter))) Then GraphD.ChartGroups(0).ChartData.SeriesList(Series).PointData.Add(New System.Drawing.PointF(DT.Rows(I).Item("Distance"), DT.Rows(I).Item(Parameter)))
                    End If
                Next
            Case 2
                For I = 0 To RC
                    If Year1 <> DT.Rows(I).Item("Year") Then
                        Year1 = DT.Rows(I).Item("Year")
                        AddSeries(Year1)
                        GraphD.ChartGroups(0).ChartData.SeriesList(Series).Label = Year1
                    End If
                    If Not IsDBNull(DT.Rows(I).Item("Distance")) Then CheckStation(DT.Rows(I).Item("StationN"), DT.Rows(I).Item("Distance"))

                    If Not (IsDBNull(DT.Rows(I).Item("Distance")) Or IsDBNull(DT.Rows(I).Item(Parameter))) Then GraphD.ChartGroups(0).ChartData.SeriesList(Series).PointData.Add(New System.Drawing.PointF(DT.Rows(I).Item("Distance"), DT.Rows(I).Item(Parameter)))
                Next
        End Select

        'GraphD2
        GetData(DT2, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN, Distance, Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY" & Table & ".StationID, Station.Name, Distance ORDER BY Distance"), False)
        ' GraphD2 reuses its first series instead of clearing the list, so the trend in
        ' TrendsList(0) stays attached to it. FitType takes the list index directly.
        With GraphD2.ChartGroups(0).ChartData(0)
            .LineStyle.Pattern = IIf(cViewL.Checked = True, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
            .FitType = lsLine.SelectedIndex
            .FillStyle.Color1 = ParameterC
            .SymbolStyle.Shape = IIf(cViewP.Checked = True, C1.Win.C1Chart.SymbolShapeEnum.Box, C1.Win.C1Chart.SymbolShapeEnum.None)
            .SymbolStyle.Color = ParameterC
            .PointData.Clear()
            For I = 0 To DT2.Rows.Count - 1
                If Not (IsDBNull(DT2.Rows(I).Item("Distance")) Or IsDBNull(DT2.Rows(I).Item(Parameter))) Then .PointData.Add(New System.Drawing.PointF(DT2.Rows(I).Item("Distance"), DT2.Rows(I).Item(Parameter)))
            Next
        End With

        'Stratification 2 Graph
        For I = GraphD.ChartLabels.LabelsCollection.Count - 1 To 11 Step -1
            ' Station labels from the previous call are removed from index 11 up on GraphD, and
            ' from index 13 up on GraphD2, which holds two more fixed labels. The loop runs
            ' downward so each index it removes is still valid. For example, with 15 labels on
            ' GraphD it removes 14 to 11 there and 16 to 13 on GraphD2.
            GraphD.ChartLabels.LabelsCollection.RemoveAt(I)
            GraphD2.ChartLabels.LabelsCollection.RemoveAt(I + 2)
        Next

        GraphD.Header.Text = Parameter & " Distance Plot"
        GraphD.Legend.SizeDefault = New Size(-1, -1)
        ' The plot moves down 17 pixels when the stratification line is shown. GetImage then
        ' forces a layout so the axis ranges and legend size are computed.
        GraphD.ChartArea.Location = New Point(GraphD.ChartArea.Location.X, IIf(cStratification.Checked = True, 74, 57))
        GraphD.GetImage()

        GraphD2.Header.Text = Parameter & " Average Plot"
        GraphD2.ChartArea.Location = New Point(GraphD2.ChartArea.Location.X, IIf(cStratification.Checked = True, 108, 91))

        For I = 1 To UBound(StationN)
            ' Each station gets one rotated label on each chart, added in StationN order. The last
            ' loop depends on this order to find the labels by counting back from the end of the
            ' collection.
            GraphD.ChartLabels.LabelsCollection.AddNewLabel()
            With GraphD.ChartLabels.LabelsCollection(GraphD.ChartLabels.LabelsCollection.Count - 1)
                .Text = StationN(I)
                .Style.Rotation = C1.Win.C1Chart.RotationEnum.Rotate270
                .Style.ForeColor = MiscColor(8)
                .Visible = True
            End With

            GraphD2.ChartLabels.LabelsCollection.AddNewLabel()
            With GraphD2.ChartLabels.LabelsCollection(GraphD2.ChartLabels.LabelsCollection.Count - 1)
                .Text = StationN(I)
                .Style.Rotation = C1.Win.C1Chart.RotationEnum.Rotate270
                .Style.ForeColor = MiscColor(8)
                .Visible = True
            End With
        Next

        GraphD2.ChartLabels.Item("RegressionFV").Text = ""
        GraphD2.ChartLabels.Item("RegressionCV").Text = ""
        If Not IsNothing(GraphD2.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics) Then
            With GraphD2.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics
                ' Coeffs(1) is the slope and Coeffs(0) the intercept. The "+ " is dropped for a
                ' negative intercept because the number carries its own sign: a slope of 0.5 and
                ' an intercept of -2 give "y = 0.5x -2".
                GraphD2.ChartLabels.Item("RegressionFV").Text = "y = " & Math.Round(.Coeffs(1), 4) & "x " & IIf(.Coeffs(0) < 0, "", "+ ") & Math.Round(.Coeffs(0), 4)
                GraphD2.ChartLabels.Item("RegressionCV").Text = IIf(Double.IsNaN(.Rsq), "-", Math.Round(.Rsq, 4))
            End With
        End If

        'Labels
        With GraphD.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            .Item("Stratification").Visible = cStratification.Checked
            ' The stratification name is taken by list position, so lsStratification must hold
            ' exactly these four entries in this order.
            .Item("StratificationV").Text = (New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"})(lsStratification.SelectedIndex)
            .Item("StratificationV").Visible = cStratification.Checked
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        End With
        With GraphD2.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            .Item("Stratification").Visible = cStratification.Checked
            .Item("StratificationV").Text = GraphD.ChartLabels.Item("StratificationV").Text
            .Item("StratificationV").Visible = cStratification.Checked
            .Item("Y").Text = GraphD.ChartLabels.Item("Y").Text
        End With

        ' Legend Location
        With GraphD.Legend
            ' The legend is kept 20 pixels from the right edge. After GetImage, its final size and
            ' position are saved for the plot width and the legend caption below.
            .Location = New Point(GraphD.Width - .Size.Width - 20, .Location.Y)
            GraphD.GetImage()
            Size = .Size
            Loc = .Location
        End With
        With GraphD.ChartArea
            .Location = New Point(.Location.X, IIf(cStratification.Checked = True, 74, 57))
            ' The plot is narrowed by the legend width plus 30 pixels so the two never overlap.
            .Size = New Size(GraphD.Width - Size.Width - 30, GraphD.Height - .Location.Y - 14)
        End With
        With GraphD2.ChartArea
            .Location = New Point(.Location.X, IIf(cStratification.Checked = True, 108, 91))
            .Size = New Size(GraphD2.Width - .Location.X + 5, GraphD2.Height - .Location.Y - 14)
        End With


        ' Both charts use GraphD's Y range, so points can be compared by eye across the two
        ' charts.
        GraphD2.ChartArea.AxisY.Min = GraphD.ChartArea.AxisY.Min
        GraphD2.ChartArea.AxisY.Max = GraphD.ChartArea.AxisY.Max

        ' This second layout pass makes PlotArea reflect the new sizes before the axis titles are
        ' centered on it.
        GraphD.GetImage()
        GraphD2.GetImage()

        'Labels
        With GraphD.ChartLabels
            ' The Y title is rotated, so its width spans the vertical extent. For example, a plot
            ' top of 40 and a height of 300 with a title 100 wide give 40 + (300 - 100) / 2 = 140.
            .Item("Y").AttachMethodData.Y = GraphD.ChartArea.PlotArea.Location.Y + (GraphD.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = GraphD.ChartArea.PlotArea.Location.X + (GraphD.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
            .Item("Legend").AttachMethodData.X = Loc.X
            .Item("Legend").AttachMethodData.Y = Loc.Y - 12
            .Item("LegendS").AttachMethodData.X = Loc.X - 10
            ' LegendS is a frame drawn 10 pixels left of the legend and larger than it on each
            ' side, so it encloses both the legend and its caption.
            .Item("LegendS").AttachMethodData.Y = Loc.Y + Size.Height / 2 - 10
            .Item("LegendS").Size = New Size(Size.Width + 15, Size.Height + 32)
        End With
        With GraphD2.ChartLabels
            .Item("Y").Text = GraphD.ChartLabels.Item("Y").Text
            .Item("Y").AttachMethodData.Y = GraphD2.ChartArea.PlotArea.Location.Y + (GraphD2.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = GraphD2.ChartArea.PlotArea.Location.X + (GraphD2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
        End With

        For I = 1 To UBound(StationN)
            With GraphD.ChartGroups(0)
                ' Converts station I's distance (StationL, indexed in step with StationN) into a
                ' pixel X in I2.
                .DataCoordToCoord(StationL(I), 0, I2, 0)
            End With
            ' Counts back from the end of the collection to reach station I's label. With 3
            ' stations and 14 labels, I = 1 gives index 11 and I = 3 gives index 13.
            With GraphD.ChartLabels.LabelsCollection(GraphD.ChartLabels.LabelsCollection.Count - UBound(StationN) + I - 1)
                .AttachMethodData.X = I2
                ' The rotated label's width is its height on screen, so the label hangs just below
                ' the top of the plot.
                .AttachMethodData.Y = GraphD.ChartArea.PlotArea.Location.Y + .Size.Width + 5
            End With

            With GraphD2.ChartGroups(0)
                .DataCoordToCoord(StationL(I), 0, I2, 0)
            End With
            With GraphD2.ChartLabels.LabelsCollection(GraphD2.ChartLabels.LabelsCollection.Count - UBound(StationN) + I - 1)
                .AttachMethodData.X = I2
                .AttachMethodData.Y = GraphD2.ChartArea.PlotArea.Location.Y + .Size.Width + 5
            End With

        Next

    End Sub


#End Region
End Class
