' Builds a PDF that compares one parameter across stations, with one chart per year or, when
' ReportM is set, one per month. ViewReport validates the selection and fetches the report periods
' into DTR. For each period it queries per-station averages into DT and the distinct time values
' into DT2, then calls ViewGraph, which rebuilds the chart series through CheckSeries and saves
' the chart as a numbered JPG. The JPGs are laid out two per page after a cover page, and the PDF
' is written to the Report path, which the browser control shows and bSave copies. The loop index
' I, the image counter IG and the color array C are form fields shared by these methods.
Option Compare Text
Imports System.IO
Imports C1.Win.C1Chart
Public Class fReportC
    Dim DT As New DataTable
    Dim DT2 As New DataTable
    Dim DTR As New DataTable
    Dim DTS As New DataTable
    Dim DTC As New DataTable
    Dim Table As String
    Dim Parameter As String
    Dim ParameterQ As String
    Dim Project As String
    Dim Station As String
    Dim FromQ As String
    Dim IDS As String
    ''' <summary>
    ''' Series colors indexed by series position; it is kept across periods, so a given position
    ''' keeps the same color from chart to chart.
    ''' </summary>
    Dim C(0) As Color
    Dim Series As Integer
    Dim Report As String
    Public ReportM As Boolean
    ''' <summary>
    ''' Current period index into DTR, set by ViewReport's loop and read by ViewGraph for the chart
    ''' header, so it must not be reused between the two.
    ''' </summary>
    Dim I As Integer
    Dim I2 As Integer
    ''' <summary>
    ''' Index of the last saved chart image; starts at -1 so the first file is numbered 0.
    ''' </summary>
    Dim IG As Integer
    ''' <summary>
    ''' Selected time-unit index; 0 plots daily dates, other values plot year/month.
    ''' </summary>
    Dim IU As Byte

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        dSave.FileName = Parameter & " Comparison " & IIf(ReportM, "Monthly", "Yearly") & " Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Nothing is copied until a report has been generated at the Report path.
        If dSave.FileName = "" Or Not File.Exists(Report) Then Exit Sub
        ' File.Copy without overwrite fails on an existing target; the user already confirmed
        ' replacement in dSave_FileOk.
        If File.Exists(dSave.FileName) Then File.Delete(dSave.FileName)
        File.Copy(Report, dSave.FileName)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub dSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        If File.Exists(dSave.FileName) Then
            e.Cancel = (MsgBox("File already exists." & vbNewLine & "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No)
        End If
    End Sub

    Private Sub fReportC_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Application.DoEvents()
        ' Navigates away from the generated files before they are deleted below.
        wReport.Navigate("")
        If File.Exists(HTMLS) Then File.Delete(HTMLS)
        If File.Exists(Report) Then File.Delete(Report)
        DTC.Dispose()
        DTR.Dispose()
        DTS.Dispose()
        DT2.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fReportC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the Cancel flag, which ViewReport checks after each period's DoEvents.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub

    Private Sub fReportC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Monthly reports have no time-unit choice, so the list is hidden and the panels below it
        ' are pulled up.
        If ReportM Then
            lsTimeU.Visible = False
            pFilter2.Top = 229
            pFilter.Height = 251
        End If
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, True, False)
        AddTimeUnit(lsTimeU, True, False)
        AddStratification(lsStratification)
        SetGraph(Me.Width, Me.Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)
        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)
        ' Gives ADPath\ReportMC.PDF for monthly or ADPath\ReportYC.PDF for yearly; leftover files
        ' from an earlier run are removed below.
        Report = ADPath & "Report" & IIf(ReportM, "MC", "YC") & ".PDF"
        On Error Resume Next
        If File.Exists(HTMLS) Then File.Delete(HTMLS)
        If File.Exists(Report) Then File.Delete(Report)
    End Sub

    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup)
    End Sub

    ''' <summary>
    ''' Leaves Series at the index of the station's series, adding one if needed, because ViewGraph
    ''' adds points to ChartData(Series) right after the call.
    ''' </summary>
    Public Sub CheckSeries(ByVal ID As Integer, ByVal Label As String)
        For Series = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ' Exiting here leaves Series at the matching index; a finished loop leaves it at
            ' Count, the index of the series added next.
            If Graph.ChartGroups(0).ChartData.SeriesList(Series).Tag = ID Then Exit Sub
        Next Series
        If Series > UBound(C) Then ReDim Preserve C(Series)
        Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
        With Graph.ChartGroups(0).ChartData(Series)
            ' A position with no stored color takes the chart's default fill, then a non-null
            ' station Color from the database overrides it.
            If C(Series).IsEmpty Then C(Series) = .FillStyle.Color1
            .FillStyle.Color1 = C(Series)
            .Tag = ID
            .Label = Label
            GetData(DTC, "SELECT Color FROM Station WHERE ID = " & ID, True)
            If IsDBNull(DTC.Rows(0)("Color")) Then Exit Sub
            C(Series) = Color.FromArgb(DTC.Rows(0)("Color"))
            .FillStyle.Color1 = C(Series)
        End With
    End Sub

    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bSave.Enabled = Flag
        bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Collecting Data")
        ' Disabling blanks the browser and shows it while data is collected.
        If Flag Then
        Else
            wReport.Navigate("")
            wReport.Visible = True
        End If
    End Sub

    Public Sub ViewGraph()
        ' Reset so the first CheckSeries call creates series 0 on the cleared list.
        Series = -1
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        If IU = 0 Then
            For I2 = 0 To DT.Rows.Count - 1
                CheckSeries(DT.Rows(I2)("StationID"), DT.Rows(I2)("StationN"))
                If Not IsDBNull(DT.Rows(I2)(Parameter)) Then
                    With Graph.ChartGroups(0).ChartData(Series).PointData
                        ' X is days since the first row's date, which is the earliest because DT
                        ' is ordered by date; e.g. first row 1 Jan and this row 15 Jan gives X =
                        ' 14.
                        .Add(New PointF(DateDiff("d", DT.Rows(0)("Date"), DT.Rows(I2)("Date")), DT.Rows(I2)(Parameter)))
                    End With
                End If
            Next I2
        Else
            For I2 = 0 To DT.Rows.Count - 1
                CheckSeries(DT.Rows(I2)("StationID"), DT.Rows(I2)("StationN"))
                If Not IsDBNull(DT.Rows(I2)(Parameter)) Then
                    With Graph.ChartGroups(0).ChartData(Series).PointData
                        ' For coarser units each row's year and month are taken as the first of
                        ' that month, then counted in days from the first row.
                        .Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), DT.Rows(0)("Month"), 1), DateSerial(DT.Rows(I2)("Year"), DT.Rows(I2)("Month"), 1)), DT.Rows(I2)(Parameter)))
                    End With
                End If
            Next I2
        End If
        Graph.Header.Text = IIf(ReportM, MonthName(DTR.Rows(I)("Month")) & " ", "") & DTR.Rows(I)("Year")
        Graph.GetImage()
        Dim LegendS As Size = Graph.Legend.Size
        ' Places the legend 20 pixels from the right edge and centers it vertically; e.g. width
        ' 800 and legend width 100 give X = 680.
        Dim Pt As New Point(Graph.Width - LegendS.Width - 20, (Graph.Height - LegendS.Height) / 2)
        Graph.Legend.Location = Pt
        Pt = Graph.Legend.Location
        ' Shrinks the plot area by the legend width plus 15 so the plot does not run under the
        ' legend.
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X - LegendS.Width - 15, Graph.Height - Graph.ChartArea.Location.Y - 14)
        With Graph.ChartLabels
            ' The unit is the selected parameter node's name from its fourth character on.
            .Item("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
            If Graph.Legend.Visible Then
                .Item("Legend").AttachMethodData.X = Pt.X + 5
                .Item("Legend").AttachMethodData.Y = Pt.Y - 12
                .Item("LegendS").AttachMethodData.X = Pt.X - 5
                .Item("LegendS").AttachMethodData.Y = Pt.Y + LegendS.Height / 2 - 10
                .Item("LegendS").Size = New Size(LegendS.Width + 15, LegendS.Height + 32)
            End If
        End With
        ViewTime2(Graph, DT2, lsTimeU, ReportM)
        ' A single axis label is moved to the middle of the axis range.
        If Graph.ChartArea.AxisX.ValueLabels.Count = 1 Then Graph.ChartArea.AxisX.ValueLabels(0).NumericValue = (Graph.ChartArea.AxisX.Max - Graph.ChartArea.AxisX.Min) / 2 + Graph.ChartArea.AxisX.Min
        Graph.Header.Text = IIf(ReportM, MonthName(DTR.Rows(I)("Month")) & " ", "") & DTR.Rows(I)("Year")
        ' Incremented before saving, so files are numbered 0 to IG with no gaps.
        IG += 1
        Graph.SaveImage(ADPath & "Report" & IIf(ReportM, "MC", "YC") & IG & ".JPG", System.Drawing.Imaging.ImageFormat.Jpeg)
    End Sub

    Public Sub ViewReport()
        Dim ReportStartD, ReportEndD As Date
        ' HasID fills Table, Parameter, ParameterQ, Project, Station, FromQ and IDS from the
        ' selection; HasReport fills DTR with one row per period plus the overall start and end
        ' dates.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, Nothing, True, Project, Station, FromQ, "", IDS, True) Then Exit Sub
        If Not HasReport(DTR, Table, FromQ, ReportM, ReportStartD, ReportEndD) Then Exit Sub
        On Error GoTo ErrHandler
        Dim DateF1, DateF2, WhereQ, MonthQ As String
        IU = lsTimeU.SelectedIndex
        IG = -1
        DateF1 = mFunction.DateF1(IU, Table)
        DateF2 = mFunction.DateF2(IU, Table)
        ' Year and month filters use Year() and Month() when DBType is below 2, otherwise
        ' Extract(... FROM ...).
        WhereQ = " AND " & IIf(DBType < 2, "Year(" & Table & ".Date", "Extract(Year FROM" & Table & ".[Date]") & ") = "
        MonthQ = " AND " & IIf(DBType < 2, "Month(" & Table & ".Date", "Extract(Month FROM" & Table & ".[Date]") & ") = "
        Enable(False)
        ViewSatellite(DTS, wReport, IDS)
        Dim sFormat As New StringFormat : sFormat.Alignment = StringAlignment.Center
        For I = 0 To DTR.Rows.Count - 1
            ' One row per station and time unit, averaged and rounded to 4 places, ordered by time
            ' then station so ViewGraph sees dates ascending.
            GetData(DT, QSQL2("SELECT" & Table & ".StationID, Station.Name AS StationN," & DateF1 & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & WhereQ & DTR.Rows(I)("Year") & IIf(ReportM, MonthQ & DTR.Rows(I)("Month"), "") & " GROUP BY" & Table & ".StationID, Station.Name," & DateF2 & "ORDER BY" & DateF2 & ", Station.Name"), True)
            GetData(DT2, QSQL2("SELECT DISTINCT" & DateF1 & FromQ & WhereQ & DTR.Rows(I)("Year") & IIf(ReportM, MonthQ & DTR.Rows(I)("Month"), "") & " ORDER BY" & DateF2), True)
            ViewGraph()
            Application.DoEvents()
            ' A cancel skips the PDF and goes straight to cleanup.
            If Cancel Then GoTo Finish
            ' E.g. after 3 of 12 periods with a maximum of 100 the bar shows 25.
            fMain.rProgress.Value = (I + 1) / DTR.Rows.Count * fMain.rProgress.Maximum
        Next I
        Dim IMG(IG) As Image
        For I = 0 To IG
            IMG(I) = Image.FromFile(ADPath & "Report" & IIf(ReportM, "MC", "YC") & I & ".JPG")
        Next I
        Dim bFlag As Boolean = True
        SaveSatellite(sReport, Me.CreateGraphics())
        Dim fTitle As New Font("Tahoma", 12, FontStyle.Bold), fHead As New Font("Tahoma", 16), fBold As New Font("Tahoma", 9, FontStyle.Bold), fText As New Font("Tahoma", 9)
        Dim ISatellite As Image = Image.FromFile(ADPath & "Satellite.JPG")
        PDF.Clear()
        PDF.DrawString("Surface Water Manager", fTitle, Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), sFormat)
        PDF.DrawString(Parameter & " Comparison " & IIf(ReportM, "Monthly", "Yearly") & " Report", fHead, Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), sFormat)
        sFormat.Alignment = StringAlignment.Near
        PDF.DrawString("Project Name :", fBold, Brushes.DarkSlateGray, New PointF(50, 120), sFormat)
        PDF.DrawString(Project, fText, Brushes.DarkSlateGray, New PointF(125, 120), sFormat)
        PDF.DrawString("Station List :", fBold, Brushes.DarkSlateGray, New PointF(50, 140), sFormat)
        For I = 0 To DTS.Rows.Count - 1
            PDF.DrawString(I + 1 & ". " & DTS.Rows(I)("Name") & " (" & Replace(DTS.Rows(I)("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I)("Y") & "", ",", ".") & ")", fText, Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), sFormat)
        Next I
        If cStratification.Checked Then
            PDF.DrawString("Stratification :", fBold, Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), sFormat)
            PDF.DrawString(New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex), fText, Brushes.DarkSlateGray, New PointF(125, I * 15 + 160), sFormat)
        End If
        ' With 3 stations the date range goes at y = 205, or 225 when a stratification line sits
        ' above it.
        PDF.DrawString("Date Range :", fBold, Brushes.DarkSlateGray, New PointF(50, I * 15 + IIf(cStratification.Checked, 180, 160)), sFormat)
        PDF.DrawString(ReportStartD & IIf(ReportStartD = ReportEndD, "", " to " & ReportEndD), fText, Brushes.DarkSlateGray, New PointF(117, I * 15 + IIf(cStratification.Checked, 180, 160)), sFormat)
        PDF.DrawImage(ISatellite, New RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        ' Two charts per page at y = 75 and 450; an odd count leaves the last page with one, e.g.
        ' IG = 4 gives pages for 0–1, 2–3 and 4.
        For I = 0 To IG Step 2
            PDF.NewPage()
            PDF.DrawImage(IMG(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            If I < IG Then PDF.DrawImage(IMG(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        Next I
        Application.DoEvents()
        If File.Exists(Report) Then File.Delete(Report)
        PDF.Save(Report)
        wReport.Navigate(Report)
' Cleanup reached on success, cancel and error alike: fonts and images are disposed and the
' temporary JPGs deleted.
Finish:
        If ISatellite IsNot Nothing Then ISatellite.Dispose()
        If fText IsNot Nothing Then fTitle.Dispose() : fHead.Dispose() : fBold.Dispose() : fText.Dispose()
        For I = 0 To IG
            If bFlag Then IMG(I).Dispose()
            File.Delete(ADPath & "Report" & IIf(ReportM, "MC", "YC") & I & ".JPG")
        Next I
        ' After a cancel the browser shows the report again only if it was already showing it;
        ' otherwise it is left blank.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
        Enable(True)
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        GoTo Finish
    End Sub

End Class
