' Builds a PDF trend report for every parameter at each selected station. ViewReport checks the
' tree selection through HasID and loads the stations and parameters. For each station and
' parameter pair it queries the values into DT and calls ViewGraph, which plots them, fits the
' trend line and saves the chart as a numbered JPEG. The images are then laid out two per page
' after a cover page, and the PDF is shown in the browser control. Loop indices, IU, RC, IG and
' the Parameter fields are form-level state shared by ViewReport and ViewGraph; Text compare mode
' makes string comparisons here case-insensitive.
Option Compare Text

Imports C1.Win.C1Chart

Public Class fReportAT

#Region "Declare"
    ''' <summary>
    ''' Rows for the current station and parameter; ViewGraph reads rows 0 to RC of it.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Selected stations; their ID, Name, X and Y columns are read when querying, titling graphs
    ''' and listing stations on the cover.
    ''' </summary>
    Private DTS As New DataTable
    ''' <summary>
    ''' One row per parameter, with its column name, table name, color and unit.
    ''' </summary>
    Private DTP As New DataTable
    Private Table As String
    Private Parameter As String
    Private ParameterC As Color
    Private Unit As String
    Private Project As String
    Private Station As String
    Private ID As String
    Private IDS As String
    ''' <summary>
    ''' Last row index of DT as returned by GetData; ViewGraph only runs when it is zero or more.
    ''' </summary>
    Private RC As Integer = -1
    Private Report As String
    Public ReportM As Boolean
    ''' <summary>
    ''' Station index shared with ViewGraph, which reads it for the graph title; HasID and the PDF
    ''' loops also reuse it.
    ''' </summary>
    Private I As Integer
    Private I2 As Integer
    Private I3 As Integer
    ''' <summary>
    ''' Index of the last saved graph image; it is reset to -1 for each run, so the first file is
    ''' ReportAT0.JPG.
    ''' </summary>
    Private IG As Integer
    ''' <summary>
    ''' Averaging unit index, or 0 when averaging is off; ViewGraph picks its date axis from it.
    ''' </summary>
    Private IU As Integer
#End Region

#Region "Close"
    Private Sub bClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSave.Click
        ' Parameter still holds the last one processed, so the suggested name follows it.
        dSave.FileName = Parameter & " Trend " & IIf(ReportM, "Monthly", "Yearly") & " Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' There is nothing to copy until ViewReport has written the PDF.
        If dSave.FileName = "" OrElse Not IO.File.Exists(Report) Then Exit Sub
        ' File.Copy won't overwrite, so an existing target is removed first; FileOk has already
        ' asked the user to confirm.
        If IO.File.Exists(dSave.FileName) = True Then IO.File.Delete(dSave.FileName)
        IO.File.Copy(Report, dSave.FileName)
    End Sub

    Private Sub bView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub cTimeU_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cTimeU.CheckedChanged
        ' The interval list may not sit below the chosen unit, so it is pushed up to IU when it
        ' does.
        IU = IIf(cTimeU.Checked, lsTimeU.SelectedIndex, 0)
        If lsTimeI.SelectedIndex < IU Then lsTimeI.SelectedIndex = IU
    End Sub

    Private Sub dSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        If IO.File.Exists(dSave.FileName) = True Then
            e.Cancel = MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No
        End If
    End Sub

    Private Sub fReportAT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Errors are ignored so one failed step doesn't stop the rest of the cleanup; the browser
        ' is moved off the PDF before the file is deleted.
        On Error Resume Next
        My.Application.DoEvents()
        wReport.Navigate("")
        If IO.File.Exists(HTMLS) = True Then IO.File.Delete(HTMLS)
        If IO.File.Exists(Report) = True Then IO.File.Delete(Report)
        DTP.Dispose()
        DTS.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fReportAT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esc sets the Cancel flag that ViewReport checks after each graph.
        If e.KeyChar = ChrW(27) Then Cancel = True
    End Sub

#End Region

#Region "Function"

    Private Sub fReportAT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Reset Form
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        AddTimeLabel(lsTimeI, True, True)
        AddTimeUnit(lsTimeU, True, True)
        AddStratification(lsStratification)
        AddLine(lsLine)
        SetGraph(Width, Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)
        'Group Graph By
        lsGroupG.AddItem("Station")
        lsGroupG.AddItem("Parameter")
        lsGroupG.SelectedIndex = 0
        'TV
        sTV.Height += 4
        TV.Height += 4
        'Setting defaults
        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height

        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)

        'Variable
        Report = ADPath & "ReportTA.PDF"

    End Sub

    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup)
    End Sub

    Private Sub lsTimeI_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        If lsTimeI.SelectedIndex < IU Then lsTimeI.SelectedIndex = IU
    End Sub

    Private Sub lsTimeU_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        IU = IIf(cTimeU.Checked, lsTimeU.SelectedIndex, 0)
        If lsTimeI.SelectedIndex < IU Then lsTimeI.SelectedIndex = IU
    End Sub

    ''' <summary>
    ''' Locks or unlocks the inputs around a run; when locking, it also blanks the browser and makes
    ''' it visible.
    ''' </summary>
    Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bSave.Enabled = Flag
        bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Collecting Data")
        If Flag = True Then Exit Sub
        wReport.Navigate("")
        wReport.Visible = True
    End Sub

    ''' <summary>
    ''' Plots rows 0 to RC of DT for the current Parameter, with X as the number of days since the
    ''' first row's date. For monthly rows 2020-01 and 2020-03 the points sit at x = 0 and x = 60.
    ''' Null values are skipped without shifting later points.
    ''' </summary>
    Sub ViewGraph()
        Dim DS As ChartDataSeries = Graph.ChartGroups(0).ChartData(0)
        DS.FillStyle.Color1 = ParameterC
        DS.SymbolStyle.Color = ParameterC
        DS.PointData.Clear()
        ' IU 0 uses each row's full Date, and IU 2 is yearly; any other unit is built from Year
        ' and Month on day 1.
        If IU = 0 Then
            For I3 = 0 To RC
                If IsDBNull(DT.Rows(I3)(Parameter)) = False Then DS.PointData.Add(New PointF(DateDiff("d", DT.Rows(0)("Date"), DT.Rows(I3)("Date")), DT.Rows(I3)(Parameter)))
            Next
        ElseIf IU = 2 Then
            ' Averaged by year, rows carry only Year, so each is placed on its 1 January.
            For I3 = 0 To RC
                If IsDBNull(DT.Rows(I3)(Parameter)) = False Then DS.PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), 1, 1), DateSerial(DT.Rows(I3)("Year"), 1, 1)), DT.Rows(I3)(Parameter)))
            Next
        Else
            For I3 = 0 To RC
                If IsDBNull(DT.Rows(I3)(Parameter)) = False Then DS.PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), DT.Rows(0)("Month"), 1), DateSerial(DT.Rows(I3)("Year"), DT.Rows(I3)("Month"), 1)), DT.Rows(I3)(Parameter)))
            Next
        End If
        DS = Nothing
        Graph.ChartLabels("RegressionFV").Text = ""
        Graph.ChartLabels("RegressionCV").Text = ""
        Graph.ChartLabels("Y").Text = Parameter & " (" & Unit & ")"
        ' The sign of the intercept is split out, so an intercept of -2.5 reads "y = 0.3x - 2.5";
        ' an undefined R² shows "-".
        If IsNothing(Graph.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics) = False Then
            Dim RS As RegressionStatistics = Graph.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics
            Graph.ChartLabels("RegressionFV").Text = "y = " & Math.Round(RS.Coeffs(1), 4) & "x " & IIf(RS.Coeffs(0) < 0, "- ", "+ ") & Math.Abs(Math.Round(RS.Coeffs(0), 4))
            Graph.ChartLabels("RegressionCV").Text = IIf(Double.IsNaN(RS.Rsq), "-", Math.Round(RS.Rsq, 4))
            RS = Nothing
        End If
        ViewTime(Graph, DT, lsTimeU, lsTimeI, cTimeU.Checked, 10)
        ' The title order matches the grouping, with the station first when grouping by station.
        Graph.Header.Text = IIf(lsGroupG.SelectedIndex = 0, DTS.Rows(I)("Name") & " " & Parameter, Parameter & " " & DTS.Rows(I)("Name"))
        ' IG is increased before saving, so the images are numbered 0 to IG with no gaps.
        IG += 1
        Graph.SaveImage(ADPath & "ReportAT" & IG & ".JPG", Drawing.Imaging.ImageFormat.Jpeg)
    End Sub

    Sub ViewReport()

        If HasID() = False Then Exit Sub

        On Error GoTo ErrorHandler

        IU = IIf(cTimeU.Checked, lsTimeU.SelectedIndex, 0)
        ID = ""
        IG = -1
        'Enable
        Enable(False)
        'Station
        ViewSatellite(DTS, wReport, IDS)
        'Parameter
        GetData(DTP, QSQL2("SELECT Category.Name, CategoryD.Name AS CategoryDN, Color," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & " FROM (Category LEFT JOIN CategoryD ON Category.ID = CategoryD.CategoryID) LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE" & QLen & "ColumnS) > 0 AND (Category.ID < 10 OR Category.ID > 13) ORDER BY [Column]"), True)

        Dim Maximum As Integer = DTS.Rows.Count * DTP.Rows.Count

        Dim Seri As ChartDataSeries = Graph.ChartGroups(0).ChartData(0)
        Seri.LineStyle.Pattern = IIf(cViewL.Checked, C1.Win.C1Chart.LinePatternEnum.Solid, C1.Win.C1Chart.LinePatternEnum.None)
        ' The index is cast straight to FitTypeEnum, so lsLine's item order has to match that
        ' enum.
        Seri.FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
        Seri.SymbolStyle.Shape = IIf(cViewP.Checked, C1.Win.C1Chart.SymbolShapeEnum.Box, C1.Win.C1Chart.SymbolShapeEnum.None)
        Seri.SymbolStyle.Size = IIf(cTimeU.Checked = True, 5, 4)
        Seri = Nothing
        Graph.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)

        'Process
        Dim DR As String = "", Cat As String, Cat2 As String

        If cRangeD.Checked = True Then
            DR = DateRange(lsDate1.Value, lsDate2.Value)
            ' ID collects extra WHERE conditions with Table as a placeholder; each query replaces
            ' it with that parameter's table name.
            If DR <> "" Then ID = " AND" & Replace(DR, "[Date]", "Table.[Date]")
        End If

        ' Picks the layer by the sample's midpoint depth against the metalimnion bounds, in the
        ' same order as the names printed on the cover. A sample from 2 to 4 m has midpoint 3, so
        ' with a metalimnion of 5 to 8 m it falls in the first case. A DepthF of 0 selects the
        ' last case.
        If cStratification.Checked = True Then ID &= " AND " & {"(Metalimnion.DepthF > 0 AND Round((Table.DepthF +Table.DepthT) / 2, 4) < Metalimnion.DepthF)",
                                       "Metalimnion.DepthF > 0 AND Round((Table.DepthF +Table.DepthT) / 2, 4) >= Metalimnion.DepthF AND Round((Table.DepthF +Table.DepthT) / 2, 4) <= Metalimnion.DepthT",
                                       "Metalimnion.DepthF > 0 AND Round((Table.DepthF +Table.DepthT) / 2, 4) > Metalimnion.DepthT",
                                       "Metalimnion.DepthF = 0"}(lsStratification.SelectedIndex)

        ' The loop nesting sets the order of the graphs in the PDF: station by station, or
        ' parameter by parameter.
        If lsGroupG.SelectedIndex = 0 Then
            For I = 0 To DTS.Rows.Count - 1
                For I2 = 0 To DTP.Rows.Count - 1

                    Parameter = DTP.Rows(I2)("CategoryDN")
                    Unit = DTP.Rows(I2)("Unit") & "" 'Empty string if null

                    Cat = "[" & Parameter & "]"
                    ' Cat2 keeps a leading space because it is joined directly after SQL text such
                    ' as ON.
                    Cat2 = " [" & DTP.Rows(I2)("Name") & "]"

                    If IsDBNull(DTP.Rows(I2)("Color")) = True Then ParameterC = DefaultColor Else ParameterC = Color.FromArgb(DTP.Rows(I2)("Color"))

                    ' The alias keeps the column named after the parameter so ViewGraph can read
                    ' it; rows whose "<" column is nonzero count at half their value, averaged or
                    ' not.
                    RC = GetData(DT, QSQL2("SELECT" & DateF1(IU, Cat2) & ", " & IIf(cTimeU.Checked, "Round(Avg(", "") & IIfQ("[" & Parameter & "<] <> 0", Cat & " / 2", Cat, "") & IIf(cTimeU.Checked, "), 4)", "") & " AS " & Cat &
                                           " FROM (" & Cat2 & " LEFT JOIN Station ON" & Cat2 & ".StationID = Station.ID)" &
                                           IIf(cStratification.Checked = True, " LEFT JOIN Metalimnion ON" & Cat2 & ".StationID = Metalimnion.StationID AND" & Cat2 & ".[Date] = Metalimnion.[Date]", "") &
                                           " WHERE " & Cat2 & ".StationID = " & DTS.Rows(I)("ID") & " AND " & Cat & " IS NOT Null" & Replace(ID, "Table", Cat2) & IIf(cTimeU.Checked = True, " GROUP BY" & DateF2(IU, Cat2), "") &
                                           " ORDER BY" & DateF2(IU, Cat2)), True)

                    If RC >= 0 Then ViewGraph()

                    My.Application.DoEvents()
                    ' Cancel jumps past the PDF step; the cleanup still deletes any images already
                    ' saved.
                    If Cancel = True Then GoTo CleanUp

                    ' With 3 stations and 4 parameters, after station 1 and parameter 2 the bar
                    ' shows (1*4+2+1)/12 = 7/12 of its maximum.
                    fMain.rProgress.Value = (I * DTP.Rows.Count + I2 + 1) / Maximum * fMain.rProgress.Maximum
                Next
            Next
        Else
            ' This runs the same query as the other branch, but each parameter's settings are read
            ' once, outside the station loop.
            For I2 = 0 To DTP.Rows.Count - 1
                Parameter = DTP.Rows(I2)("CategoryDN")
                Unit = DTP.Rows(I2)("Unit") & "" 'Empty string if null

                Cat = "[" & Parameter & "]"
                Cat2 = " [" & DTP.Rows(I2)("Name") & "]"

                If IsDBNull(DTP.Rows(I2)("Color")) = True Then ParameterC = DefaultColor Else ParameterC = Color.FromArgb(DTP.Rows(I2)("Color"))

                For I = 0 To DTS.Rows.Count - 1

                    RC = GetData(DT, QSQL2("SELECT" & DateF1(IU, Cat2) & ", " & IIf(cTimeU.Checked, "Round(Avg(", "") & IIfQ("[" & Parameter & "<] <> 0", Cat & " / 2", Cat, "") & IIf(cTimeU.Checked, "), 4)", "") & " AS " & Cat &
                                            " FROM (" & Cat2 & " LEFT JOIN Station ON" & Cat2 & ".StationID = Station.ID)" &
                                            IIf(cStratification.Checked = True, " LEFT JOIN Metalimnion ON" & Cat2 & ".StationID = Metalimnion.StationID AND" & Cat2 & ".[Date] = Metalimnion.[Date]", "") &
                                            " WHERE " & Cat2 & ".StationID = " & DTS.Rows(I)("ID") & " AND " & Cat & " IS NOT Null" & Replace(ID, "Table", Cat2) & IIf(cTimeU.Checked = True, " GROUP BY" & DateF2(IU, Cat2), "") &
                                            " ORDER BY" & DateF2(IU, Cat2)), True)

                    If RC >= 0 Then ViewGraph()

                    My.Application.DoEvents()
                    If Cancel = True Then GoTo CleanUp

                    fMain.rProgress.Value = (I2 * DTS.Rows.Count + I + 1) / Maximum * fMain.rProgress.Maximum
                Next
            Next
        End If
        'Save
        Dim Images(IG) As Image
        For I = 0 To IG
            Images(I) = Image.FromFile(ADPath & "ReportAT" & I & ".JPG") 'Load the graph image from adpath
        Next
        ' ImagesDispose stays Nothing, which reads as False, when a cancel or error jumps to
        ' CleanUp before this line. CleanUp therefore disposes images only after they have been
        ' loaded.
        Dim ImagesDispose As Object = True
        SaveSatellite(sReport, CreateGraphics)

        Dim imgReport As Image = Image.FromFile(ADPath & "Satellite.JPG")

        Dim F As New StringFormat
        F.Alignment = StringAlignment.Center
        PDF.Clear()
        'Cover Title
        PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), F)
        PDF.DrawString("All Parameters Trend Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), F)
        'Project
        F.Alignment = StringAlignment.Near
        PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), F)
        PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), F)
        'Station
        PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), F)
        For I = 0 To DTS.Rows.Count - 1
            ' Commas in the coordinates are replaced with periods, so they print the same under
            ' any decimal separator.
            PDF.DrawString((I + 1) & ". " & DTS.Rows(I)("Name") & " (" & Replace(DTS.Rows(I)("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I)("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), F)
        Next
        'Stratification
        If cStratification.Checked = True Then
            PDF.DrawString("Stratification :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), F)
            PDF.DrawString({"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, I * 15 + 160), F)
        End If

        PDF.DrawImage(imgReport, New RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        'Parameter
        For I = 0 To IG Step 2
            PDF.NewPage()
            PDF.DrawImage(Images(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            If I < IG Then PDF.DrawImage(Images(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        Next

        My.Application.DoEvents()
        If IO.File.Exists(Report) = True Then IO.File.Delete(Report)

        PDF.Save(Report)

        wReport.Navigate(Report)

CleanUp:
        ' imgReport is only set when the run got this far, so the check keeps a cancel or error
        ' from disposing an image that was never loaded.
        If Not IsNothing(imgReport) Then imgReport.Dispose()
        For I = 0 To IG
            If ImagesDispose Then Images(I).Dispose()
            IO.File.Delete(ADPath & "ReportAT" & I & ".JPG") 'Delete the report image from adpath
        Next

        ' On cancel, the browser keeps the earlier report if it was already showing it and is
        ' otherwise left blank; the path comparison is case-insensitive under Text compare mode.
        If Cancel = True Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))

        Enable(True)

        Exit Sub

ErrorHandler:
        ' Any error is reported and then goes through the same cleanup, so the controls are
        ' re-enabled.
        MsgBox(Err.Description)
        GoTo CleanUp

    End Sub

    ''' <summary>
    ''' Builds the project name list and the SQL station filter from the tree, and returns whether
    ''' anything was chosen. Group mode takes every top-level node and filters by group. Otherwise a
    ''' checked project adds a ProjectID condition, and checked stations under an unchecked project
    ''' add ID conditions while listing the project name once.
    ''' </summary>
    Function HasID() As Boolean

        IDS = "" : Project = ""

        For I = 0 To TV.Nodes.Count - 1
            If cGroup.Checked = True Or TV.Nodes(I).Checked = True Then
                Project &= ", " & TV.Nodes(I).Text
                ' Mid drops the first character of the node Name and uses the rest as the ID.
                If cGroup.Checked = False Then IDS &= " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked = True Then
                        If InStr(Project & ", ", ", " & TV.Nodes(I).Text & ", ") = 0 Then Project &= ", " & TV.Nodes(I).Text
                        IDS &= " OR ID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next

        ' Mid removes the leading " OR " and ", " left by the concatenation.
        IDS = IIf(cGroup.Checked, QSQL("[Group] = """ & lsGroup.Text & """"), Mid(IDS, 5)) : Project = Mid(Project, 3)

        HasID = IDS <> ""

        If HasID = True Then Exit Function

        MsgBox("Please select project or station.", MsgBoxStyle.Exclamation)
        TV.Select()

    End Function

#End Region

End Class
