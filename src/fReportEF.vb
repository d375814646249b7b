Option Compare Text

Imports C1.C1Pdf
Imports C1.Win.C1Chart
Imports C1.Win.C1List
Imports Microsoft.VisualBasic.PowerPacks
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms
Public Class fReportEF
    ''' <summary>
    ''' DT is reused for the category lookup, the unit lookup and each period's query, and ViewGraph
    ''' plots whatever it holds last.
    ''' </summary>
    Dim DT As New DataTable
    Dim DTR As New DataTable
    Dim DTS As New DataTable
    Dim Table As String
    Dim CategoryID As Integer
    Dim ParameterQ As String, ParameterC As Color = DefaultColor
    Dim HasS As Boolean, Project As String, Station As String
    Dim FromQ, IDS As String, RC As Integer = -1
    Dim Report As String, I, I2, IG As Integer, IU As Byte
    Public ReportM As Boolean
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager" : Close()
    End Sub
    Private Sub bSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSave.Click
        dSave.FileName = CStr(Tag & IIf(ReportM, " Monthly", " Yearly") & " Report") : If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Report exists only after ViewReport has saved it, so saving before a view does nothing.
        If dSave.FileName = "" OrElse Not File.Exists(Report) Then Exit Sub
        ' Overwriting was already confirmed in dSave_FileOk, and the old file is deleted because
        ' File.Copy without an overwrite flag fails on an existing destination.
        If File.Exists(dSave.FileName) Then File.Delete(dSave.FileName)
        File.Copy(Report, dSave.FileName)
    End Sub
    Private Sub bView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bView.Click
        ViewReport()
    End Sub
    Private Sub cViewL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cViewL.CheckedChanged
        Graph.ChartGroups(0).ChartData.SeriesList(0).LineStyle.Pattern = CType(IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None), LinePatternEnum)
    End Sub
    Private Sub cViewP_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cViewP.CheckedChanged
        Graph.ChartGroups(0).ChartData.SeriesList(0).SymbolStyle.Shape = CType(IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None), SymbolShapeEnum)
    End Sub
    Private Sub cGroup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub
    Private Sub dSave_FileOk(ByVal sender As Object, ByVal e As CancelEventArgs) Handles dSave.FileOk
        ' Cancelling the event keeps the dialog open when the user declines to replace the file.
        If File.Exists(dSave.FileName) Then e.Cancel = (MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No)
    End Sub
    Private Sub fReportEF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored so cleanup continues, and the browser navigates away from the PDF
        ' before the files are deleted.
        On Error Resume Next : Application.DoEvents() : wReport.Navigate("")
        If File.Exists(HTMLS) Then File.Delete(HTMLS)
        If File.Exists(Report) Then File.Delete(Report)
        DTR.Dispose() : DTS.Dispose() : DT.Dispose() : Dispose()
    End Sub
    Private Sub fReportEF_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape only sets Cancel; ViewReport polls it after DoEvents in its period loop.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub
    Private Sub fReportEF_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Requires at least one Category row named Tag, since Rows(0) is read next.
        GetData(DT, QSQL("SELECT * FROM Category WHERE Name = """ & Tag & """"), True)
        CategoryID = CInt(DT.Rows(0).Item("ID")) : HasS = CStr(DT.Rows(0).Item("ColumnS") & "") <> ""
        Table = " [" & Tag & "]"
        ' The path takes the first character of Tag; for example, a monthly report for Tag "Flow"
        ' becomes ADPath & "ReportMF.PDF".
        Report = ADPath + "Report" & IIf(ReportM, "M", "Y") & Mid(CStr(Tag), 1, 1) & ".PDF"
        GetData(DT, QSQL("SELECT" & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & " FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryD.Name = """ & Tag & """ AND CategoryID = " & CategoryID), True)
        Graph.ChartLabels("Y").Text = Tag & " (" & DT.Rows(0).Item("Unit") & ")" : DT.Clear()
        ' When ColumnS is non-empty, the group checkbox and list are shown and the tree is moved
        ' down to make room; otherwise a plain tree is built.
        If HasS Then AddGroup(lsGroup) : ViewTree(TV, cGroup, lsGroup, Table, True) : cGroup.Visible = True : lsGroup.Visible = True : sTV.Top = 37 : TV.Top = 39 Else ViewTree(TV, Table)
        If ReportM Then pFilter2.Top = 45 : pFilter.Height = 85
        AddTimeUnit(lsTimeU, True, False) : AddLine(lsLine) : SetGraph(Width, Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose) : sTV.Height += 4 : TV.Height += 4 : pReport.Width = sReport.Width - 1 : pReport.Height = sReport.Height - 1 : wReport.Width = sReport.Width - 1 : wReport.Height = sReport.Height : Graph.ChartArea.Size = New Size((Graph.Width - Graph.ChartArea.Location.X + 5), (Graph.Height - Graph.ChartArea.Location.Y - 14))
    End Sub
    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup, Table, True)
    End Sub
    Private Sub lsLine_Change(ByVal sender As Object, ByVal e As EventArgs) Handles lsLine.Change
        ' The selected index is cast straight to FitTypeEnum, so lsLine's item order must match
        ' the enum's order.
        Graph.ChartGroups(0).ChartData.SeriesList(0).FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
    End Sub
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag : lsGroup.Enabled = Flag : TV.Enabled = Flag : pFilter.Enabled = Flag
        bView.Enabled = Flag : bSave.Enabled = Flag : bClose.Enabled = Flag : mProcedure.Enable(Flag, "Collecting Data")
        ' Disabling also clears and shows wReport, so the previous PDF is not displayed during
        ' collection.
        If Flag Then Exit Sub
        wReport.Navigate("") : wReport.Visible = True
    End Sub
    Public Sub ViewGraph()
        RC = DT.Rows.Count - 1
        With Graph.ChartGroups(0).ChartData(0) : .PointData.Clear()
            ' X values are day offsets from the first row's date. For example, rows dated Jan 1
            ' and Jan 15 plot at x=0 and x=14. Rows with null values are skipped, but the first
            ' row still sets the origin.
            If IU = 0 Then
                I2 = 0
                Do While I2 <= RC
                    If Not IsDBNull(DT.Rows(I2).Item(Tag)) Then .PointData.Add(New PointF(DateDiff("d", CDate(DT.Rows(0).Item("Date")), CDate(DT.Rows(I2).Item("Date")), FirstDayOfWeek.Sunday), CType(DT.Rows(I2).Item(Tag), Single)))
                    I2 += 1
                Loop
            Else
                I2 = 0
                Do While I2 <= RC
                    ' Each row is placed at the first day of its Year and Month. For example, 2020
                    ' months 1 and 3 give x=0 and x=60, because January has 31 days and February
                    ' 2020 has 29.
                    If Not IsDBNull(DT.Rows(I2).Item(Tag)) Then .PointData.Add(New PointF(DateDiff("d", DateSerial(CType(DT.Rows(0).Item("Year"), Integer), CType(DT.Rows(0).Item("Month"), Integer), 1), DateSerial(CType(DT.Rows(I2).Item("Year"), Integer), CType(DT.Rows(I2).Item("Month"), Integer), 1), FirstDayOfWeek.Sunday), CType(DT.Rows(I2).Item(Tag), Single)))
                    I2 += 1
                Loop
            End If
        End With : ViewTime(Graph, DT, lsTimeU, ReportM, True) : Graph.Header.Text = IIf(ReportM, MonthName(CType(DTR.Rows(I).Item("Month"), Integer), False) & " ", "") & DTR.Rows(I).Item("Year") : IG += 1 : Graph.SaveImage(ADPath + "Report" & IIf(ReportM, "M", "Y") & Mid(CStr(Tag), 1, 1) & IG & ".JPG", ImageFormat.Jpeg)
    End Sub
    Public Sub ViewReport()
        Dim DateF, DateT As Date, DateQ1, DateQ2, DateWhereY, DateWhereM As String, ImageSat As Image, Images() As Image, B As Boolean
        If Not HasID(TV, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, CategoryID, CStr(Tag), ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", IDS, True) Then Exit Sub
        If Not HasReport(DTR, Table, FromQ, ReportM, DateF, DateT) Then Exit Sub
        ' DBType below 2 uses Year()/Month() functions and other values use Extract syntax. IG is
        ' reset so image numbering restarts for each report.
        On Error GoTo Exception : IU = CByte(lsTimeU.SelectedIndex) : IG = -1 : DateQ1 = DateF1(IU, "") : DateQ2 = DateF2(IU, "") : DateWhereY = " AND " & CType(IIf(DBType < 2, "Year(" & Table & ".Date", "Extract(Year FROM" & Table & ".[Date]"), String) & ") = " : DateWhereM = " AND " & CType(IIf(DBType < 2, "Month(" & Table & ".Date", "Extract(Month FROM" & Table & ".[Date]"), String) & ") = "
        Graph.ChartGroups(0).ChartData(0).FillStyle.Color1 = ParameterC : Graph.ChartGroups(0).ChartData(0).SymbolStyle.Color = ParameterC : Enable(False)
        If HasS Then ViewSatellite(DTS, wReport, IDS)
        Dim FF As New StringFormat() : FF.Alignment = StringAlignment.Center
        I = 0
        Do While I <= DTR.Rows.Count - 1
            ' Per DTR row, the query filters by year, and also by month for monthly reports. It
            ' averages the parameter rounded to 4 places and aliases the result as the table name,
            ' so ViewGraph can read it by Tag.
            GetData(DT, "SELECT " & DateQ1 & ", Round(Avg(" & ParameterQ & "), 4) AS" & Table & FromQ & DateWhereY & DTR.Rows(I).Item("Year") & IIf(ReportM, DateWhereM & DTR.Rows(I).Item("Month"), "") & " GROUP BY" & DateQ2 & "ORDER BY" & DateQ2, True)
            ' On cancel, the jump skips loading images and building the PDF; B stays False, so
            ' cleanup only deletes the JPEGs.
            ViewGraph() : Application.DoEvents() : If Cancel Then GoTo Exit1
            ' For example, after the 3rd of 12 periods with a maximum of 100, the bar reaches 25.
            fMain.rProgress.Value = CInt(((I + 1) / DTR.Rows.Count) * fMain.rProgress.Maximum)
            I += 1
        Loop
        ' IG+1 slots hold one image per saved JPEG; B is set True after all are loaded, so cleanup
        ' disposes them only then.
        ReDim Images(IG) : I = 0
        Do While I <= IG
            Images(I) = Image.FromFile(ADPath + "Report" & IIf(ReportM, "M", "Y") & Mid(CStr(Tag), 1, 1) & I & ".JPG")
            I += 1
        Loop : B = True
        If HasS Then SaveSatellite(sReport, CreateGraphics()) : ImageSat = Image.FromFile(ADPath + "Satellite.JPG")
        PDF.Clear() : PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12.0!, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), FF) : PDF.DrawString(CStr(Tag & IIf(ReportM, " Monthly", " Yearly") & " Report"), New Font("Tahoma", 16.0!), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), FF) : FF.Alignment = StringAlignment.Near
        PDF.DrawString("Project Name :", New Font("Tahoma", 9.0!, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), FF) : PDF.DrawString(Project, New Font("Tahoma", 9.0!), Brushes.DarkSlateGray, New PointF(125, 120), FF)
        If HasS Then
            PDF.DrawString("Station List :", New Font("Tahoma", 9.0!, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), FF) : I = 0
            Do While I <= DTS.Rows.Count - 1
                ' Commas in coordinates become periods; rows sit 15 points apart from y=155.
                PDF.DrawString((I + 1) & ". " & DTS.Rows(I).Item("Name") & " (" & Replace(DTS.Rows(I).Item("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I).Item("Y") & "", ",", ".") & ")", New Font("Tahoma", 9.0!), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), FF) : I += 1
            Loop
        End If
        PDF.DrawString("Date Range :", New Font("Tahoma", 9.0!, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, CType(IIf(HasS, I * 15 + 160, 140), Single)), FF) : PDF.DrawString(CStr(DateF & IIf(DateF = DateT, "", " to " & DateT)), New Font("Tahoma", 9.0!), Brushes.DarkSlateGray, New PointF(117, CType(IIf(HasS, I * 15 + 160, 140), Single)), FF)
        If HasS Then
            PDF.DrawImage(ImageSat, New RectangleF(50, MapTop(PDF, I * 15 + 200), 500, 500), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        Else
            ' Without a map, the first page holds the first two charts, which is why the page loop
            ' below starts at index 2.
            PDF.DrawImage(Images(0), New RectangleF(50, 190, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale) : If IG > 0 Then PDF.DrawImage(Images(1), New RectangleF(50, 525, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        End If
        ' With a map, every chart goes on later pages, two per page at y=75 and y=450, and an odd
        ' last chart sits alone.
        I = CType(IIf(HasS, 0, 2), Integer)
        Do While I <= IG
            PDF.NewPage() : PDF.DrawImage(Images(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
            If I < IG Then PDF.DrawImage(Images(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
            I += 2
        Loop : Application.DoEvents() : If File.Exists(Report) Then File.Delete(Report)
        PDF.Save(Report) : wReport.Navigate(Report)
' Exit1 is reached on success, cancel and error alike, and removes JPEGs 0 to IG.
Exit1: I = 0 : If Not IsNothing(ImageSat) Then ImageSat.Dispose()
        Do While I <= IG
            If B Then Images(I).Dispose()
            File.Delete(ADPath + "Report" & IIf(ReportM, "M", "Y") & Mid(CStr(Tag), 1, 1) & I & ".JPG")
            I += 1
        Loop
        ' After a cancel, the view stays on the report if it is already shown, otherwise it is
        ' cleared.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
        Enable(True) : Exit Sub
' The error message is shown, then cleanup runs through Exit1 and the controls are re-enabled.
Exception: MsgBox(Err.Description) : GoTo Exit1
    End Sub
End Class
