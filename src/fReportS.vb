Option Compare Text

Public Class fReportS
    ''' <summary>
    ''' DT is reused for each query result, DTR holds one row per report period, and DTS holds the
    ''' stations. RC is the last row index that ViewGraph plots, M is the period's maximum field
    ''' depth, and Report is the path of the generated PDF.
    ''' </summary>
    Dim DT As New DataTable, DTR As New DataTable, DTS As New DataTable, Project As String, Station As String, ID As String, IDS As String, M As Single, RC As Integer = -1, Report As String
    ''' <summary>
    ''' True gives the monthly report and False the yearly one. This choice picks the file names,
    ''' the chart headers, the month filter and the filter panel layout.
    ''' </summary>
    Public ReportM As Boolean
    Dim I As Integer, I2 As Integer, IG As Integer, IU As Byte

    Private Sub bClose_Click(sender As System.Object, e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bSave_Click(sender As System.Object, e As System.EventArgs) Handles bSave.Click
        dSave.FileName = "Stratification " & IIf(ReportM = True, "Monthly", "Yearly") & " Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Returns without copying when no report has been generated yet, because the PDF only
        ' exists after ViewReport saves it.
        If dSave.FileName = "" OrElse Not IO.File.Exists(Report) Then Exit Sub
        ' The overwrite was already confirmed in dSave_FileOk, so the old file is removed here to
        ' let File.Copy succeed.
        If IO.File.Exists(dSave.FileName) = True Then _
        IO.File.Delete(dSave.FileName)
        IO.File.Copy(Report, dSave.FileName)
    End Sub

    Private Sub bView_Click(sender As System.Object, e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub dSave_FileOk(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        ' Answering No cancels the dialog's OK, so bSave_Click never reaches the copy.
        If IO.File.Exists(dSave.FileName) = True Then e.Cancel = MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No
    End Sub

    Private Sub fReportS_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored so that a file that cannot be deleted does not stop the form from
        ' closing.
        On Error Resume Next
        My.Application.DoEvents()
        ' Blanks the browser before the PDF it shows is deleted.
        wReport.Navigate("")
        If IO.File.Exists(HTMLS) = True Then IO.File.Delete(HTMLS)
        If IO.File.Exists(Report) = True Then IO.File.Delete(Report)
        DTR.Dispose()
        DTS.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fReportS_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Sets the shared Cancel flag, which ViewReport checks after each period once DoEvents
        ' lets this key event run.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub

    Private Sub fReportS_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        If ReportM = True Then
            ' The monthly layout moves the second filter panel up and shrinks the first one.
            pFilter2.Top = 45 : pFilter.Height = 85
        End If
        AddGroup(lsGroup) : ViewTree(TV, cGroup, lsGroup) : AddTimeUnit(lsTimeU, True, False) : AddLine(lsLine)
        SetGraph(Me.Width, Me.Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)
        sTV.Height = sReport.Height - sTV.Top - pFilter.Height + 5 : TV.Height = sTV.Height - 3
        Graph2.Width = Graph.Width : Graph2.Height = Graph.Height

        pReport.Width = sReport.Width - 1 : pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1 : wReport.Height = sReport.Height

        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)
        Graph2.ChartArea.Size = New Size(Graph2.Width - Graph2.ChartArea.Location.X + 5, Graph2.Height - Graph2.ChartArea.Location.Y - 14)

        Graph2.ChartLabels("X").AttachMethodData.Y = sReport.Height - 19
        ' The PDF path has a separate name for monthly (MS) and yearly (YS) reports, and it is
        ' deleted when the form closes.
        Report = ADPath & "Report" & IIf(ReportM = True, "MS", "YS") & ".PDF"
    End Sub

    Private Sub lsGroup_Change(sender As Object, e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked = True Then ViewTree(TV, cGroup, lsGroup)
    End Sub

    Public Sub Enable(Flag As Boolean)
        cGroup.Enabled = Flag : lsGroup.Enabled = Flag : TV.Enabled = Flag : pFilter.Enabled = Flag
        bView.Enabled = Flag : bSave.Enabled = Flag : bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Collecting Data")
        ' When the form is disabled for a run, the browser is blanked and shown.
        If Flag = True Then Exit Sub
        wReport.Navigate("") : wReport.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the WHERE fragments ID, for Metalimnion joined to Station, and IDS, for the Station
    ''' table alone. It also builds the project and station name lists and returns False if nothing
    ''' is selected.
    ''' </summary>
    Function HasID() As Boolean
        Dim Pro As String, Sta As String
        ID = "" : IDS = ""
        For I = 0 To TV.Nodes.Count - 1
            ' In group mode every project node is taken with all its stations, and the filter
            ' comes from the group instead of node IDs.
            If cGroup.Checked = True Or TV.Nodes(I).Checked = True Then
                Pro = Pro & ", " & TV.Nodes(I).Text
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    Sta = Sta & ", " & TV.Nodes(I).Nodes(I2).Text
                Next
                If cGroup.Checked = False Then
                    ' Mid(...,2) drops the first character of the node name, so a node named "P3"
                    ' adds " OR Station.ProjectID = 3".
                    ID = ID & " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                    IDS = IDS & " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                End If
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked = True Then
                        ' Padding both sides with ", " matches whole names only, so a project with
                        ' several checked stations is listed once.
                        If InStr(Pro & ", ", ", " & TV.Nodes(I).Text & ", ") = 0 Then _
                        Pro = Pro & ", " & TV.Nodes(I).Text
                        Sta = Sta & ", " & TV.Nodes(I).Nodes(I2).Text
                        ID = ID & " OR Metalimnion.StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                        IDS = IDS & " OR ID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next
        ' Mid(...,5) strips the leading " OR ". With nothing selected the result is "()", which is
        ' the empty case tested below.
        ID = IIf(cGroup.Checked = True, QSQL("Station.[Group] = """ & lsGroup.Text & """"), "(" & Mid(ID, 5) & ")")
        IDS = IIf(cGroup.Checked = True, QSQL("[Group] = """ & lsGroup.Text & """"), "(" & Mid(IDS, 5) & ")")
        HasID = ID <> "()"

        If HasID = False Then
            MsgBox("Please select project or station.", MsgBoxStyle.Exclamation) : TV.Select() : Exit Function
        End If

        ' Mid(...,3) removes the leading ", " from each name list.
        Project = Mid(Pro, 3) : Station = Mid(Sta, 3)
        If cRangeD.Checked = True Then
            ' Pro is reused as a temporary here; the date column is qualified because ID is used
            ' in joined queries.
            Pro = Replace(DateRange(lsDate1.Value, lsDate2.Value), "[Date]", "Metalimnion.[Date]")
            If Pro <> "" Then ID = ID & " AND" & Pro
        End If
    End Function

    Sub ViewGraph()
        ' Graph has four series and Graph2 has three, so only the first three are cleared on
        ' Graph2.
        For I2 = 0 To 3 : Graph.ChartGroups(0).ChartData(I2).PointData.Clear() : If I2 < 3 Then Graph2.ChartGroups(0).ChartData.SeriesList(I2).PointData.Clear()
        Next
        For I2 = 0 To RC
            ' X is days from the first row. For averaged periods it counts from the first of each
            ' month, so January to March of a non-leap year gives 59. It is kept in a local I, as
            ' the form's I is the period counter read below.
            Dim I As Integer
            If IU = 0 Then I = DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I2).Item("Date")) Else _
            I = DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I2).Item("Year"), DT.Rows(I2).Item("Month"), 1))
            Dim D1 As Single = DT.Rows(I2).Item("Depth1"), D2 As Single = DT.Rows(I2).Item("Depth2")
            ' Depth values of 0 or less are treated as missing and are not plotted.
            If D1 > 0 Then
                Graph.ChartGroups(0).ChartData(0).PointData.Add(New PointF(I, D1))
                Graph2.ChartGroups(0).ChartData(0).PointData.Add(New PointF(I, D1))
            End If
            If D1 > 0 And D2 > 0 Then
                ' Graph plots the layer thickness D2 - D1, while Graph2 plots D2 itself. For
                ' example, M = 12, D1 = 3, D2 = 5 gives 3, 2 and 7, which add up to M.
                Graph.ChartGroups(0).ChartData(1).PointData.Add(New PointF(I, D2 - D1))
                Graph2.ChartGroups(0).ChartData(1).PointData.Add(New PointF(I, D2))
            End If
            ' Rows without both depths put the remaining depth into series 3 instead of 2. With D2
            ' = 0 that value is M itself.
            Graph.ChartGroups(0).ChartData(IIf(D1 > 0 And D2 > 0, 2, 3)).PointData.Add(New PointF(I, M - D2))
            Graph2.ChartGroups(0).ChartData(2).PointData.Add(New PointF(I, DT.Rows(I2).Item("DepthM")))
        Next

        ' Both Y axes end at the period's maximum field depth M.
        Graph.ChartArea.AxisY.Max = M : Graph2.ChartArea.AxisY.Max = M
        ViewTime2(Graph, DT, lsTimeU, ReportM)
        ViewTime(Graph2, DT, lsTimeU, ReportM, True)
        ' A lone X label is shifted left by half a unit.
        If Graph.ChartArea.AxisX.ValueLabels.Count = 1 Then Graph.ChartArea.AxisX.ValueLabels(0).NumericValue -= 0.5
        ' The header takes its month and year from the current period row DTR.Rows(I).
        Graph.Header.Text = "Stratification " & IIf(ReportM = True, MonthName(DTR.Rows(I).Item("Month")) & " ", "") & DTR.Rows(I).Item("Year")
        Graph2.Header.Text = "Stratification Bottom Line " & IIf(ReportM = True, MonthName(DTR.Rows(I).Item("Month")) & " ", "") & DTR.Rows(I).Item("Year")
        ' IG starts at -1, so the first pair is saved as ...MS0.JPG and ...MSB0.JPG.
        IG = IG + 1 : Graph.SaveImage(ADPath & "Report" & IIf(ReportM = True, "MS", "YS") & IG & ".JPG", Imaging.ImageFormat.Jpeg)
        Graph2.SaveImage(ADPath & "Report" & IIf(ReportM = True, "MSB", "YSB") & IG & ".JPG", Imaging.ImageFormat.Jpeg)
    End Sub

    Sub ViewReport()
        If HasID() = False Then Exit Sub
        Dim dMin As Date, dMax As Date
        ' HasReport fills DTR with the periods and returns the overall first and last dates in
        ' dMin and dMax.
        If HasReport(DTR, " Metalimnion", " FROM Metalimnion LEFT JOIN Station ON Metalimnion.StationID = Station.ID WHERE " & ID, ReportM, dMin, dMax) = False Then Exit Sub

        On Error GoTo Err1
        IU = lsTimeU.SelectedIndex : IG = -1
        Dim D1 As String = DateF1(IU, "Metalimnion"), D2 As String = DateF2(IU, "Metalimnion")
        ' DBType below 2 uses the Year() and Month() functions; other types use Extract(... FROM
        ' ...). The period value is appended to these fragments later.
        Dim Satellite As Image, YF As String = " AND " & IIf(DBType < 2, "Year(Metalimnion.Date", "Extract(Year FROM Metalimnion.[Date]") & ") = ", MF As String = " AND " & IIf(DBType < 2, "Month(Metalimnion.Date", "Extract(Month FROM Metalimnion.[Date]") & ") = "
        Enable(False)

        ViewSatellite(DTS, wReport, IDS)

        Dim DF As New StringFormat : DF.Alignment = StringAlignment.Center
        ' Series colors come from MiscColor: indexes 1 to 4 for Graph and 5 to 7 for Graph2. The
        ' line, fit and symbol options apply only to Graph2.
        For I = 0 To 3
            Graph.ChartGroups(0).ChartData(I).FillStyle.Color1 = MiscColor(I + 1)
            If I < 3 Then
                Graph2.ChartGroups(0).ChartData(I).LineStyle.Pattern = CType(IIf(cViewL.Checked = True, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None), C1.Win.C1Chart.LinePatternEnum)
                Graph2.ChartGroups(0).ChartData(I).FitType = lsLine.SelectedIndex
                Graph2.ChartGroups(0).ChartData(I).FillStyle.Color1 = MiscColor(I + 5)
                Graph2.ChartGroups(0).ChartData(I).SymbolStyle.Shape = CType(IIf(cViewP.Checked = True, C1.Win.C1Chart.SymbolShapeEnum.Dot, C1.Win.C1Chart.SymbolShapeEnum.None), C1.Win.C1Chart.SymbolShapeEnum)
                Graph2.ChartGroups(0).ChartData(I).SymbolStyle.Color = MiscColor(I + 5)
            End If
        Next
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)
        Graph2.ChartArea.Size = New Size(Graph2.Width - Graph2.ChartArea.Location.X + 10, Graph2.Height - Graph2.ChartArea.Location.Y - 14)

        For I = 0 To DTR.Rows.Count - 1
            ' Removing "Metalimnion." makes the station and date filters fit the Field table
            ' query.
            GetData(DT, QSQL2("SELECT Max(DepthT) AS Depth FROM [Field] LEFT JOIN Station ON [Field].StationID = Station.ID WHERE " & Replace(ID, "Metalimnion.", "", 1, -1, vbTextCompare) _
            & Replace(YF, "Metalimnion.", "", 1, -1, vbTextCompare) & DTR.Rows(I).Item("Year") & IIf(ReportM = True, Replace(MF, "Metalimnion.", "", 1, -1, vbTextCompare) & DTR.Rows(I).Item("Month"), "")), True)
            ' A null maximum, from no field rows in the period, becomes 0.
            M = IIf(IsDBNull(DT.Rows(0).Item("Depth")) = True, 0, DT.Rows(0).Item("Depth"))

            ' Depth2 is 0 when the average DepthT is 0, and otherwise at least Depth1 + 1. For
            ' example, DepthF 3.2 and DepthT 3.8 give Depth2 4.2.
            RC = GetData(DT, QSQL2("SELECT " & D1 & ", Round(Avg(Metalimnion.DepthF), 4) AS Depth1," & _
            IIfQ("Avg(Metalimnion.DepthT) = 0", 0, IIfQ("Avg(Metalimnion.DepthT) < Avg(Metalimnion.DepthF) + 1", "Round(Avg(Metalimnion.DepthF), 4) + 1", "Round(Avg(Metalimnion.DepthT), 4)", ""), "Depth2") & _
            ", Max([Field].DepthT) AS DepthM FROM (Metalimnion LEFT JOIN [Field] ON Metalimnion.StationID = [Field].StationID AND Metalimnion.[Date] = [Field].[Date]) " & _
            "LEFT JOIN Station ON Metalimnion.StationID = Station.ID WHERE " & ID & YF & DTR.Rows(I).Item("Year") & IIf(ReportM = True, MF & DTR.Rows(I).Item("Month"), "") & " GROUP BY" & D2 & "ORDER BY" & D2), True)
            ViewGraph() : My.Application.DoEvents() : If Cancel = True Then GoTo CL
            ' With three periods, the bar reaches two thirds of Maximum after the second one.
            fMain.rProgress.Value = (I + 1) / DTR.Rows.Count * fMain.rProgress.Maximum
        Next

        ' IG is now the last image index, so each array holds one image per period.
        Dim IM(IG) As Image, IMB(IG) As Image
        For I = 0 To IG
            IM(I) = Image.FromFile(ADPath & "Report" & IIf(ReportM = True, "MS", "YS") & I & ".JPG")
            IMB(I) = Image.FromFile(ADPath & "Report" & IIf(ReportM = True, "MSB", "YSB") & I & ".JPG")
        Next

        Dim FC As Boolean = True
        SaveSatellite(sReport, Me.CreateGraphics) : Satellite = Image.FromFile(ADPath & "Satellite.JPG")

        PDF.Clear()
        PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), DF)
        PDF.DrawString("Stratification " & IIf(ReportM = True, "Monthly", "Yearly") & " Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), DF)

        DF.Alignment = StringAlignment.Near
        PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), DF)
        PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), DF)
        PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), DF)
        For I = 0 To DTS.Rows.Count - 1
            ' Commas in the coordinates become dots, so "12,5" prints as "12.5".
            PDF.DrawString(I + 1 & ". " & DTS.Rows(I).Item("Name") & " (" & Replace(DTS.Rows(I).Item("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I).Item("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), DF)
        Next
        PDF.DrawString("Date Range :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), DF)
        ' A single date is shown when the range starts and ends on the same day.
        PDF.DrawString(dMin & IIf(dMin = dMax, "", " to " & dMax), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(117, I * 15 + 160), DF)

        PDF.DrawImage(Satellite, New RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)

        ' Each period gets its own page, with the main chart above the bottom-line chart.
        For I = 0 To IG
            PDF.NewPage()
            PDF.DrawImage(IM(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            PDF.DrawImage(IMB(I), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        Next
        My.Application.DoEvents()
        ' The previous report is removed before saving, so a stale PDF is never shown.
        If IO.File.Exists(Report) = True Then IO.File.Delete(Report)
        PDF.Save(Report)
        wReport.Navigate(Report)

' Both normal completion and the Cancel and error paths come here to release the images and delete
' the temporary JPG files.
CL:     If Not IsNothing(Satellite) Then Satellite.Dispose()
        For I = 0 To IG
            If FC = True Then IM(I).Dispose() : IMB(I).Dispose()
            IO.File.Delete(ADPath & "Report" & IIf(ReportM = True, "MS", "YS") & I & ".JPG")
            IO.File.Delete(ADPath & "Report" & IIf(ReportM = True, "MSB", "YSB") & I & ".JPG")
        Next
        ' On cancel the browser keeps the report only if that is the page it is showing; otherwise
        ' it is blanked.
        If Cancel = True Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
        Enable(True)
        Exit Sub
' The error is shown, then the same cleanup runs so the form is enabled again.
Err1:   MsgBox(Err.Description)
        GoTo CL
    End Sub
End Class
