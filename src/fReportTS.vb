Option Compare Text
Option Explicit On
Imports C1.C1Pdf
Imports System.IO
Imports C1.Win.C1Chart
Imports System.Drawing.Drawing2D

Public Class fReportTS
    Private DT As New DataTable
    Private DTR As New DataTable
    Private DTS As New DataTable
    Private Table As String
    Private Parameter As String
    Private ParameterQ As String
    Private ParameterC As System.Drawing.Color = DefaultColor
    Private HasS As Boolean
    Private Project As String
    Private Station As String
    Private FromQ As String
    Private IDS As String
    ''' <summary>
    ''' Temporary PDF under ADPath that holds the latest report. It is deleted when the form closes.
    ''' </summary>
    Private Report As String = ADPath & "ReportYTS.PDF"
    ''' <summary>
    ''' Also read by ViewGraph as the current row of DTR, so ViewGraph only works while ViewReport's
    ''' year loop is running.
    ''' </summary>
    Private I As Integer '1st Counter
    Private I2 As Integer '2nd Counter
    ''' <summary>
    ''' Index of the selected time unit. 0 returns a Day column per row; 1 plots monthly averages at
    ''' mid-month.
    ''' </summary>
    Private IU As Byte
    ''' <summary>
    ''' Index of the last chart image saved. It is reset to -1 for each report and incremented
    ''' before each save, so the first image is ReportYTS0.JPG.
    ''' </summary>
    Private IG As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        dSave.FileName = Parameter & " Seasonal Trend Yearly Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Report only exists once a report has been generated.
        If dSave.FileName = "" OrElse Not File.Exists(Report) Then Exit Sub

        ' File.Copy without overwrite fails on an existing target, so the file is removed first;
        ' dSave_FileOk has already asked the user to confirm.
        If File.Exists(dSave.FileName) = True Then File.Delete(dSave.FileName)
        File.Copy(Report, dSave.FileName)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub dSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        If File.Exists(dSave.FileName) = True Then
            ' Answering No keeps the dialog open so another name can be chosen.
            e.Cancel = MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No
        End If
    End Sub

    Private Sub fReportTS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored so every later cleanup step still runs.
        On Error Resume Next

        Application.DoEvents()

        ' Moves the browser off the report before the files it may be showing are deleted.
        wReport.Navigate("")
        If File.Exists(HTMLS) = True Then File.Delete(HTMLS)
        If File.Exists(Report) = True Then File.Delete(Report)
        DTR.Dispose()
        DTS.Dispose()
        DT.Dispose()

        Me.Dispose()
    End Sub

    Private Sub fReportTS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the Cancel flag that ViewReport checks after each year.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub

    Private Sub fReportTS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddTimeUnit(lsTimeU, True, False)
        AddStratification(lsStratification)
        SetGraph(Me.Width, Me.Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)

        ' Offers polynomial degrees 1 to 10; index 1 preselects degree 2.
        For I = 1 To 10
            lsDegree.AddItem(I)
        Next
        lsDegree.SelectedIndex = 1

        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y + 5)
    End Sub

    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked = True Then ViewTree(TV, cGroup, lsGroup)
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

        If Flag = False Then
            wReport.Navigate("")
            wReport.Visible = True
        End If
    End Sub

    Public Sub ViewGraph()
        Graph.ChartGroups(0).ChartData(0).PointData.Clear()
        If cTimeU.Checked = True And IU = 1 Then
            For I2 = 0 To DT.Rows.Count - 1
                If IsDBNull(DT.Rows(I2).Item(Parameter)) = False Then
                    ' Offsets are the leap-year day counts at each month start. Monthly points sit
                    ' at offset + 15, so March plots at 60 + 15 = 75.
                    Dim tmpDate As New PointF(New Integer() {0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(DT.Rows(I2).Item("Month") - 1) + 15, DT.Rows(I2).Item(Parameter))
                    Graph.ChartGroups(0).ChartData(0).PointData.Add(tmpDate)
                End If
            Next
        Else
            For I2 = 0 To DT.Rows.Count - 1
                If IsDBNull(DT.Rows(I2).Item(Parameter)) = False Then
                    ' X is the zero-based day of year in leap-year numbering. For example, 1 March
                    ' gives 60 + 1 - 1 = 60.
                    Dim tmpDate As New PointF(New Integer() {0, 31, 60, 91, 121, 152, 182, 213, 244, 274, 305, 335}(DT.Rows(I2).Item("Month") - 1) + DT.Rows(I2).Item("Day") - 1, DT.Rows(I2).Item(Parameter))
                    Graph.ChartGroups(0).ChartData(0).PointData.Add(tmpDate)
                End If
            Next
        End If

        Graph.GetImage()
        Graph.Header.Text = DTR.Rows(I).Item("Year")
        Graph.ChartLabels("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"
        ' The Y label is rotated, so its width is its vertical extent; this centres it along the
        ' plot area's height.
        Graph.ChartLabels("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2
        ViewTrend(Graph, lsDegree)

        ' Incremented before saving, so IG always equals the index of the newest file.
        IG += 1
        Graph.SaveImage(ADPath & "ReportYTS" & CStr(IG) & ".JPG", System.Drawing.Imaging.ImageFormat.Jpeg)
    End Sub

    Public Sub ViewReport()
        Dim StartDate As Date
        Dim EndDate As Date

        Dim DF1 As String 'Date function 1
        Dim DF2 As String 'Date function 2
        Dim DP As String 'Date part
        Dim DC As String 'Date condition
        Dim DLRow As String

        Dim ReportP As Image
        Dim ReportS() As Image

        If HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, _
                Table, 0, Parameter, ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", IDS, True) = False _
                Then Exit Sub
        ' Fills DTR with one row per year and sets StartDate and EndDate, which are printed in the
        ' header.
        If HasReport(DTR, Table, FromQ, False, StartDate, EndDate) = False Then Exit Sub
        ' Any later error goes to MyErr, which shows the message and then runs the same cleanup as
        ' a cancel.
        On Error GoTo MyErr

        IU = lsTimeU.SelectedIndex
        ' Starting at -1 means that if no chart is saved, the image loops below run zero times.
        IG = -1
        DF1 = DateF1(IU, Table)
        DF2 = DateF2(IU, Table)
        ' Year filter fragment. DBType below 2 uses Year(); other types use Extract.
        DC = " AND " & IIf(DBType < 2, "Year(" & Table & ".Date", "Extract(Year FROM" & Table & ".[Date]") & ") = "
        DP = IIf(DBType < 2, " Month(" & Table & ".[Date]) ", " Extract(Month FROM" & Table & ".[Date]) ")
        DLRow = IIf(DBType < 2, ", Day(" & Table & ".[Date]) ", ", Extract(Day FROM" & Table & ".[Date]) ")

        Enable(False)
        If HasS = True Then ViewSatellite(DTS, wReport, IDS)

        Graph.ChartGroups(0).ChartData(0).SymbolStyle.Size = IIf(cTimeU.Checked = True, 5, 4)
        Graph.ChartGroups(0).ChartData(0).SymbolStyle.Color = ParameterC
        Graph.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)

        Dim Format As System.Drawing.StringFormat = New System.Drawing.StringFormat() 'Center Aligment
        Format.Alignment = StringAlignment.Center

        For I = 0 To DTR.Rows.Count - 1
            If cTimeU.Checked = True Then
                ' Averaged query. With IU 0 it groups by full date and orders by month then day;
                ' otherwise it groups by year and month. The Mid call cuts " AND " and ") = " off
                ' DC, leaving for example "Year(Table.Date" plus a closing parenthesis, which
                ' gives the year expression.
                GetData(DT, QSQL2("SELECT" & DP & "AS [Month]" & IIf(IU = 0, DLRow & "AS [Day]", "") & ", Round(Avg(" & ParameterQ & "), 4) AS [" & Parameter & "]" & FromQ & DC & DTR.Rows(I).Item("Year") & " GROUP BY " & IIf(IU = 0, Table & ".[Date]", Mid(DC, 6, Len(DC) - 8) & "," & DP) & "ORDER BY" & DP & IIf(IU = 0, DLRow, "")), True)
            Else
                ' Unaveraged query that returns every value for the year with its month and day.
                GetData(DT, QSQL2("SELECT" & DP & "AS [Month]" & DLRow & "AS [Day], " & ParameterQ & " AS [" & Parameter & "]" & FromQ & DC & DTR.Rows(I).Item("Year") & " ORDER BY" & DP & DLRow), True)
            End If

            ViewGraph()

            Application.DoEvents()
            ' A cancel skips building the PDF and goes straight to deleting images and re-enabling
            ' the form.
            If Cancel = True Then GoTo CancelReport

            fMain.rProgress.Value = ((I + 1) / (DTR.Rows.Count)) * fMain.rProgress.Maximum
        Next

        ' One slot for each saved chart, from 0 to IG.
        ReDim ReportS(IG)
        For I = 0 To IG
            ReportS(I) = Bitmap.FromFile(ADPath & "ReportYTS" & CStr(I) & ".JPG")
        Next

        If HasS = True Then
            SaveSatellite(sReport, Me.CreateGraphics)
            ReportP = Bitmap.FromFile(ADPath & "Satellite.JPG")
        End If

        'Create the PDF file:
        PDF.Clear()

        'Write Header
        PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), Format)
        PDF.DrawString(Parameter & " Seasonal Trend Yearly Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), Format)
        ' Only the two title lines are centred; the remaining text is left-aligned.
        Format.Alignment = StringAlignment.Near

        'Write Project
        PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), Format)
        PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), Format)

        'Write Station
        If HasS = True Then
            PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), Format)
            For I = 0 To DTS.Rows.Count - 1
                ' Coordinates are written with dots even where the locale formats decimals with
                ' commas.
                PDF.DrawString(CStr(I + 1) & ". " & DTS.Rows(I).Item("Name") & " (" & Replace(DTS.Rows(I).Item("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I).Item("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), Format)
            Next
            If cStratification.Checked = True Then
                PDF.DrawString("Stratification :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), Format)
                PDF.DrawString(New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, I * 15 + 160), Format)
            End If
        End If

        'Write Date
        PDF.DrawString("Date Range :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, IIf(HasS = True, I * 15 + IIf(cStratification.Checked = True, 180, 160), 140)), Format)
        ' Uses the same vertical position as the "Date Range" label, which depends on the station
        ' list and stratification line.
        PDF.DrawString(StartDate & IIf(StartDate = EndDate, "", " to " & EndDate), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(117, IIf(HasS = True, I * 15 + IIf(cStratification.Checked = True, 180, 160), 140)), Format)

        'Write Graph
        If HasS = True Then
            ' The map fills the rest of page one, so every chart goes on later pages, starting
            ' with chart 0.
            PDF.DrawImage(ReportP, New RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        Else
            ' Without a map, page one holds charts 0 and 1, so the paging loop below starts at
            ' chart 2.
            PDF.DrawImage(ReportS(0), New RectangleF(50, 200, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
            If IG > 0 Then
                PDF.DrawImage(ReportS(1), New RectangleF(50, 535, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
            End If
        End If
        ' Places two charts per new page. The I < IG check handles an odd last chart.
        For I = IIf(HasS = True, 0, 2) To IG Step 2
            PDF.NewPage()
            PDF.DrawImage(ReportS(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
            If I < IG Then PDF.DrawImage(ReportS(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        Next

        Application.DoEvents()

        ' Removes the previous report before saving the new one under the same name.
        If File.Exists(Report) = True Then File.Delete(Report)
        PDF.Save(Report)
        wReport.Navigate(Report)

CancelReport:
        ' Reached on success, on cancel and after an error. It releases the loaded images and
        ' deletes their JPEG files.
        If Not IsNothing(ReportP) Then ReportP.Dispose()
        For I = 0 To IG
            If ReportS IsNot Nothing Then ReportS(I).Dispose()
            File.Delete(ADPath & "ReportYTS" & CStr(I) & ".JPG")
        Next

        ' On cancel, the browser keeps showing the previous report if it had one loaded; otherwise
        ' it is cleared.
        If Cancel = True Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))

        Enable(True)
        Exit Sub

MyErr:
        ' Shows the error and then jumps back to cleanup, so the form is always re-enabled.
        MsgBox(Err.Description)
        GoTo CancelReport
    End Sub
End Class
