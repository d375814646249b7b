' Draws two trend charts for this report form from averaged query results. ViewGraphT plots the
' averaged parameter against the days elapsed since the first row. ViewGraphTS folds the same kind
' of data onto a day-of-year axis to show a seasonal trend. Both methods fill the shared DT table
' through GetData and loop from row 0 to the returned RC. Each then refills the first series,
' moves the chart area and labels for the station and stratification options, and hands off to a
' shared axis or trend helper. ViewProgress pumps pending messages, advances the main progress bar
' and returns Cancel.
Imports C1.Win.C1Chart

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

    Public Sub ViewGraphT()
        ' Rows are grouped and ordered by the date expression for IU, so each row holds one
        ' average, rounded to 4 decimals, per day, month or year.
        RC = GetData(DT, QSQL2("SELECT" & DateF1(IU, Table) & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY" & DF2 & "ORDER BY" & DF2), True)

        'Config
        Dim Chd As ChartDataSeries
        GraphT.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)
        Chd = GraphT.ChartGroups(0).ChartData(0)
        Chd.LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
        ' The list index is assigned straight to FitType, so the list's item order must follow the
        ' FitTypeEnum values.
        Chd.FitType = lsLine.SelectedIndex
        Chd.FillStyle.Color1 = ParameterC
        Chd.SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
        Chd.SymbolStyle.Color = ParameterC

        'Point
        Chd.PointData.Clear()
        ' X is the number of days from the first row's period start, which keeps the axis numeric.
        ' For example, monthly rows for Jan 2020 and Mar 2020 give x = 0 and 60. Null averages are
        ' skipped, leaving a gap without shifting the other points.
        Select Case IU
            Case 0 'Daily
                For I = 0 To RC
                    If Not IsDBNull(DT.Rows(I)(Parameter)) Then Chd.PointData.Add(New PointF(DateDiff("d", DT.Rows(0)("Date"), DT.Rows(I)("Date")), CSng(DT.Rows(I)(Parameter))))
                Next
            Case 1 'Monthly
                For I = 0 To RC
                    If Not IsDBNull(DT.Rows(I)(Parameter)) Then Chd.PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), DT.Rows(0)("Month"), 1), DateSerial(DT.Rows(I)("Year"), DT.Rows(I)("Month"), 1)), CSng(DT.Rows(I)(Parameter))))
                Next
            Case 2 'Annual
                For I = 0 To RC
                    If Not IsDBNull(DT.Rows(I)(Parameter)) Then Chd.PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), 1, 1), DateSerial(DT.Rows(I)("Year"), 1, 1)), CSng(DT.Rows(I)(Parameter))))
                Next
        End Select
        Chd = Nothing
        GraphT.Header.Text = Parameter & " Trend"

        'Area
        With GraphT.ChartArea
            ' The chart area starts 17 pixels lower for each header line shown (station,
            ' stratification): 74 with neither line, 91 with one, 108 with both.
            .Location = New Point(.Location.X, IIf(cStratification.Checked And HasS, 108, IIf(cStratification.Checked Or HasS, 91, 74)))
            ' The height is recomputed from the new top, so the area shrinks instead of running
            ' past the control's bottom.
            .Size = New Size(GraphT.Width - .Location.X + 5, GraphT.Height - .Location.Y - 14)
        End With

        'Label
        With GraphT.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("Station").Visible = HasS
            .Item("StationV").Visible = HasS
            .Item("StationV").Text = Station
            ' The label Y positions shift by 17 whenever the station line is shown, matching the
            ' chart area offset.
            .Item("RegressionF").AttachMethodData.Y = IIf(HasS, 79, 62)
            ' The value labels are blanked first, so a stale equation is not left behind when no
            ' regression statistics exist.
            .Item("RegressionFV").Text = ""
            .Item("RegressionFV").AttachMethodData.Y = IIf(HasS, 79, 62)
            .Item("RegressionC").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("RegressionC2").AttachMethodData.Y = IIf(HasS, 93, 76)
            .Item("RegressionCV").Text = ""
            .Item("RegressionCV").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("Stratification").AttachMethodData.Y = IIf(HasS, 113, 96)
            .Item("Stratification").Visible = cStratification.Checked
            ' SelectedIndex must be 0–3, because an index of -1 would throw here.
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").AttachMethodData.Y = IIf(HasS, 113, 96)
            .Item("StratificationV").Visible = cStratification.Checked
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        End With

        'Regression
        Dim RS As RegressionStatistics
        If Not IsNothing(GraphT.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics) Then
            RS = GraphT.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics
            ' Coeffs(1) is the slope and Coeffs(0) is the intercept. A negative intercept brings
            ' its own sign, so -2.5 renders as "y = 0.3x -2.5".
            GraphT.ChartLabels("RegressionFV").Text = "y = " & Math.Round(RS.Coeffs(1), 4) & "x " & IIf(RS.Coeffs(0) < 0, "", "+ ") & Math.Round(RS.Coeffs(0), 4)
            ' An undefined R² is shown as "-" rather than NaN.
            GraphT.ChartLabels("RegressionCV").Text = IIf(Double.IsNaN(RS.Rsq), "-", Math.Round(RS.Rsq, 4))
            RS = Nothing
        End If

        ViewTime(GraphT, DT, lsTimeU, lsTimeI, True, 10)
    End Sub

    Public Sub ViewGraphTS()
        Dim Year, Month, Day As String
        ' When DBType is below 2, the query uses the Year/Month/Day functions; otherwise it uses
        ' the Extract syntax.
        Year = IIf(DBType < 2, " Year(" & Table & ".[Date]) ", " Extract(Year FROM" & Table & ".[Date]) ")
        Month = IIf(DBType < 2, " Month(" & Table & ".[Date]) ", " Extract(Month FROM" & Table & ".[Date]) ")
        Day = IIf(DBType < 2, ", Day(" & Table & ".[Date]) ", ", Extract(Day FROM" & Table & ".[Date]) ")
        ' IU 0 or 2 groups by the exact date and returns Month and Day. IU 1 groups by year and
        ' month and returns Month only. Ordering by month and then day overlays all years onto one
        ' calendar.
        RC = GetData(DT, QSQL2("SELECT" & Month & "AS [Month]" & IIf(IU = 0 Or IU = 2, Day & "AS [Day]", "") & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY" & IIf(IU = 0 Or IU = 2, Table & ".[Date]", Year & "," & Month) & "ORDER BY" & Month & IIf(IU = 0 Or IU = 2, Day, "")), True)

        GraphTS.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)
        GraphTS.ChartGroups(0).ChartData(0).SymbolStyle.Color = ParameterC

        GraphTS.ChartGroups(0).ChartData(0).PointData.Clear()
        If IU = 1 Then
            For I = 0 To RC
                ' The array holds the cumulative day count at the start of each month in a
                ' non-leap year. A monthly point sits mid-month, so March gives 60 + 15 = 75.
                If Not IsDBNull(DT.Rows(I)(Parameter)) Then GraphTS.ChartGroups(0).ChartData(0).PointData.Add(New PointF({0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(DT.Rows(I)("Month") - 1) + 15, DT.Rows(I)(Parameter)))
            Next
        Else
            For I = 0 To RC
                ' A daily point lands on its day of year, so April 10 gives 91 + 10 - 1 = 100.
                If Not IsDBNull(DT.Rows(I)(Parameter)) Then GraphTS.ChartGroups(0).ChartData(0).PointData.Add(New PointF({0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(DT.Rows(I)("Month") - 1) + DT.Rows(I)("Day") - 1, DT.Rows(I)(Parameter)))
            Next
        End If

        'Area
        With GraphTS.ChartArea
            .Location = New Point(.Location.X, IIf(cStratification.Checked And HasS, 108, IIf(cStratification.Checked Or HasS, 91, 74)))
            .Size = New Size(GraphTS.Width - .Location.X + 5, GraphTS.Height - .Location.Y + 5)
        End With

        ' Equation labels 0 to 10 follow the station offset. Only indices above 1 also adjust an
        ' "X" companion label, set 2 pixels higher.
        For I = 0 To 10
            GraphTS.ChartLabels("RegressionFV" & I).AttachMethodData.Y = IIf(HasS, 79, 62)
            If I > 1 Then GraphTS.ChartLabels("RegressionFVX" & I).AttachMethodData.Y = IIf(HasS, 77, 60)
        Next
        GraphTS.Header.Text = Parameter & " Seasonal Trend"
        GraphTS.GetImage()

        'Label
        With GraphTS.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("Station").Visible = HasS
            .Item("StationV").Text = Station
            .Item("StationV").Visible = HasS
            .Item("RegressionF").AttachMethodData.Y = IIf(HasS, 79, 62)
            .Item("RegressionC").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("RegressionC2").AttachMethodData.Y = IIf(HasS, 93, 76)
            .Item("RegressionCV").AttachMethodData.Y = IIf(HasS, 96, 79)
            .Item("Stratification").AttachMethodData.Y = IIf(HasS, 113, 96)
            .Item("Stratification").Visible = cStratification.Checked
            .Item("StratificationV").Text = {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").AttachMethodData.Y = IIf(HasS, 113, 96)
            .Item("StratificationV").Visible = cStratification.Checked
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
            ' The label is centred on the plot area's vertical span using its own width. For
            ' example, a plot top of 80, a height of 300 and a width of 100 give Y = 180.
            .Item("Y").AttachMethodData.Y = GraphTS.ChartArea.PlotArea.Location.Y + (((GraphTS.ChartArea.PlotArea.Size.Height) - .Item("Y").Size.Width) / 2)
        End With

        ViewTrend(GraphTS, lsDegree)
    End Sub

    Public Function ViewProgress(ByVal Index As Integer) As Boolean
        ' Lets the form handle pending input and repaint between steps.
        My.Application.DoEvents()
        ' Index counts out of 15 steps, so Index 6 with a Maximum of 100 sets 40. An Index above
        ' 15 would exceed Maximum.
        fMain.rProgress.Value = CInt(Index / 15 * fMain.rProgress.Maximum)
        Return Cancel
    End Function

End Class
