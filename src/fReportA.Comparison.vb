' Saves the report's charts, plus a screen capture of the sReport area, as JPEG files under
' ADPath. It sizes charts to that area and builds the comparison chart GraphC. ViewGraphC queries
' per-station averages of the chosen parameter and adds one point per row to the series
' CheckSeries selects. It then lays out the legend, chart area and labels around the rendered
' legend, and hands the axis to ViewTime2.
Option Compare Text

#Region " Imports "

Imports C1.Win.C1Chart

#End Region

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

#Region " Declarations "


#End Region

#Region " Save "

    ''' <summary>
    ''' Each chart has a fixed file name, so every call writes to the same paths.
    ''' </summary>
    Public Sub SaveGraph()
        GraphT.SaveImage(ADPath & "Trend.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphTS.SaveImage(ADPath & "Seasonal Trend.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphD.SaveImage(ADPath & "Distance Plot.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphD2.SaveImage(ADPath & "Average Plot.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphR.SaveImage(ADPath & "Range Plot.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphC.SaveImage(ADPath & "Comparison.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphS.SaveImage(ADPath & "Stratification.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphS2.SaveImage(ADPath & "Stratification Mid Point.JPG", Drawing.Imaging.ImageFormat.Jpeg)

        Dim GraphicsS As Drawing.Graphics = Me.CreateGraphics
        ' The bitmap is one pixel larger than sReport each way, the same size SetGraph gives
        ' charts.
        Dim Bitmap As New Drawing.Bitmap(sReport.Width + 1, sReport.Height + 1, GraphicsS)
        Dim GraphicsA As Drawing.Graphics = Drawing.Graphics.FromImage(Bitmap)
        Dim hdcDest, hdcSrce As IntPtr
        hdcSrce = GraphicsS.GetHdc
        hdcDest = GraphicsA.GetHdc
        ' Copies the form's on-screen pixels starting at sReport's top-left corner, so the capture
        ' shows whatever is drawn there at that moment.
        BitBlt(hdcDest, 0, 0, sReport.Width + 1, sReport.Height + 1, hdcSrce, sReport.Left, sReport.Top, &HCC0020)
        ' Both device contexts are released before their Graphics objects are disposed, since a
        ' Graphics cannot be used while its HDC is held.
        GraphicsS.ReleaseHdc(hdcSrce)
        GraphicsA.ReleaseHdc(hdcDest)
        Bitmap.Save(ADPath & "Satellite.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        GraphicsS.Dispose()
        GraphicsA.Dispose()
        Bitmap.Dispose()
    End Sub

#End Region

    Public Sub SetGraph(ByVal Graph As C1Chart)
        Graph.Width = sReport.Width + 1
        Graph.Height = sReport.Height + 1
        ' Keeps the X label 19 pixels above the bottom of the sReport height.
        Graph.ChartLabels("X").AttachMethodData.Y = sReport.Height - 19
    End Sub

#Region " Graph C "

    Public Sub ViewGraphC()
        ' Averages are rounded to four places per station and DF2 period, and ordered by period
        ' then station name; RC is used below as the last row index.
        RC = GetData(DT, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN, " & DF1 & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & " GROUP BY " & Table & ".StationID, Station.Name," & DF2 & " ORDER BY " & DF2 & ", Station.Name"), True)

        ' Series starts at -1 and is used as an index only after CheckSeries has run for the
        ' current row.
        Series = -1
        GraphC.ChartGroups(0).ChartData.SeriesList.Clear()

        Select Case IU
            Case 0                                                                    ' Years
                ' The X value is the day count from row 0's Date to this row's Date, so row 0 sits
                ' at 0.
                For I = 0 To RC
                    CheckSeries(DT.Rows(I).Item("StationID"), DT.Rows(I).Item("StationN"))
                    ' Rows with a null average still go through CheckSeries but add no point.
                    If IsDBNull(DT.Rows(I).Item(Parameter)) = False Then GraphC.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I).Item("Date")), CSng(DT.Rows(I).Item(Parameter))))
                Next I
            Case 1                                                                      ' Months
                For I = 0 To RC
                    CheckSeries(DT.Rows(I).Item("StationID"), DT.Rows(I).Item("StationN"))
                    ' Months are compared as first-of-month dates, so rows one month apart differ
                    ' by 28 to 31 days.
                    If IsDBNull(DT.Rows(I).Item(Parameter)) = False Then GraphC.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I).Item("Year"), DT.Rows(I).Item("Month"), 1)), CSng(DT.Rows(I).Item(Parameter))))
                Next I
            Case 2                                                                      ' Seasons
                For I = 0 To RC
                    CheckSeries(DT.Rows(I).Item("StationID"), DT.Rows(I).Item("StationN"))
                    ' Seasons use 1 January of each year, so rows one year apart differ by 365 or
                    ' 366 days.
                    If IsDBNull(DT.Rows(I).Item(Parameter)) = False Then GraphC.ChartGroups(0).ChartData(Series).PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I).Item("Year"), 1, 1)), CSng(DT.Rows(I).Item(Parameter))))
                Next I
        End Select
        GraphC.Header.Text = Parameter & " Comparison"

        GraphC.Legend.Size = New Size(-1, -1)
        GraphC.Legend.Location = New Point(Me.GraphC.Width - GraphC.Legend.Size.Width - 20, GraphC.Legend.Location.Y)
        ' Rendering here lets the legend's location and size, read next, reflect the new layout.
        GraphC.GetImage()

        Dim LL As Point = GraphC.Legend.Location, LS As Size = GraphC.Legend.Size
        ' The chart area starts lower when stratification is shown, to leave room for that label.
        GraphC.ChartArea.Location = New Point(GraphC.ChartArea.Location.X, IIf(cStratification.Checked, 74, 57))
        GraphC.ChartArea.Size = New Size(Me.GraphC.Width - GraphC.ChartArea.Location.X - LS.Width - 15, Me.GraphC.Height - GraphC.ChartArea.Location.Y - 14)

        With GraphC.ChartLabels
            .Item("ProjectV").Text = Project
            .Item("StationV").Text = Station
            .Item("Stratification").Visible = cStratification.Checked
            .Item("StratificationV").Text = New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex)
            .Item("StratificationV").Visible = cStratification.Checked
            ' Mid from position 4 drops the node name's first three characters.
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
            .Item("Legend").AttachMethodData.X = LL.X + 5
            .Item("Legend").AttachMethodData.Y = LL.Y - 12
            .Item("LegendS").AttachMethodData.X = LL.X - 5
            ' The LegendS box is placed around the legend's vertical centre and sized 10 wider and
            ' 32 taller than the legend.
            .Item("LegendS").AttachMethodData.Y = LL.Y + (LS.Height / 2) - 10
            .Item("LegendS").Size = New Size(LS.Width + 10, LS.Height + 32)
        End With

        ViewTime2(GraphC, DT, lsTimeU, lsTimeI)
        ' A single value label is centred on the axis, e.g. Min 0 and Max 100 put it at 50.
        If GraphC.ChartArea.AxisX.ValueLabels.Count = 1 Then GraphC.ChartArea.AxisX.ValueLabels.Item(0).NumericValue = (GraphC.ChartArea.AxisX.Max - GraphC.ChartArea.AxisX.Min) / 2 + GraphC.ChartArea.AxisX.Min
    End Sub

#End Region

End Class
