' Builds a PDF distance-plot report for one parameter, either yearly or monthly depending on
' ReportM. ViewReport checks the selection, gets the list of report periods into DTR, and for each
' period fills DT and DT2 with database averages. It then calls ViewGraph, which draws Graph (one
' series per year or month) and Graph2 (station averages) and saves both charts as numbered JPG
' files. Finally it assembles a cover page plus one page per period into the PDF at Report and
' shows it in wReport. The class fields I, I3, IG, StationN and StationL are shared state between
' these methods, so the call order matters. Option Compare Text makes string comparisons here,
' such as the station-name match, case-insensitive.
Option Compare Text

#Region ">> Imports <<"
Imports C1.C1Pdf
Imports C1.Win.C1Chart
Imports C1.Win.C1List
#End Region

Public Class fReportD
#Region ">> Declarations <<"

  ''' <summary>
  ''' Per-period averages grouped by station, distance and time unit; feeds the coloured series in
  ''' Graph.
  ''' </summary>
  Private DT As New DataTable
  ''' <summary>
  ''' Per-period averages grouped by station and distance only; feeds the single series in Graph2.
  ''' </summary>
  Private DT2 As New DataTable
  ''' <summary>
  ''' One row per report period (Year, plus Month when ReportM is set), filled by HasReport.
  ''' </summary>
  Private DTR As New DataTable
  ''' <summary>
  ''' Station rows filled by ViewSatellite; read back for the station list on the PDF cover page.
  ''' </summary>
  Private DTS As New DataTable

  Private Table As String
  Private Parameter As String
  Private ParameterQ As String
  Private ParameterC As Color = DefaultColor
  Private Project As String
  Private Station As String
  ''' <summary>
  ''' Station names and distances are parallel arrays; index 0 is a placeholder, so real stations
  ''' occupy 1 to UBound.
  ''' </summary>
  Private StationN(0) As String
  Private StationL() As Single
  Private FromQ As String
  Private IDS As String

  ''' <summary>
  ''' Colour per series index; kept between graphs so series k has the same colour on every page.
  ''' </summary>
  Private C(0) As Color
  Private Series As Integer

  Private Report As String
  ''' <summary>
  ''' Set by the caller before the form loads: True gives a monthly report, False a yearly one.
  ''' </summary>
  Public ReportM As Boolean

  ''' <summary>
  ''' Loop index over DTR rows; ViewGraph reads DTR.Rows(I) for its headers, so it must only run
  ''' inside ViewReport's loop.
  ''' </summary>
  Private I As Integer
  Private I2 As Integer
  ''' <summary>
  ''' Used by CheckStation as its search index and reused by ViewGraph as the pixel X returned by
  ''' DataCoordToCoord.
  ''' </summary>
  Private I3 As Integer
  ''' <summary>
  ''' Index of the last saved image pair; -1 means none, and files are numbered 0 to IG.
  ''' </summary>
  Private IG As Integer
  Private IU As Byte
#End Region

#Region ">> Procedures and Functions <<"

  Private Sub bClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bClose.Click
    fMain.Text = "Surface Water Manager"
    Me.Close()
  End Sub

  Private Sub bSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSave.Click
    dSave.FileName = Parameter + " Distance Plot " & IIf(ReportM, "Monthly", "Yearly") & " Report"
    If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
    ' Nothing is copied until ViewReport has produced the report file at least once.
    If dSave.FileName = "" OrElse Not IO.File.Exists(Report) Then Exit Sub
    If IO.File.Exists(dSave.FileName) Then IO.File.Delete(dSave.FileName)
    IO.File.Copy(Report, dSave.FileName)
  End Sub

  Private Sub bView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bView.Click
    ViewReport()
  End Sub

  Private Sub cGroup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cGroup.CheckedChanged
    ViewTree(TV, cGroup, lsGroup)
  End Sub

  Private Sub dSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
    ' Answering No cancels the FileOk event, so the dialog stays open for another name.
    If IO.File.Exists(dSave.FileName) Then e.Cancel = MsgBox("File already exists." + vbCrLf + "Do you want to replace existing file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No
  End Sub

  Private Sub fReportD_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
    ' Each cleanup step runs even if an earlier one fails.
    On Error Resume Next

    My.Application.DoEvents()
    ' Navigating the browser away first means it no longer displays the files that are deleted
    ' next.
    wReport.Navigate("")
    If IO.File.Exists(HTMLS) Then IO.File.Delete(HTMLS)
    If IO.File.Exists(Report) Then IO.File.Delete(Report)
    DTR.Dispose()
    DTS.Dispose()
    DT2.Dispose()
    DT.Dispose()
    Me.Dispose()

  End Sub

  Private Sub fReportD_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    ' Escape only raises the shared Cancel flag; ViewReport checks it after each period's graph.
    If e.KeyChar = Chr(27) Then Cancel = True
  End Sub

  Private Sub fReportD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    If ReportM Then pFilter2.Top = 209 : pFilter.Height = 290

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

    Graph2.Width = Graph.Width
    Graph2.Height = Graph.Height
    Graph2.ChartArea.Size = New Size(Graph2.Width - Graph2.ChartArea.Location.X + 5, Graph2.Height - Graph2.ChartArea.Location.Y - 14)
    Graph2.ChartLabels("X").AttachMethodData.Y = sReport.Height - 19
    ' Fixed output path, e.g. ReportMD.PDF for monthly; bSave copies from here and the form
    ' deletes it on close.
    Report = ADPath + "Report" & IIf(ReportM, "MD", "YD") & ".PDF"
  End Sub

  Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As EventArgs) Handles lsGroup.Change
    If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup)
  End Sub

  Public Sub AddSeries(ByVal Label As String)
    ' Series starts at -1 from ViewGraph, so the first call creates series 0.
    Series += 1

    Dim D As ChartDataSeries

    If Series > UBound(C) Then ReDim Preserve C(Series)
    Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
    D = Graph.ChartGroups(0).ChartData(Series)
    ' The first time an index is used, the chart's default colour is captured and then reused for
    ' later graphs.
    If C(Series).IsEmpty Then C(Series) = D.FillStyle.Color1
    D.LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
    D.LineStyle.Thickness = 2
    D.FitType = lsLine.SelectedIndex
    D.FillStyle.Color1 = C(Series)
    D.SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
    D.SymbolStyle.Color = C(Series)
    D.Label = Label
    D = Nothing
  End Sub

  Public Sub CheckStation(ByVal S As String, ByVal L As Single)
    Dim ValueLabel As ValueLabel
    ' If no name matches, the loop ends with I3 = UBound + 1, which is exactly the slot appended
    ' next.
    For I3 = 0 To UBound(StationN)
      If StationN(I3) = S Then Exit Sub
    Next
    ' Appended stations get a value label with a grid line at their distance on both charts' X
    ' axes.
    ReDim Preserve StationN(I3), StationL(I3)
    StationN(I3) = S
    StationL(I3) = L

    ValueLabel = Graph.ChartArea.AxisX.ValueLabels.AddNewLabel
    ValueLabel.NumericValue = L
    ValueLabel.Appearance = CType(3, ValueLabelAppearanceEnum)
    ValueLabel.Color = MiscColor(8)
    ValueLabel.GridLine = True

    ValueLabel = Graph2.ChartArea.AxisX.ValueLabels.AddNewLabel
    ValueLabel.NumericValue = L
    ValueLabel.Appearance = CType(3, ValueLabelAppearanceEnum)
    ValueLabel.Color = MiscColor(8)
    ValueLabel.GridLine = True
  End Sub

  Public Sub Enable(ByVal Flag As Boolean)
    cGroup.Enabled = Flag
    lsGroup.Enabled = Flag
    TV.Enabled = Flag
    pFilter.Enabled = Flag
    bView.Enabled = Flag
    bSave.Enabled = Flag
    bClose.Enabled = Flag

    ' Besides the form controls, the flag and caption are also passed to mProcedure.Enable.
    mProcedure.Enable(Flag, "Collecting Data")
    If Flag Then
    Else
      wReport.Navigate("")
      wReport.Visible = True
    End If
  End Sub

  Public Sub ViewGraph()
    Dim MonthL As Byte, PointP As PointF, YearL As Date

    Series = -1
    ReDim StationN(0)
    Graph.ChartGroups(0).ChartData.SeriesList.Clear()

    ' Index 0 starts a new series whenever the Date value changes; otherwise it starts one when
    ' the Month changes. Both rely on DT being ordered by period first.
    If lsTimeU.SelectedIndex = 0 Then
      For I2 = 0 To DT.Rows.Count - 1
        ' YearL and MonthL start at their default values, so the first row always opens a series.
        If YearL <> DT.Rows(I2)("Date") Then YearL = DT.Rows(I2)("Date") : AddSeries(YearL)
        CheckStation(DT.Rows(I2)("StationN"), DT.Rows(I2)("Distance"))
        ' Rows with a null average still register their station, but add no point.
        If Not IsDBNull(DT.Rows(I2).Item(Parameter)) Then
          PointP = New PointF(DT.Rows(I2)("Distance"), DT.Rows(I2).Item(Parameter))
          Graph.ChartGroups(0).ChartData(Series).PointData.Add(PointP)
        End If
      Next
    Else
      For I2 = 0 To DT.Rows.Count - 1
        If MonthL <> DT.Rows(I2)("Month") Then MonthL = DT.Rows(I2)("Month") : AddSeries(MonthName(MonthL))
        CheckStation(DT.Rows(I2)("StationN"), DT.Rows(I2)("Distance"))
        If Not IsDBNull(DT.Rows(I2).Item(Parameter)) Then
          PointP = New PointF(DT.Rows(I2)("Distance"), DT.Rows(I2).Item(Parameter))
          Graph.ChartGroups(0).ChartData(Series).PointData.Add(PointP)
        End If
      Next
    End If

    Graph2.ChartGroups(0).ChartData(0).PointData.Clear()
    For I2 = 0 To DT2.Rows.Count - 1
      If Not IsDBNull(DT2.Rows(I2).Item(Parameter)) Then
        PointP = New PointF(DT2.Rows(I2)("Distance"), DT2.Rows(I2).Item(Parameter))
        Graph2.ChartGroups(0).ChartData(0).PointData.Add(PointP)
      End If
    Next

    ' Removes the previous graph's station labels. The first four labels of Graph are fixed, and
    ' each Graph2 station label sits three positions later than its Graph counterpart.
    For I2 = Graph.ChartLabels.LabelsCollection.Count - 1 To 4 Step -1
      Graph.ChartLabels.LabelsCollection.RemoveAt(I2)
      Graph2.ChartLabels.LabelsCollection.RemoveAt(I2 + 3)
    Next

    Graph.Header.Text = "Distance Plot " & IIf(ReportM, MonthName(DTR.Rows(I)("Month")) + " ", "") & DTR.Rows(I)("Year")
    Graph2.Header.Text = "Average Plot " & IIf(ReportM, MonthName(DTR.Rows(I)("Month")) + " ", "") & DTR.Rows(I)("Year")
    ' The chart is rendered first so that the legend size read next matches the new series.
    Graph.GetImage()

    Dim LegendS As Size = Graph.Legend.Size
    Graph.Legend.Location = New Point(Graph.Width - LegendS.Width - 20, Graph.Legend.Location.Y)
    ' Shrinks the chart area so the legend fits at the right edge, 20 px inside it.
    Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X - LegendS.Width - 15, Graph.Height - Graph.ChartArea.Location.Y - 14)

    For I2 = 1 To UBound(StationN)
      Graph.ChartLabels.LabelsCollection.AddNewLabel()
      With Graph.ChartLabels.LabelsCollection(Graph.ChartLabels.LabelsCollection.Count - 1)
        .Text = StationN(I2)
        .Style.Rotation = RotationEnum.Rotate270
        .Style.ForeColor = MiscColor(8)
        .Visible = True
      End With
      Graph2.ChartLabels.LabelsCollection.AddNewLabel()
      With Graph2.ChartLabels.LabelsCollection(Graph2.ChartLabels.LabelsCollection.Count - 1)
        .Text = StationN(I2)
        .Style.Rotation = RotationEnum.Rotate270
        .Style.ForeColor = MiscColor(8)
        .Visible = True
      End With
    Next

    Graph2.ChartLabels("RegressionFV").Text = ""
    Graph2.ChartLabels("RegressionCV").Text = ""
    If Not IsNothing(Graph2.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics) Then
      With Graph2.ChartGroups(0).ChartData.TrendsList(0).RegressionStatistics
        ' Linear fit text with the sign merged in, e.g. Coeffs(1)=0.5, Coeffs(0)=-2 gives "y =
        ' 0.5x -2".
        Graph2.ChartLabels("RegressionFV").Text = "y = " & Math.Round(.Coeffs(1), 4) & "x " & IIf(.Coeffs(0) < 0, "", "+ ") & Math.Round(.Coeffs(0), 4)
        Graph2.ChartLabels("RegressionCV").Text = IIf(Double.IsNaN(.Rsq), "-", Math.Round(.Rsq, 4))
      End With
    End If

    ' The unit is the selected parameter node's name after its first three characters.
    Graph.ChartLabels("Y").Text = Parameter + " (" + Mid(tvP.SelectedNode.Name, 4) + ")"
    Graph2.ChartLabels("Y").Text = Graph.ChartLabels("Y").Text
    ' Graph2 copies Graph's Y range so both plots on a page share one scale.
    Graph2.ChartArea.AxisY.Min = Graph.ChartArea.AxisY.Min
    Graph2.ChartArea.AxisY.Max = Graph.ChartArea.AxisY.Max
    Graph.GetImage()
    Graph2.GetImage()

    Dim LocationLS As Point = Graph.Legend.Location
    With Graph.ChartLabels
      ' The rotated Y label is centred with its width against the plot height, e.g. top 30, height
      ' 200, width 80 gives 90.
      .Item("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
      .Item("X").AttachMethodData.X = Graph.ChartArea.PlotArea.Location.X + (Graph.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
      .Item("Legend").AttachMethodData.X = LocationLS.X + 5
      .Item("Legend").AttachMethodData.Y = LocationLS.Y - 12
      .Item("LegendS").AttachMethodData.X = LocationLS.X - 5
      .Item("LegendS").AttachMethodData.Y = LocationLS.Y + LegendS.Height / 2 - 10
      .Item("LegendS").Size = New Size(LegendS.Width + 15, LegendS.Height + 32)
    End With

    With Graph2.ChartLabels
      .Item("Y").Text = Graph.ChartLabels("Y").Text
      .Item("Y").AttachMethodData.Y = Graph2.ChartArea.PlotArea.Location.Y + (Graph2.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
      .Item("X").AttachMethodData.X = Graph2.ChartArea.PlotArea.Location.X + (Graph2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
    End With

    For I2 = 1 To UBound(StationN)
      ' Converts each station distance to a pixel X. The matching labels are the last UBound ones,
      ' e.g. with 3 stations and N labels, station 1 is label N-3.
      Graph.ChartGroups(0).DataCoordToCoord(StationL(I2), 0, I3, 0)
      With Graph.ChartLabels.LabelsCollection(Graph.ChartLabels.LabelsCollection.Count - UBound(StationN) + I2 - 1)
        .AttachMethodData.X = I3
        .AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + .Size.Width + 28
      End With
      Graph2.ChartGroups(0).DataCoordToCoord(StationL(I2), 0, I3, 0)
      With Graph2.ChartLabels.LabelsCollection(Graph2.ChartLabels.LabelsCollection.Count - UBound(StationN) + I2 - 1)
        .AttachMethodData.X = I3
        .AttachMethodData.Y = Graph2.ChartArea.PlotArea.Location.Y + .Size.Width + 28
      End With
    Next

    IG += 1
    Graph.SaveImage(ADPath + "Report" & IIf(ReportM, "MD", "YD") & IG & ".JPG", Imaging.ImageFormat.Jpeg)
    Graph2.SaveImage(ADPath + "Report" & IIf(ReportM, "MD2", "YD2") & IG & ".JPG", Imaging.ImageFormat.Jpeg)
  End Sub

  Public Sub ViewReport()
    Dim DateF1 As String
    Dim DateF2 As String
    Dim DateFM As String

    Dim FilterT As String, DateF1D, DateF2D As Date

    ' HasID fills Table, Parameter, ParameterQ, ParameterC, Project, FromQ and IDS from the
    ' selection; HasReport then fills DTR and the overall date range.
    If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, ParameterC, True, Project, Station, FromQ, "", IDS, True) Then Exit Sub
    If Not HasReport(DTR, Table, FromQ, ReportM, DateF1D, DateF2D) Then Exit Sub
    On Error GoTo L1
    IU = lsTimeU.SelectedIndex
    IG = -1
    DateF1 = mFunction.DateF1(IU, Table)
    DateF2 = mFunction.DateF2(IU, Table)
    ' Year and month filters use Year()/Month() when DBType is below 2, and Extract(... FROM ...)
    ' otherwise; each ends with "= " so the period value can be appended.
    DateFM = " AND " & IIf(DBType < 2, "Year(" + Table + ".Date", "Extract(Year FROM" + Table + ".[Date]") & ") = "
    FilterT = " AND " & IIf(DBType < 2, "Month(" + Table + ".Date", "Extract(Month FROM" + Table + ".[Date]") & ") = "

    Enable(False)
    ViewSatellite(DTS, wReport, IDS)

    Dim StringFormat As New Drawing.StringFormat
    StringFormat.Alignment = StringAlignment.Center

    With Graph2.ChartGroups(0).ChartData(0)
      .LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
      .FitType = lsLine.SelectedIndex
      .FillStyle.Color1 = ParameterC
      .SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
      .SymbolStyle.Color = ParameterC
    End With

    Graph2.ChartGroups(0).ChartData.TrendsList(0).LineStyle.Color = MiscColor(0)

    For I = 0 To DTR.Rows.Count - 1
      ' Both queries use the same year (and, for monthly reports, month) filter from the current
      ' DTR row, so DT and DT2 always describe the same period.
      GetData(DT, QSQL2("SELECT" + Table + ".StationID, Station.Name AS StationN, Distance, " + DateF1 + ", Round(Avg(" + ParameterQ + "), 4) AS [" + Parameter + "]" + FromQ + DateFM & DTR.Rows(I)("Year") & IIf(ReportM, FilterT & DTR.Rows(I)("Month"), "") & " GROUP BY " & Table & ".StationID, Station.Name, Distance," & DateF2 & "ORDER BY" & DateF2 & ", Distance"), True)
      GetData(DT2, QSQL2("SELECT" + Table + ".StationID, Station.Name AS StationN, Distance, Round(Avg(" + ParameterQ + "), 4) AS [" + Parameter + "]" + FromQ + DateFM & DTR.Rows(I)("Year") & IIf(ReportM, FilterT & DTR.Rows(I)("Month"), "") & " GROUP BY" & Table & ".StationID, Station.Name, Distance ORDER BY Distance"), True)
      ViewGraph()

      My.Application.DoEvents()
      If Cancel Then GoTo L0
      ' Progress scales with periods done, e.g. 3 of 12 with a maximum of 100 gives 25.
      fMain.rProgress.Value = (I + 1) / DTR.Rows.Count * fMain.rProgress.Maximum
    Next

    Dim GraphPNG(IG), GraphPNG2(IG) As Image
    For I = 0 To IG
      GraphPNG(I) = Image.FromFile(ADPath + "Report" & IIf(ReportM, "MD", "YD") & I & ".JPG")
      GraphPNG2(I) = Image.FromFile(ADPath + "Report" & IIf(ReportM, "MD2", "YD2") & I & ".JPG")
    Next

    ' The images are disposed at L0 only when this flag is set, so a cancel or an error before
    ' loading still deletes the files without disposing anything.
    Dim SaveFlag As Boolean = True
    SaveSatellite(sReport, Me.CreateGraphics)

    Dim Satellite As Drawing.Image = Image.FromFile(ADPath + "Satellite.JPG")

    PDF.Clear()
    PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), StringFormat)
    PDF.DrawString(Parameter + " Distance Plot " & IIf(ReportM, "Monthly", "Yearly") & " Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), StringFormat)
    StringFormat.Alignment = StringAlignment.Near
    PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), StringFormat)
    PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), StringFormat)

    PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), StringFormat)
    For I = 0 To DTS.Rows.Count - 1
      PDF.DrawString((I + 1) & ". " & DTS.Rows(I)("Name") & " (" & Replace(DTS.Rows(I)("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I)("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), StringFormat)
    Next

    If cStratification.Checked Then
      PDF.DrawString("Stratification :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), StringFormat)
      ' The stratification name is picked by list position, so lsStratification must keep this
      ' order.
      PDF.DrawString(New String() {"Epilimnion", "Metalimnion", "Hypolimnion", "Isothermal"}(lsStratification.SelectedIndex), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, I * 15 + 160), StringFormat)
    End If

    PDF.DrawString("Date Range :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + IIf(cStratification.Checked, 180, 160)), StringFormat)
    PDF.DrawString(DateF1D & IIf(DateF1D = DateF2D, "", " to " & DateF2D), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(117, I * 15 + IIf(cStratification.Checked, 180, 160)), StringFormat)
    PDF.DrawImage(Satellite, New RectangleF(50, MapTop(PDF, I * 15 + 210), 500, 500), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

    For I = 0 To IG
      ' Each period gets its own page, with the distance plot on top and the average plot below
      ' it.
      PDF.NewPage()
      PDF.DrawImage(GraphPNG(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
      PDF.DrawImage(GraphPNG2(I), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
    Next
    My.Application.DoEvents()

    ' A previous report at the same path is replaced.
    If IO.File.Exists(Report) Then IO.File.Delete(Report)
    PDF.Save(Report)
    wReport.Navigate(Report)

    GoTo L0
L1:
    MsgBox(Err.Description)
    GoTo L0
L0:
    If Not IsNothing(Satellite) Then Satellite.Dispose()
    ' Temporary JPGs are removed on every exit path: success, error or cancel.
    For I = 0 To IG
      If SaveFlag Then GraphPNG(I).Dispose() : GraphPNG2(I).Dispose()
      IO.File.Delete(ADPath + "Report" & IIf(ReportM, "MD", "YD") & I & ".JPG")
      IO.File.Delete(ADPath + "Report" & IIf(ReportM, "MD2", "YD2") & I & ".JPG")
    Next

    ' After a cancel the viewer keeps the report if it was already showing it; otherwise it is
    ' cleared.
    If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
    Enable(True)
  End Sub

#End Region

End Class
