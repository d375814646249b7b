' Builds two side-by-side charts of one parameter against station distance: a distance plot with
' one series per day, month or year, and an average plot with a single series of per-station
' averages. ViewGraph queries both data sets, fills the series, rebuilds the station-name labels,
' then calls ViewRange and SetGraph2. SetGraph2 positions the legend, chart areas and labels from
' rendered sizes, so it must follow any data or size change. SetGraph sizes and shows the two
' panels and their buttons from the lsGraph choice. RC, StationN, StationL and Series are shared
' between these methods.
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class fGraphD
    Inherits System.Windows.Forms.Form

    Public Sub SetGraph()
        With sGraph
            ' A choice containing " & " shows both charts, each taking half the free width;
            ' otherwise sGraph spans the form. Example: Width 1000, Left 10 gives (1000 - 10 - 28)
            ' / 2 = 481, so the buttons below get their narrow widths.
            .Width = IIf(lsGraph.Text Like "* & *", (Me.Width - .Left - 28) / 2, Me.Width - .Left - 15)
            ' Choosing "Average" hides the distance panel, and choosing "Distance" hides the
            ' average panel, so the two plots can be shown singly or together.
            .Visible = lsGraph.Text <> "Average"
            Graph.Width = .Width + 1
            ' RC is the last row index from GetData, so a negative value (no rows) keeps the chart
            ' hidden while its panel still shows.
            Graph.Visible = .Visible And RC >= 0
            bExport.Width = IIf(.Width < 482, 83, 100)
            bChangeColor.Width = IIf(.Width < 482, 85, 100)
            bSaveColor.Width = bChangeColor.Width
            bExport.Visible = .Visible
            bSaveGraph.Visible = .Visible
        End With
        With sGraph2
            .Width = sGraph.Width
            ' In the two-chart layout the second panel is right-aligned with the same 15-pixel
            ' margin; otherwise it sits exactly over sGraph.
            .Left = IIf(lsGraph.Text Like "* & *", Me.Width - .Width - 15, sGraph.Left)
            .Visible = lsGraph.Text <> "Distance"
            Graph2.Width = .Width + 1
            Graph2.Left = .Left
            Graph2.Visible = .Visible And RC >= 0
            bExport2.Left = .Left
            bExport2.Visible = .Visible
            bSaveGraph2.Left = .Left + 106
            bSaveGraph2.Visible = .Visible
            ' bClose tracks the right edge of sGraph2 in both layouts.
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With
    End Sub

    Public Sub SetGraph2()
        With Graph.Legend
            .Location = New Point(Graph.Width - .Size.Width - 20, .Location.Y)
            ' The chart is rendered here so the legend's size and location are current before S
            ' and P are read.
            Graph.GetImage()
            Dim S As Size = .Size
            Dim P As Point = .Location
            With Graph.ChartArea
                .Location = New Point(.Location.X, IIf(cStratification.Checked, 74, 57))
                ' The plot area's width leaves room for the legend plus 30 pixels; its top moves
                ' down 17 pixels when the stratification line is shown.
                .Size = New Size(Graph.Width - S.Width - 30, Graph.Height - .Location.Y - 14)
            End With
            With Graph2.ChartArea
                .Location = New Point(.Location.X, IIf(cStratification.Checked, 108, 91))
                .Size = New Size(Graph2.Width - .Location.X + 5, Graph2.Height - .Location.Y - 14)
            End With
            ' Both charts are rendered again so PlotArea reflects the new chart areas before
            ' labels are placed against it.
            Graph.GetImage()
            Graph2.GetImage()
            With Graph.ChartLabels
                ' LEGEND
                .Item("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
                .Item("X").AttachMethodData.X = Graph.ChartArea.PlotArea.Location.X + (Graph.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
                ' The legend caption sits 12 pixels above the legend, and LegendS is a frame
                ' enlarged around it.
                .Item("Legend").AttachMethodData.X = P.X
                .Item("Legend").AttachMethodData.Y = P.Y - 12
                .Item("LegendS").AttachMethodData.X = P.X - 10
                .Item("LegendS").AttachMethodData.Y = P.Y + S.Height / 2 - 10
                .Item("LegendS").Size = New Size(S.Width + 15, S.Height + 32)
            End With
            With Graph2.ChartLabels
                .Item("Y").Text = Graph.ChartLabels("Y").Text
                .Item("Y").AttachMethodData.Y = Graph2.ChartArea.PlotArea.Location.Y + (Graph2.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
                .Item("X").AttachMethodData.X = Graph2.ChartArea.PlotArea.Location.X + (Graph2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
            End With
            For I = 1 To UBound(StationN)
                With Graph.ChartGroups(0)
                    ' The station's distance is converted to a pixel X in I2, placing its name
                    ' above that point of the plot.
                    .DataCoordToCoord(StationL(I), 0, I2, 0)
                    With Graph.ChartLabels.LabelsCollection(Graph.ChartLabels.LabelsCollection.Count - UBound(StationN) + I - 1)
                        .AttachMethodData.X = I2
                        .AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + .Size.Height / 2
                    End With
                End With
                With Graph2.ChartGroups(0)
                    .DataCoordToCoord(StationL(I), 0, I2, 0)
                    With Graph2.ChartLabels.LabelsCollection(Graph2.ChartLabels.LabelsCollection.Count - UBound(StationN) + I - 1)
                        .AttachMethodData.X = I2
                        .AttachMethodData.Y = Graph2.ChartArea.PlotArea.Location.Y + .Size.Height / 2
                    End With
                End With
            Next
        End With
    End Sub

    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        ' Nothing on the charts changes when HasID returns False.
        If Not mFunction.HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, CategoryID, Parameter, ParameterQ, ParameterC, True, Project, Station, FromQ, "", "", Message) Then Exit Sub
        ' 1
        RC = GetData(DT, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN, Distance," & DateF1(IU, Table) & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY " & Table & ".StationID, Station.Name, Distance," & DateF2(IU, Table) & "ORDER BY" & DateF2(IU, Table) & ", Distance"), True)
        ' Series indexes the series receiving points; AddSeries is called at each new period, and
        ' StationN is rebuilt from index 1 by CheckStation.
        Series = -1
        ReDim StationN(0)
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        Select Case lsTimeU.SelectedIndex
            Case 0
                Dim D As Date
                For I = 0 To RC
                    ' D starts at the default Date, so the first row starts a series unless its
                    ' date equals that default.
                    If D <> DT.Rows(I)("Date") Then
                        D = DT.Rows(I)("Date")
                        AddSeries(D)
                    End If
                    ' Stations are registered even when the parameter value is null, so they still
                    ' get a label.
                    If Not (IsDBNull(DT.Rows(I)("Distance"))) Then CheckStation(DT.Rows(I)("StationN"), DT.Rows(I)("Distance"))
                    If Not (IsDBNull(DT.Rows(I)("Distance")) Or IsDBNull(DT.Rows(I)(Parameter))) Then Graph.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DT.Rows(I)("Distance"), DT.Rows(I)(Parameter)))
                Next
            Case 1
                Dim M As Byte
                Dim Y As Integer
                For I = 0 To RC
                    ' M and Y start at zero, so the first row always starts a series.
                    If M <> DT.Rows(I)("Month") Or Y <> DT.Rows(I)("Year") Then
                        M = DT.Rows(I)("Month") : Y = DT.Rows(I)("Year")
                        AddSeries(MonthName(M, True) & " " & Y)
                    End If
                    If Not (IsDBNull(DT.Rows(I)("Distance"))) Then CheckStation(DT.Rows(I)("StationN"), DT.Rows(I)("Distance"))
                    If Not (IsDBNull(DT.Rows(I)("Distance")) Or IsDBNull(DT.Rows(I)(Parameter))) Then Graph.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DT.Rows(I)("Distance"), DT.Rows(I)(Parameter)))
                Next
            Case 2
                Dim Y As Integer
                For I = 0 To RC
                    If Y <> DT.Rows(I)("Year") Then
                        Y = DT.Rows(I)("Year") : AddSeries(Y)
                    End If
                    If Not (IsDBNull(DT.Rows(I)("Distance"))) Then CheckStation(DT.Rows(I)("StationN"), DT.Rows(I)("Distance"))
                    If Not (IsDBNull(DT.Rows(I)("Distance")) Or IsDBNull(DT.Rows(I)(Parameter))) Then Graph.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DT.Rows(I)("Distance"), DT.Rows(I)(Parameter)))
                Next
        End Select

        ' 2
        RC2 = GetData(DT2, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN, Distance, Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY" & Table & ".StationID, Station.Name, Distance ORDER BY Distance"), False)
        With Graph2.ChartGroups(0).ChartData(0)
            .FillStyle.Color1 = ParameterC
            .SymbolStyle.Color = ParameterC
            .PointData.Clear()
            For I = 0 To RC2
                If Not (IsDBNull(DT2.Rows(I)("Distance")) Or IsDBNull(DT2.Rows(I)(Parameter))) Then .PointData.Add(New PointF(DT2.Rows(I)("Distance"), DT2.Rows(I)(Parameter)))
            Next
        End With

        ' 3
        For I = Graph.ChartLabels.LabelsCollection.Count - 1 To 11 Step -1
            Graph.ChartLabels.LabelsCollection.RemoveAt(I)
            Graph2.ChartLabels.LabelsCollection.RemoveAt(I + 2)
        Next
        Graph.Header.Text = Parameter & " Distance Plot"
        ' A size of -1 lets the legend size itself before the render below.
        Graph.Legend.SizeDefault = New Size(-1, -1)
        Graph.ChartArea.Location = New Point(Graph.ChartArea.Location.X, IIf(cStratification.Checked, 74, 57))
        Graph.GetImage()

        Graph2.Header.Text = Parameter & " Average Plot"
        Graph2.ChartArea.Location = New Point(Graph2.ChartArea.Location.X, IIf(cStratification.Checked, 108, 91))

        For I = 1 To UBound(StationN)
            Graph.ChartLabels.LabelsCollection.AddNewLabel()
            With Graph.ChartLabels.LabelsCollection(Graph.ChartLabels.LabelsCollection.Count - 1)
                .Text = StationN(I) : .Style.Rotation = C1.Win.C1Chart.RotationEnum.Rotate270 : .Style.ForeColor = MiscColor(8) : .Visible = True
            End With
            Graph2.ChartLabels.LabelsCollection.AddNewLabel()
            With Graph2.ChartLabels.LabelsCollection(Graph2.ChartLabels.LabelsCollection.Count - 1)
                .Text = StationN(I) : .Style.Rotation = C1.Win.C1Chart.RotationEnum.Rotate270 : .Style.ForeColor = MiscColor(8) : .Visible = True
            End With
        Next
        Graph2.ChartLabels("RegressionFV").Text = "" : Graph2.ChartLabels("RegressionCV").Text = ""
        ' Regression statistics are absent when the trend could not be fitted, leaving both labels
        ' empty.
        If Not IsNothing(Graph2.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics) Then
            With Graph2.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics
                ' Coeffs(1) is the slope and Coeffs(0) the intercept; a negative intercept carries
                ' its own sign, so slope 0.5 and intercept -1.234 give "y = 0.5x -1.23".
                Graph2.ChartLabels("RegressionFV").Text = "y = " & Math.Round(.Coeffs(1), 2) & "x " & IIf(.Coeffs(0) < 0, "", "+ ") & Math.Round(.Coeffs(0), 2)
                ' An undefined R² is shown as "-".
                Graph2.ChartLabels("RegressionCV").Text = IIf(Double.IsNaN(.Rsq), "-", Math.Round(.Rsq, 2))
            End With
        End If

        With Graph.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            .Item("Stratification").Visible = cStratification.Checked
            ' The array order must match the entries of lsStratification.
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").Visible = cStratification.Checked
            ' The units come from the selected node's name after its first three characters.
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        End With
        With Graph2.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            .Item("Stratification").Visible = cStratification.Checked
            .Item("StratificationV").Text = Graph.ChartLabels("StratificationV").Text
            .Item("StratificationV").Visible = cStratification.Checked
            .Item("Y").Text = Graph.ChartLabels("Y").Text
        End With
        ' The axis range is applied before SetGraph2 so the plot areas and label positions are
        ' computed on the final axes.
        ViewRange()
        SetGraph2()

        Graph.Visible = sGraph.Visible
        Graph2.Visible = sGraph2.Visible
        bExport.Enabled = True
        bSaveGraph.Enabled = True
        bChangeColor.Enabled = True
        bSaveColor.Enabled = True
        bExport2.Enabled = True
        bSaveGraph2.Enabled = True
    End Sub

    Public Sub ViewRange()
        mProcedure.ViewRange(Graph, cRangeV, tValue1, tValue2)
        ' Graph2 copies Graph's Y range, so both plots share one vertical scale.
        Graph2.ChartArea.AxisY.Min = Graph.ChartArea.AxisY.Min
        Graph2.ChartArea.AxisY.Max = Graph.ChartArea.AxisY.Max
    End Sub

End Class
