' Builds a PDF range-plot report for one parameter, with one minimum/maximum chart per year or,
' when ReportM is set, per month. ViewReport checks the selection through HasID and HasReport.
' Then, for each period row of DTR, it queries grouped Min and Max values into DT and calls
' ViewGraph, which plots them and saves the chart as a numbered JPG. The JPGs are loaded and laid
' out in the PDF below a header block, the PDF is written to the Report path and shown in wReport,
' and the JPGs are deleted. ViewReport and ViewGraph share the fields I, IU, IG and RC, so
' ViewGraph relies on ViewReport setting them first.
Option Compare Text

Imports System.IO

Public Class fReportR
    Dim DT As New DataTable
    Dim DTR As New DataTable
    Dim DTS As New DataTable
    Dim Table As String
    Dim HasS As Boolean
    Dim Parameter As String
    Dim ParameterQ As String
    Dim Project As String
    Dim Station As String
    Dim FromQ As String
    Dim IDS As String
    ''' <summary>
    ''' Last row index that ViewGraph loops up to; it starts at -1, so a loop from 0 runs no rows
    ''' until GetData sets it.
    ''' </summary>
    Dim RC As Integer = -1
    Dim Report As String
    ''' <summary>
    ''' When True the report is built per month of DTR, otherwise per year; it chooses the layout,
    ''' file names, headers and query filter.
    ''' </summary>
    Public ReportM As Boolean
    ''' <summary>
    ''' Period index shared with ViewGraph, which reads DTR.Rows(I) for the chart header; ViewReport
    ''' later reuses it as a plain counter.
    ''' </summary>
    Dim I As Integer
    Dim I2 As Integer
    ''' <summary>
    ''' Index of the last saved chart image; ViewReport resets it to -1 and ViewGraph increments it
    ''' before each save, so images are numbered from 0.
    ''' </summary>
    Dim IG As Integer
    ''' <summary>
    ''' Selected time unit index; 0 means DT rows carry a Date column, any other value means they
    ''' carry Year and Month columns.
    ''' </summary>
    Dim IU As Byte

    Private Sub bClose_Click(sender As System.Object, e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bSave_Click(sender As System.Object, e As System.EventArgs) Handles bSave.Click
        ' There is nothing to save until ViewReport has written the report PDF.
        If Not File.Exists(Report) Then Exit Sub
        dSave.FileName = Parameter & " Range Plot " & IIf(ReportM, "Monthly", "Yearly") & " Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        If dSave.FileName = "" Then Exit Sub
        ' FileOk has already confirmed replacement, and File.Copy without an overwrite flag throws
        ' on an existing target, so the old file is removed first.
        If File.Exists(dSave.FileName) Then File.Delete(dSave.FileName)
        File.Copy(Report, dSave.FileName)
    End Sub

    Private Sub bView_Click(sender As System.Object, e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub dSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        ' Cancelling the event keeps the dialog open when the user answers No.
        If File.Exists(dSave.FileName) Then e.Cancel = MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No
    End Sub

    Private Sub fReportR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cleanup carries on past any file or disposal error so the form still closes.
        On Error Resume Next

        Application.DoEvents()

        ' Blanks the browser before the report PDF it displayed is deleted.
        wReport.Navigate("")
        If File.Exists(HTMLS) Then File.Delete(HTMLS)
        If File.Exists(Report) Then File.Delete(Report)

        DTR.Dispose()
        DTS.Dispose()
        DT.Dispose()

        Dispose()
    End Sub

    Private Sub fReportR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the shared Cancel flag, which ViewReport checks after each chart.
        If e.KeyChar = Chr(Keys.Escape) Then Cancel = True
    End Sub

    Private Sub fReportR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The monthly layout moves the second filter panel and enlarges the filter area.
        If ReportM Then
            pFilter2.Top = 209
            pFilter.Height = 276
        End If

        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddTimeUnit(lsTimeU, True, False)
        AddStratification(lsStratification)
        AddLine(lsLine)

        SetGraph(Me.Width, Me.Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)

        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1

        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height

        Graph.ChartArea.Size = New System.Drawing.Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)

        ' ReportMR.PDF for monthly or ReportYR.PDF for yearly, under ADPath; bSave, ViewReport and
        ' FormClosed all use this path.
        Report = ADPath & "Report" & IIf(ReportM, "MR", "YR") & ".PDF"
    End Sub

    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        ' The tree is rebuilt only while grouping is on.
        If cGroup.Checked Then mProcedure.ViewTree(TV, cGroup, lsGroup)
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

        If Flag Then
        Else
            ' Disabling clears the browser so the previous report is not shown while a new one is
            ' built.
            wReport.Navigate("")
            wReport.Visible = True
        End If
    End Sub

    Public Sub ViewGraph()
        Dim PF As PointF

        Graph.ChartGroups(0).ChartData(0).PointData.Clear()
        Graph.ChartGroups(0).ChartData(1).PointData.Clear()

        ' X values are days since the first row's period, so each chart starts at 0. Example: in
        ' monthly units, a March 2020 row after a first row of January 2020 gives 60.
        If IU = 0 Then
            For I2 = 0 To RC
                ' Rows with a null minimum are skipped for both series, which keeps the min and
                ' max points paired.
                If Not IsDBNull(DT.Rows(I2).Item("VMin")) Then
                    PF = New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")), DT.Rows(I2).Item("VMin"))
                    Graph.ChartGroups(0).ChartData(0).PointData.Add(PF)

                    PF = New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")), DT.Rows(I2).Item("VMax"))
                    Graph.ChartGroups(0).ChartData(1).PointData.Add(PF)
                End If
            Next
        Else
            For I2 = 0 To RC
                If Not IsDBNull(DT.Rows(I2).Item("VMin")) Then
                    PF = New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1)), DT.Rows(I2).Item("VMin"))
                    Graph.ChartGroups(0).ChartData(0).PointData.Add(PF)

                    PF = New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1)), DT.Rows(I2).Item("VMax"))
                    Graph.ChartGroups(0).ChartData(1).PointData.Add(PF)
                End If
            Next
        End If

        ' The header comes from the DTR row picked by the shared I, such as "March 2020" in
        ' monthly mode or "2020" in yearly mode.
        Graph.Header.Text = IIf(ReportM, MonthName(DTR.Rows(I).Item("Month"), False) & " ", "") & DTR.Rows(I).Item("Year")

        ViewTime(Graph, DT, lsTimeU, ReportM, True)

        ' Incremented before saving, so the first image after the reset to -1 is number 0,
        ' matching the indexes ViewReport loads.
        IG += 1

        ' Images are named ReportMT<n>.JPG or ReportYT<n>.JPG and are deleted again at the end of
        ' ViewReport.
        Graph.SaveImage(ADPath & "Report" & IIf(ReportM, "MT", "YT") & IG & ".JPG", System.Drawing.Imaging.ImageFormat.Jpeg)
    End Sub

    Public Sub ViewReport()
        Dim D1 As Date
        Dim D2 As Date

        ' Both checks must pass; after them the method uses Table, ParameterQ, FromQ, HasS and IDS
        ' as given to HasID, and DTR, D1 and D2 as given to HasReport.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, "", IDS, True) Then Exit Sub
        If Not HasReport(DTR, Table, FromQ, ReportM, D1, D2) Then Exit Sub

        On Error GoTo HasError

        Dim sDateF1 As String
        Dim sDateF2 As String
        Dim sWhere As String
        Dim sWhere2 As String

        Dim TC As System.Drawing.StringFormat

        Dim HTML() As Image

        ' Set only after every chart image is loaded, so cleanup touches HTML entries only when
        ' they exist, which is not the case after a cancel inside the chart loop.
        Dim IsSave As Boolean

        Dim HTMLS As Image

        IU = lsTimeU.SelectedIndex
        IG = -1

        sDateF1 = DateF1(IU, Table)
        sDateF2 = DateF2(IU, Table)

        ' Year and month filters use a function call when DBType is below 2 and an Extract
        ' expression otherwise; the period value is appended per DTR row in the loop.
        sWhere = " AND " & IIf(DBType < 2, "Year(" & Table & ".Date", "Extract(Year FROM" & Table & ".[Date]") & ") = "
        sWhere2 = " AND " & IIf(DBType < 2, "Month(" & Table & ".Date", "Extract(Month FROM" & Table & ".[Date]") & ") = "

        Enable(False)

        If HasS Then ViewSatellite(DTS, wReport, IDS)

        With Graph.ChartGroups(0)
            .ChartData(0).LineStyle.Pattern = IIf(cViewL.Checked, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
            .ChartData(0).FitType = lsLine.SelectedIndex
            .ChartData(0).FillStyle.Color1 = MiscColor(9)
            .ChartData(0).SymbolStyle.Shape = IIf(cViewP.Checked, C1.Win.C1Chart.LinePatternEnum.Dot, C1.Win.C1Chart.SymbolShapeEnum.None)
            .ChartData(0).SymbolStyle.Color = MiscColor(9)

            .ChartData(1).LineStyle.Pattern = IIf(cViewL.Checked, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
            .ChartData(1).FitType = lsLine.SelectedIndex
            .ChartData(1).FillStyle.Color1 = MiscColor(10)
            .ChartData(1).SymbolStyle.Shape = IIf(cViewP.Checked, C1.Win.C1Chart.LinePatternEnum.Dot, C1.Win.C1Chart.SymbolShapeEnum.None)
            .ChartData(1).SymbolStyle.Color = MiscColor(10)
        End With

        Graph.ChartLabels("Y").Text = Parameter & " (" & Mid(tvP.SelectedNode.Name, 4) & ")"

        TC = New System.Drawing.StringFormat

        TC.Alignment = StringAlignment.Center

        For I = 0 To DTR.Rows.Count - 1
            ' One query per period: grouped Min and Max of the parameter, filtered to that row's
            ' year and, in monthly mode, its month, ordered by the same date grouping.
            RC = GetData(DT, QSQL2("SELECT" & sDateF1 & ", Min(" & ParameterQ & ") AS VMin, Max(" & ParameterQ & ") AS VMax" & FromQ & sWhere & DTR.Rows(I).Item("Year") & IIf(ReportM, sWhere2 & DTR.Rows(I).Item("Month"), "") & " GROUP BY" & sDateF2 & "ORDER BY" & sDateF2), True)

            ViewGraph()

            Application.DoEvents()
            ' Cancel jumps straight to cleanup and skips the PDF; the images saved so far are
            ' still deleted.
            If Cancel Then GoTo L1

            ' Progress is the fraction of periods done; for example, 2 of 4 periods with a maximum
            ' of 100 gives 50.
            fMain.rProgress.Value = CInt(((I + 1) / DTR.Rows.Count) * fMain.rProgress.Maximum)
        Next

        ' IG is the last image index, so this allocates IG + 1 slots.
        ReDim HTML(IG)

        For I = 0 To IG
            HTML(I) = Image.FromFile(ADPath & "Report" & IIf(ReportM, "MT", "YT") & I & ".JPG")
        Next

        IsSave = True

        If HasS Then
            SaveSatellite(sReport, CreateGraphics())
            HTMLS = Image.FromFile(ADPath & "Satellite.JPG")
        End If

        PDF.Clear()
        PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), TC)
        PDF.DrawString(Parameter & " Range Plot " & IIf(ReportM, "Monthly", "Yearly") & " Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), TC)

        TC.Alignment = StringAlignment.Near

        PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), TC)
        PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), TC)

        If HasS Then
            PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), TC)
            For I = 0 To DTS.Rows.Count - 1
                PDF.DrawString(I + 1 & ". " & DTS.Rows(I).Item("Name") & " (" & Replace(DTS.Rows(I).Item("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I).Item("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), TC)
            Next

            If cStratification.Checked Then
                PDF.DrawString("Stratification :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), TC)
                ' Maps the stratification index to its layer name, which relies on the index being
                ' 0 to 3.
                PDF.DrawString((New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"})(lsStratification.SelectedIndex), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, I * 15 + 160), TC)
            End If
        End If

        PDF.DrawString("Date Range :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, IIf(HasS, (I * 15) + IIf(cStratification.Checked, 180, 160), 140)), TC)
        ' Shows a single date when both ends of the range are equal.
        PDF.DrawString(D1 & IIf(D1 = D2, "", " to " & D2), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(117, IIf(HasS, (I * 15) + IIf(cStratification.Checked, 180, 160), 140)), TC)

        ' With stations the first page holds the map; otherwise it holds the first chart and, if
        ' there is one, the second.
        If HasS Then
            PDF.DrawImage(HTMLS, New RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        Else
            PDF.DrawImage(HTML(0), New RectangleF(50, 200, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            If IG > 0 Then PDF.DrawImage(HTML(1), New RectangleF(50, 535, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        End If

        ' Two charts go on each further page, starting at image 0 with the map or at image 2
        ' without it. The extra I += 1 plus the loop step advances by two; for example, IG = 4
        ' without stations gives a page with charts 2 and 3, then one with chart 4.
        For I = IIf(HasS, 0, 2) To IG
            PDF.NewPage()
            PDF.DrawImage(HTML(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            If I < IG Then PDF.DrawImage(HTML(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)

            I += 1
        Next

        Application.DoEvents()

        ' Removes any earlier report before saving.
        If File.Exists(Report) Then File.Delete(Report)
        PDF.Save(Report)

        wReport.Navigate(Report)

L1:
        ' Image.FromFile keeps its file locked until disposed, so images must be released before
        ' the JPG files are deleted.
        If Not IsNothing(HTMLS) Then HTMLS.Dispose()
        For I = 0 To IG
            If IsSave Then HTML(I).Dispose()
            File.Delete(ADPath & "Report" & IIf(ReportM, "MT", "YT") & I & ".JPG")
        Next

        ' After a cancel, the browser keeps a report it is already showing and is blanked
        ' otherwise.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))

        Enable(True)
        Exit Sub

HasError:
        ' Errors are shown and then run through the same cleanup, so the images are released and
        ' the controls are enabled again.
        MsgBox(Err.Description)
        GoTo L1
    End Sub
End Class
