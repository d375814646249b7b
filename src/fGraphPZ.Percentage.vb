' Builds the percentage chart Graph2 next to the main time chart Graph. ViewGraphP refills every
' Graph2 series from the shared tables DT and DTP, using the mode picked in lsPercentage: 0 gives
' an area of each series' share over time, 1 a pie, 2 a flat area. Each series label is used as a
' column name, so every label must exist in DT or DTP. ViewTime has mProcedure lay out Graph's
' time axis, copies its X labels to Graph2 in mode 0, and re-centres both charts' axis titles.
Option Compare Text
Imports C1.Win.C1Chart
Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    Sub ViewGraphP()
        IP = lsPercentage.SelectedIndex
        Graph2.ChartGroups(0).ChartType = IIf(IP = 1, Chart2DTypeEnum.Pie, Chart2DTypeEnum.Area)
        Graph2.ChartArea.AxisY.GridMajor.Visible = (IP = 0)
        Graph2.ChartLabels.Item("X").Text = IIf(IP = 0, "Time Unit (" & lsTimeU.Text & ")", D)
        ' The image is rendered and thrown away so the plot area and label sizes read below
        ' reflect the new chart type and label text.
        Graph2.GetImage().Dispose()
        With Graph2.ChartLabels
            .Item("Y").Visible = (IP <> 1)
            .Item("X").AttachMethodData.X = Graph2.ChartArea.PlotArea.Location.X + (Graph2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
        End With
        For I = 0 To Graph2.ChartGroups(0).ChartData.SeriesList.Count - 1
            With Graph2.ChartGroups(0).ChartData(I)
                .PointData.Clear()
                If IP = 0 Then
                    ' Each X value is the number of days from the first row's period start, so the
                    ' first row is always at 0. Y is the cell's share of ~Total_: 25 of 200 plots
                    ' 12.5. Null cells are skipped.
                    Select Case IU
                        Case 0
                            For I2 = 0 To DT.Rows.Count - 1
                                If Not IsDBNull(DT.Rows(I2).Item(.Label)) Then .PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")), DT.Rows(I2).Item(.Label) / DT.Rows(I2).Item("~Total_") * 100))
                            Next
                        Case 1
                            For I2 = 0 To DT.Rows.Count - 1
                                If Not IsDBNull(DT.Rows(I2).Item(.Label)) Then .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1)), DT.Rows(I2).Item(.Label) / DT.Rows(I2).Item("~Total_") * 100))
                            Next
                        Case 2
                            For I2 = 0 To DT.Rows.Count - 1
                                If Not IsDBNull(DT.Rows(I2).Item(.Label)) Then .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I2).Item("Year"), 1, 1)), DT.Rows(I2).Item(.Label) / DT.Rows(I2).Item("~Total_") * 100))
                            Next
                    End Select
                    ' When RC is 0, the first row's share is repeated at x=1, giving the area a
                    ' second point.
                    If RC = 0 AndAlso Not IsDBNull(DT.Rows(0).Item(.Label)) Then .PointData.Add(New PointF(1, DT.Rows(0).Item(.Label) / DT.Rows(0).Item("~Total_") * 100))
                Else
                    ' Only DTP's first row is read. The pie gets one point, and mode 2 repeats the
                    ' value at x=1 to draw a band of constant height.
                    If Not IsDBNull(DTP.Rows(0).Item(.Label)) Then
                        .PointData.Add(New PointF(0, DTP.Rows(0).Item(.Label)))
                        If IP = 2 Then .PointData.Add(New PointF(1, DTP.Rows(0).Item(.Label)))
                    End If
                End If
            End With
        Next
    End Sub
    Sub ViewTime()
        mProcedure.ViewTime(Graph, DT, lsTimeU, lsTimeI, True, 5)
        Graph2.ChartArea.AxisX.ValueLabels.Clear()
        If lsPercentage.SelectedIndex = 0 Then
            For I = 0 To Graph.ChartArea.AxisX.ValueLabels.Count - 1
                Graph2.ChartArea.AxisX.ValueLabels.Add(Graph.ChartArea.AxisX.ValueLabels(I).NumericValue, Graph.ChartArea.AxisX.ValueLabels(I).Text)
            Next
            ' Labels are tilted -30 degrees when lsTimeI's index is below 2 and Graph has more
            ' than five labels.
            Graph2.ChartArea.AxisX.AnnotationRotation = IIf((lsTimeI.SelectedIndex < 2) And (Graph.ChartArea.AxisX.ValueLabels.Count > 5), -30, 0)
        End If
        With Graph.ChartArea.PlotArea
            Graph.ChartLabels.Item("Y").AttachMethodData.Y = .Location.Y + (.Size.Height - Graph.ChartLabels.Item("Y").Size.Width) / 2
            Graph.ChartLabels.Item("X").AttachMethodData.X = .Location.X + (.Size.Width - Graph.ChartLabels.Item("X").Size.Width) / 2
        End With
        ' The render refreshes Graph2's plot area before its titles are centred.
        Graph2.GetImage().Dispose()
        With Graph2.ChartArea.PlotArea
            Graph2.ChartLabels.Item("Y").AttachMethodData.Y = .Location.Y + (.Size.Height - Graph2.ChartLabels.Item("Y").Size.Width) / 2
            Graph2.ChartLabels.Item("X").AttachMethodData.X = .Location.X + (.Size.Width - Graph2.ChartLabels.Item("X").Size.Width) / 2
        End With
    End Sub
End Class
