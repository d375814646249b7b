Option Compare Text

Public Class fReportT
    Dim DT As New DataTable
    Dim DTR As New DataTable
    Dim DTS As New DataTable
    Dim Table As String
    Dim Parameter As String
    Dim ParameterQ As String
    Dim ParameterC As Color = DefaultColor
    Dim HasS As Boolean
    Dim Project As String
    Dim Station As String
    Dim FromQ As String
    Dim IDS As String
    ''' <summary>
    ''' Index of the last row of DT from the latest GetData call; ViewGraph loops 0 To RC, so -1
    ''' plots nothing.
    ''' </summary>
    Dim RC As Integer = -1
    Dim Report As String
    ''' <summary>
    ''' True gives monthly periods and file names with MT; False gives yearly periods and file names
    ''' with YT.
    ''' </summary>
    Public ReportM As Boolean
    Dim I As Integer
    Dim I2 As Integer

    ''' <summary>
    ''' Index of the last chart image saved; ViewReport resets it to -1 so the first JPG is numbered
    ''' 0.
    ''' </summary>
    Dim IG As Integer
    ''' <summary>
    ''' X-axis mode for ViewGraph: 0 places points by day from the first row's Date, and any other
    ''' value places them by the Year and Month columns.
    ''' </summary>
    Dim IU As Byte

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        dSave.FileName = Parameter & " Trend " & IIf(ReportM, "Monthly", "Yearly") & " Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Copies only when a name was chosen and a report exists; the target is deleted first
        ' because File.Copy without the overwrite flag fails on an existing file.
        If dSave.FileName = "" OrElse Not System.IO.File.Exists(Report) Then
        Else
            If System.IO.File.Exists(dSave.FileName) Then System.IO.File.Delete(dSave.FileName)
            System.IO.File.Copy(Report, dSave.FileName)
        End If
    End Sub
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub dSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        ' Answering No cancels FileOk, which keeps the dialog open for another name.
        If System.IO.File.Exists(dSave.FileName) Then e.Cancel = MsgBox("File already exists." & ControlChars.NewLine & _
             "Do you want to replace existing file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No
    End Sub
    Private Sub fReportT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Application.DoEvents()
        ' Navigating away first releases the PDF the browser may hold open, so the deletes below
        ' can succeed; On Error Resume Next lets closing go on if any step still fails.
        wReport.Navigate("")
        If System.IO.File.Exists(HTMLS) Then System.IO.File.Delete(HTMLS)
        If System.IO.File.Exists(Report) Then System.IO.File.Delete(Report)
        DTR.Dispose()
        DTS.Dispose()
        DT.Dispose()

        Dispose()
    End Sub

    Private Sub fReportT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ViewReport polls Cancel after each chart, so Escape stops report building between
        ' periods.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub
    Private Sub fReportT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Monthly mode hides the time-unit list and moves the filter controls up to close the gap.
        If ReportM Then
            lsTimeU.Visible = False
            cTimeU.Text = "Average By Date"
            cTimeU.Top = 208
            pFilter2.Top = 223
            pFilter.Height = 290
        End If


        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddTimeUnit(lsTimeU, True, False)
        AddStratification(lsStratification)
        AddLine(lsLine)

        SetGraph(Width, Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)

        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height

        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)

        ' Monthly and yearly reports use separate PDF names in ADPath.
        Report = ADPath & "Report" & IIf(ReportM, "MT", "YT") & ".PDF"
    End Sub

    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup)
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
        ' Disabling also blanks the browser, so the old report is not shown while data is
        ' collected.
        If Flag Then
        Else
            wReport.Navigate("")
            wReport.Visible = True
        End If
    End Sub

    Sub ViewGraph()
        ' Points from the previous period are cleared so that each saved chart holds one period
        ' only.
        Graph.ChartGroups(0).ChartData(0).PointData.Clear()

        Dim P As PointF

        ' With IU = 0, a row 46 days after the first row's Date plots at x = 46. Otherwise rows
        ' snap to the first of their month, so a March row after a January first row in a non-leap
        ' year plots at x = 59 (31 + 28). Rows with a null value are skipped.
        If IU = 0 Then
            For I2 = 0 To RC
                If Not IsDBNull(DT.Rows(I2)(Parameter)) Then
                    P = New PointF(DateDiff("d", DT.Rows(0)("Date"), DT.Rows(I2)("Date")), DT.Rows(I2)(Parameter))
                    Graph.ChartGroups(0).ChartData(0).PointData.Add(P)
                End If
            Next
        Else
            For I2 = 0 To RC
                If Not IsDBNull(DT.Rows(I2)(Parameter)) Then
                    P = New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), DT.Rows(0)("Month"), 1), DateSerial(DT.Rows(I2)("Year"), DT.Rows(I2)("Month"), 1)), DT.Rows(I2)(Parameter))
                    Graph.ChartGroups(0).ChartData(0).PointData.Add(P)
                End If
            Next
        End If

        Graph.ChartLabels("RegressionFV").Text = ""
        Graph.ChartLabels("RegressionCV").Text = ""
        ' The labels stay empty when the chart's trend has no regression statistics.
        If Not IsNothing(Graph.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics) Then
            With Graph.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics
                ' Coeffs(1) is shown as the slope and Coeffs(0) as the intercept, whose sign is
                ' printed separately: an intercept of -2.34567 gives "- 2.3457".
                Graph.ChartLabels("RegressionFV").Text = "y = " & Math.Round(.Coeffs(1), 4) & "x " & _
                                                         IIf(.Coeffs(0) < 0, "- ", "+ ") & Math.Abs(Math.Round(.Coeffs(0), 4))
                Graph.ChartLabels("RegressionCV").Text = IIf(Double.IsNaN(Math.Round(.Rsq, 2)), "-", Math.Round(.Rsq, 4))
            End With
        End If

        ViewTime(Graph, DT, lsTimeU, ReportM, True)
        ' The header comes from the DTR row at field I, which ViewReport's loop sets before
        ' calling this method.
        Graph.Header.Text = IIf(ReportM, MonthName(DTR.Rows(I)("Month")) & " ", "") & DTR.Rows(I)("Year")

        ' IG is raised before saving, so files are numbered 0, 1, 2 and so on, and ViewReport
        ' reloads exactly 0 To IG.
        IG += 1
        Graph.SaveImage(ADPath & "Report" & IIf(ReportM, "MT", "YT") & IG & ".JPG", Drawing.Imaging.ImageFormat.Jpeg)
    End Sub
    Sub ViewReport()
        Dim F1 As String
        Dim F2 As String
        Dim Y As String
        Dim M As String
        Dim MinDate As Date
        Dim MaxDate As Date
        Dim Satellite As System.Drawing.Image
        Dim Image() As System.Drawing.Image
        Dim Flag As Boolean
        Dim SF As System.Drawing.StringFormat
        ' Both checks must pass before anything is drawn; the values passed in here feed the
        ' query, labels and page layout below.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", IDS, True) _
        Then Exit Sub
        If Not HasReport(DTR, Table, FromQ, ReportM, MinDate, MaxDate) Then Exit Sub
        On Error GoTo L1
        ' Averaging uses the selected time unit; without it IU is 0, so points stay at their own
        ' dates.
        IU = IIf(cTimeU.Checked, lsTimeU.SelectedIndex, 0)

        F1 = DateF1(IU, Table)
        F2 = DateF2(IU, Table)

        ' Period filters are appended per DTR row: DBType below 2 uses Year()/Month(), and the
        ' other types use EXTRACT on a bracketed Date column.
        Y = " AND " & IIf(DBType < 2, "Year(" & Table & ".Date", "Extract(Year FROM " & Table & ".[Date]") & ") = "
        M = " AND " & IIf(DBType < 2, "Month(" & Table & ".Date", "Extract(Month FROM " & Table & ".[Date]") & ") = "

        IG = -1
        Enable(False)

        If HasS Then ViewSatellite(DTS, wReport, IDS)

        With Graph.ChartGroups(0).ChartData(0)
            .LineStyle.Pattern = IIf(cViewL.Checked, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
            .FitType = lsLine.SelectedIndex
            .FillStyle.Color1 = ParameterC
            .SymbolStyle.Shape = IIf(cViewP.Checked, C1.Win.C1Chart.SymbolShapeEnum.Box, C1.Win.C1Chart.SymbolShapeEnum.None)
            .SymbolStyle.Size = IIf(cTimeU.Checked, 5, 4)
            .SymbolStyle.Color = ParameterC
        End With

        Graph.ChartLabels("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        Graph.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)

        ' One chart per DTR row; each query result replaces DT and is then drawn and saved by
        ' ViewGraph.
        For I = 0 To DTR.Rows.Count - 1
            ' One query per row of DTR. With averaging, values are Round(Avg, 4) grouped by F2.
            ' Without it, each value (a "<" value halved) is taken, sorted by date, then value.
            RC = GetData(DT, QSQL2("SELECT" & F1 & ", " & "" & IIf(cTimeU.Checked, "Round(Avg(" & ParameterQ & "), 4)", ParameterQ) & " AS [" & Parameter & "]" & FromQ & Y & DTR.Rows(I)("Year") & IIf(ReportM, M & DTR.Rows(I)("Month"), "") & IIf(cTimeU.Checked, " GROUP BY" & F2, "") & " ORDER BY" & F2 & IIf(cTimeU.Checked, "", ", [" & Parameter & "]")), True)

            ViewGraph()
            Application.DoEvents()
            If Cancel Then GoTo L0
            ' Progress is the share of periods done: after 3 of 12, Value is a quarter of Maximum.
            fMain.rProgress.Value = ((I + 1) / DTR.Rows.Count) * fMain.rProgress.Maximum
        Next

        ReDim Image(IG)
        For I = 0 To IG
            Image(I) = System.Drawing.Bitmap.FromFile(ADPath & "Report" & IIf(ReportM, "MT", "YT") & I & ".JPG")
        Next

        ' Flag is set only after every chart image is loaded, and the cleanup at L0 disposes the
        ' array only when Flag is set.
        Flag = True
        SF = New Drawing.StringFormat
        SF.Alignment = StringAlignment.Center
        If HasS Then
            SaveSatellite(sReport, CreateGraphics)
            Satellite = System.Drawing.Bitmap.FromFile(ADPath & "Satellite.JPG")
        End If

        PDF.Clear()
        ' Titles are centered across the 594-unit page width.
        PDF.DrawString("Surface Water Manager", New Drawing.Font("Tahoma", 12, FontStyle.Bold), Drawing.Brushes.DarkSlateGray, New Drawing.RectangleF(0, 40, 594, 36), SF)
        PDF.DrawString(Parameter & " Trend " & IIf(ReportM, "Monthly", "Yearly") & " Report", New Drawing.Font("Tahoma", 16), Drawing.Brushes.DarkSlateGray, New Drawing.RectangleF(0, 60, 594, 36), SF)

        SF.Alignment = StringAlignment.Near
        PDF.DrawString("Project Name :", New Drawing.Font("Tahoma", 9, FontStyle.Bold), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(50, 120), SF)
        PDF.DrawString(Project, New Drawing.Font("Tahoma", 9), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(125, 120), SF)
        If HasS Then
            PDF.DrawString("Station List :", New Drawing.Font("Tahoma", 9, FontStyle.Bold), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(50, 140), SF)
            For I = 0 To DTS.Rows.Count - 1
                PDF.DrawString(I + 1 & ". " & DTS.Rows(I)("Name") & " (" & Replace(DTS.Rows(I)("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I)("Y") & "", ",", ".") & ")", New Drawing.Font("Tahoma", 9), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(50, I * 15 + 155), SF)
            Next
            If cStratification.Checked Then
                PDF.DrawString("Stratification :", New Drawing.Font("Tahoma", 9, FontStyle.Bold), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(50, I * 15 + 160), SF)
                PDF.DrawString((New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"})(lsStratification.SelectedIndex), New Drawing.Font("Tahoma", 9), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(125, I * 15 + 160), SF)
            End If
        End If
        ' Without stations, the date range sits at y = 140, just under the project line.
        PDF.DrawString("Date Range :", New Drawing.Font("Tahoma", 9, FontStyle.Bold), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(50, IIf(HasS, I * 15 + IIf(cStratification.Checked, 180, 160), 140)), SF)
        ' A range whose two ends are equal prints only one date.
        PDF.DrawString(MinDate & IIf(MinDate = MaxDate, "", " to " & MaxDate), New Drawing.Font("Tahoma", 9), Drawing.Brushes.DarkSlateGray, New Drawing.PointF(117, IIf(HasS, I * 15 + IIf(cStratification.Checked, 180, 160), 140)), SF)

        ' With stations the first page holds the map; without them it holds the first one or two
        ' charts.
        If HasS Then
            PDF.DrawImage(Satellite, New Drawing.RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), Drawing.ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        Else
            PDF.DrawImage(Image(0), New Drawing.RectangleF(50, 200, 500, 325), Drawing.ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            If IG > 0 Then PDF.DrawImage(Image(1), New Drawing.RectangleF(50, 535, 500, 325), Drawing.ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        End If

        ' Charts go two per page at y = 75 and 450. For example, IG = 4 with no map gives charts 0
        ' and 1 on page one, then 2 and 3, then 4 alone.
        For I = IIf(HasS, 0, 2) To IG Step 2
            PDF.NewPage()
            PDF.DrawImage(Image(I), New Drawing.RectangleF(50, 75, 500, 325), Drawing.ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            If I < IG Then PDF.DrawImage(Image(I + 1), New Drawing.RectangleF(50, 450, 500, 325), Drawing.ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        Next

        Application.DoEvents()
        If System.IO.File.Exists(Report) Then System.IO.File.Delete(Report)
        PDF.Save(Report)

        wReport.Navigate(Report)
' Reached on success, cancel and error alike: disposes loaded bitmaps, deletes every chart JPG and
' re-enables the form.
L0:
        If Not IsNothing(Satellite) Then Satellite.Dispose()
        For I = 0 To IG
            If Flag Then Image(I).Dispose()
            System.IO.File.Delete(ADPath & "Report" & IIf(ReportM, "MT", "YT") & I & ".JPG")
        Next
        ' On cancel, the browser keeps the PDF only if it already points at Report; otherwise it
        ' is blanked.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
        Enable(True)
        Exit Sub
L1:
        ' Errors show their message and then run the same cleanup.
        MsgBox(Err.Description)
        GoTo L0
    End Sub
End Class
