Option Compare Text
Imports C1.Win
Imports C1.Win.C1Chart
Imports C1.Win.C1Input
Imports System.IO
Imports C1.C1Pdf
Imports System.Drawing.Imaging
Public Class fReportPZ
    ''' <summary>
    ''' DT holds the category rows at load, then colour lookups and each period's grouped rows; DT2
    ''' holds one row of per-parameter averages; DTR holds the date range and then the list of
    ''' distinct periods; DTS receives station rows with Name, X and Y.
    ''' </summary>
    Private DT As DataTable = New DataTable
    Private DT2 As DataTable = New DataTable
    Private DTR As DataTable = New DataTable
    Private DTS As DataTable = New DataTable
    Private Table As String
    Private CategoryID As Integer
    Private Parameter As String
    Private ParameterP As String
    Private ParameterT As String
    Private Project As String
    Private Station As String
    Private ID As String
    Private IDS As String
    ''' <summary>
    ''' RC is used as the last row index of DT, not a count: loops run 0 To RC, and 0 means a single
    ''' row.
    ''' </summary>
    Private RC As Integer = -1
    ''' <summary>
    ''' One colour per lsParameter item, indexed by item position rather than by series position.
    ''' </summary>
    Private C() As Color
    Private LL As Point
    Private LS As Size
    Private Report As String
    ''' <summary>
    ''' Report kind, 1 daily percentage, 2 monthly, 3 yearly; it indexes zero-based arrays as
    ''' ReportT - 1.
    ''' </summary>
    Public ReportT As Byte
    Private I As Integer
    Private I2 As Integer
    Private I3 As Integer
    Private I4 As Integer
    ''' <summary>
    ''' Counts the periods drawn so far and numbers the JPG files; after the loop it is the last
    ''' image index.
    ''' </summary>
    Private IG As Integer
    ''' <summary>
    ''' Selected time-unit index; 0 plots rows by their Date column, any other value by Year and
    ''' Month.
    ''' </summary>
    Private IU As Byte
    ''' <summary>
    ''' Percentage chart style taken from lsPercentage: Area, Pie or Bar.
    ''' </summary>
    Private PS As String
    ''' <summary>
    ''' Holds the Y-axis unit during load and is later reused as the current parameter name.
    ''' </summary>
    Private P As String
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub
    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        dSave.FileName = Me.Tag & {" Daily Percentage", " Monthly", " Yearly"}(ReportT - 1) & " Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Only copies a report ViewReport has already written; the target is deleted first because
        ' File.Copy without overwrite fails on an existing file, and the replace prompt has
        ' already run in dSave_FileOk.
        If dSave.FileName = "" OrElse Not File.Exists(Report) Then Exit Sub
        If File.Exists(dSave.FileName) Then File.Delete(dSave.FileName)
        File.Copy(Report, dSave.FileName)
    End Sub
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub
    Private Sub cGroup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup, Table, False)
    End Sub
    Private Sub dSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        ' Cancelling FileOk keeps the dialog open, so answering No lets the user choose another
        ' name.
        If File.Exists(dSave.FileName) Then e.Cancel = (MsgBox("File already exists." & vbCrLf & _
                                       "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No)
    End Sub
    Private Sub fReportPZ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored so every later cleanup step still runs if one fails.
        On Error Resume Next
        Application.DoEvents()

        ' The browser is pointed away from the report before the file is deleted.
        wReport.Navigate("")
        If File.Exists(HTMLS) Then File.Delete(HTMLS)
        If File.Exists(Report) Then File.Delete(Report)
        DTR.Dispose()
        DTS.Dispose()
        DT2.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub
    Private Sub fReportPZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the shared Cancel flag, which ViewReport polls after each period.
        If e.KeyChar = ChrW(27) Then Cancel = True
    End Sub
    Private Sub fReportPZ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Table = QSign(Me.Tag)
        ' Like is case-insensitive because of Option Compare Text; any Tag not ending in
        ' Concentration gets the Biomass title.
        Dim Title As String = IIf(Me.Tag Like "*Concentration", "Concentration", "Biomass")
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup, Table, False)
        GetData(DT, QSQL("SELECT * FROM Category WHERE Name = """ & Me.Tag & """"), True)
        ' Throws if no category matches the Tag, since Rows(0) would not exist.
        CategoryID = DT.Rows(0)("ID")
        RC = GetData(DT, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & _
              "FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = " & CategoryID & QSQL2(" AND CategoryD.Name <> 'Total'" & _
            " ORDER BY [Column]"), True)
        ' With no detail rows RC stays negative, C is not allocated and the loop does not run.
        If RC >= 0 Then ReDim C(RC)
        For I = 0 To RC
            With DT.Rows(I)
                ' Only the first parameter that has a unit sets the Y-axis titles of both charts.
                If P = "" And .Item("Unit") & "" <> "" Then
                    P = .Item("Unit")
                    Graph.ChartLabels("Y").Text = Title & " (" & P & ")"
                    Graph2.ChartLabels("Y").Text = Title & " (" & P & ")"
                End If
                lsParameter.Items.Add(.Item("Name"), True)
                ' A series is added per parameter only to read the chart's default colour for that
                ' position into C; the series are cleared right after the loop.
                Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                C(I) = Graph.ChartGroups(0).ChartData(I).FillStyle.Color1
            End With
        Next
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        If ReportT < 3 Then
            pFilter2.Top = 181
            pFilter.Height = 203
        End If
        AddTimeUnit(lsTimeU, True, False)
        AddLine(lsLine)
        SetGraph(Me.Width, Me.Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)
        ' Area is offered only for monthly and yearly reports, because the daily path in
        ' ViewReport fills only DT2, while Area reads DT.
        If ReportT > 1 Then lsPercentage.AddItem("Area")
        lsPercentage.AddItem("Pie")
        lsPercentage.AddItem("Bar")
        lsPercentage.SelectedIndex = 0
        Graph2.Width = Graph.Width
        Graph2.Height = Graph.Height
        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height
        Graph2.Width = Graph.Width
        Graph2.Height = Graph.Height
        Graph.ChartArea.Size = New Size(Graph.Width - Graph.ChartArea.Location.X + 5, Graph.Height - Graph.ChartArea.Location.Y - 14)
        Graph2.ChartArea.Size = New Size(Graph2.Width - Graph2.ChartArea.Location.X + 5, Graph2.Height - Graph2.ChartArea.Location.Y - 14)
        Graph2.ChartLabels("X").AttachMethodData.Y = sReport.Height - 19
        ' The PDF name encodes the report kind and the first two characters of the Tag, and JPG
        ' names derive from it, e.g. ReportMxx.PDF gives ReportMxx0.JPG and ReportMxxP0.JPG for
        ' the first period.
        Report = ADPath & "Report" & {"D", "M", "Y"}(ReportT - 1) & Mid(Me.Tag, 1, 2) & ".PDF"
    End Sub
    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        ' The tree is rebuilt only while grouping is on.
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup, Table, False)
    End Sub
    ''' <summary>
    ''' Locks the inputs while data is collected and unlocks them afterwards; locking also blanks
    ''' the browser and makes it visible.
    ''' </summary>
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bSave.Enabled = Flag
        bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Collecting Data")
        If Not Flag Then
            wReport.Navigate("")
            wReport.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Validates the selection and builds the SQL fragments ViewReport uses; returns False, the
    ''' default value, with a message when no parameter or no project/station is chosen.
    ''' </summary>
    Function HasID() As Boolean
        Dim PJ As String, ST As String
        If lsParameter.CheckedItems.Count = 0 Then
            MsgBox("Please select parameter.", MsgBoxStyle.Exclamation)
            lsParameter.Select()
            Exit Function
        End If
        Parameter = ""
        ParameterP = ""
        ParameterT = ""
        For I = 0 To lsParameter.CheckedItems.Count - 1
            ' Each checked parameter contributes a rounded average whose IIfQ expression tests the
            ' companion [name<] column to choose between [name] / 2 and [name].
            ID = "[" & lsParameter.CheckedItems(I) & "]"
            Parameter &= ", " & "Round(Avg(" & _
            IIfQ("[" & lsParameter.CheckedItems(I) & "<] <> 0", ID & " / 2", ID, "") & "), 4) AS " & ID
            ParameterP &= ", " & "Sum(" & ID & ") AS" & ID
            ' ParameterT sums the checked columns, with IIfQ given 0 for nulls; the string starts
            ' with " +", which Mid(..., 3) drops, so A and B give the A term + the B term AS
            ' [~Total_].
            ParameterT &= " +" & IIfQ(ID & " IS Null", 0, ID, "")
        Next
        ParameterP = Mid(ParameterP, 2)
        ParameterT = Mid(ParameterT, 3) & " AS [~Total_] "
        ID = ""
        IDS = ""
        ' In group mode every project and station is listed for the report text and the filter
        ' becomes the group condition; otherwise a checked project adds all its stations and a
        ' ProjectID condition, and checked stations add StationID conditions. Node names carry a
        ' one-character prefix stripped by Mid(..., 2).
        For I = 0 To TV.Nodes.Count - 1
            If cGroup.Checked Or TV.Nodes(I).Checked Then
                PJ &= ", " & TV.Nodes(I).Text
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    ST &= ", " & TV.Nodes(I).Nodes(I2).Text
                Next
                ' ID filters the data table joined to Station, while IDS filters Station itself,
                ' hence the different column qualifiers.
                If Not cGroup.Checked Then ID &= " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2) : IDS &= " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        ' A project is named once even when several of its stations are checked,
                        ' by searching the comma-joined list with delimiters on both sides.
                        If InStr(PJ & ", ", ", " & TV.Nodes(I).Text & ", ", CompareMethod.Text) = 0 Then PJ &= ", " & TV.Nodes(I).Text
                        ST &= ", " & TV.Nodes(I).Nodes(I2).Text
                        ID &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                        IDS &= " OR Station.ID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next
        ' Mid(..., 5) drops the leading " OR ", e.g. " OR StationID = 4 OR StationID = 9" becomes
        ' "StationID = 4 OR StationID = 9".
        ID = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & lsGroup.Text & """"), Mid(ID, 5))
        IDS = IIf(cGroup.Checked, QSQL("[Group] = """ & lsGroup.Text & """"), "(" & Mid(IDS, 5) & ")")
        HasID = (ID <> "")
        If Not HasID Then
            MsgBox("Please select project or station.", MsgBoxStyle.Exclamation)
            TV.Select()
            Exit Function
        End If
        Project = Mid(PJ, 3)
        Station = Mid(ST, 3)
        ' PJ is reused for the date-range fragment; ID is bracketed so its OR terms bind before
        ' the AND.
        If cRangeD.Checked Then
            PJ = DateRange(lsDate1.Value, lsDate2.Value)
            If PJ <> "" Then ID = "(" & ID & ") AND" & PJ
        End If
    End Function
    ''' <summary>
    ''' Fills Graph with one series per checked parameter from DT for the current period, lays out
    ''' legend and labels, and saves it as JPG number IG; the legend position and size are also
    ''' copied to Graph2 for ViewGraphP.
    ''' </summary>
    Public Sub ViewGraph()
        For I2 = 0 To lsParameter.CheckedItems.Count - 1
            P = lsParameter.CheckedItems(I2)
            ' Series positions match checked-item order because ViewReport adds exactly one series
            ' per checked item in that order.
            With Graph.ChartGroups(0).ChartData.SeriesList.Item(I2)
                .PointData.Clear()
                If IU = 0 Then
                    For I3 = 0 To RC
                        ' X is the day offset from the period's first row, e.g. rows dated the 1st
                        ' and 15th plot at 0 and 14.
                        If Not IsDBNull(DT.Rows(I3)(P)) Then .PointData.Add(New PointF(DateDiff("d", DT.Rows(0)("Date"), DT.Rows(I3)("Date")), DT.Rows(I3)(P)))
                    Next
                Else
                    For I3 = 0 To RC
                        ' Each row plots at the days between the first of the first row's month
                        ' and the first of its own month, e.g. January and March of a non-leap
                        ' year give 0 and 59.
                        If Not IsDBNull(DT.Rows(I3)(P)) Then .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), DT.Rows(0)("Month"), 1), DateSerial(DT.Rows(I3)("Year"), DT.Rows(I3)("Month"), 1)), DT.Rows(I3)(P)))
                    Next
                End If
                ' A single row gets a second point at x = 1 so the series has two points.
                If RC = 0 And Not IsDBNull(DT.Rows(0)(P)) Then .PointData.Add(New PointF(1, DT.Rows(0)(P)))
            End With
        Next
        Graph.Header.Text = IIf(ReportT = 2, MonthName(DTR.Rows(I)("Month")) & " ", "") & DTR.Rows(I)("Year")
        Graph2.Header.Text = "Percentage " & Graph.Header.Text
        ViewTime(Graph, DT, lsTimeU, ReportT = 2, True)
        With Graph.Legend
            ' Size (-1, -1) lets the legend size itself; GetImage renders the chart so the
            ' computed Location and Size can be read back.
            .Size = New Size(-1, -1)
            .Location = New Point(Graph.Width - .Size.Width - 20, .Location.Y)
            Graph.GetImage()
            LL = .Location
            LS = .Size
            Graph2.Legend.Size = LS
            Graph2.Legend.Location = LL
        End With
        ' The chart area is narrowed by the legend width plus a 27-pixel margin so the legend sits
        ' beside it.
        Graph.ChartArea.Size = New Size(Graph.Width - LS.Width - 27, Graph.Height - Graph.ChartArea.Location.Y - 14)
        Graph2.ChartArea.Size = Graph.ChartArea.Size
        Graph.GetImage()
        With Graph.ChartLabels
            ' Axis titles are centred on the plot area, and the Legend and LegendS labels are
            ' placed relative to the legend's box.
            .Item("Y").AttachMethodData.Y = Graph.ChartArea.PlotArea.Location.Y + (Graph.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = Graph.ChartArea.PlotArea.Location.X + (Graph.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
            .Item("Legend").AttachMethodData.X = LL.X + 5
            .Item("Legend").AttachMethodData.Y = LL.Y - 12
            .Item("LegendS").AttachMethodData.X = LL.X - 5
            .Item("LegendS").AttachMethodData.Y = LL.Y + LS.Height / 2 - 10
            .Item("LegendS").Size = New Size(LS.Width + 10, LS.Height + 32)
        End With
        Graph.SaveImage(Replace(Report, ".PDF", IG & ".JPG"), ImageFormat.Jpeg)
    End Sub
    ''' <summary>
    ''' Fills Graph2 with the percentage view of the current period and saves it as JPG P plus IG;
    ''' Area plots each row's share of ~Total_ from DT, while Pie and Bar plot the period averages
    ''' from DT2.
    ''' </summary>
    Public Sub ViewGraphP()
        For I2 = 0 To lsParameter.CheckedItems.Count - 1
            With Graph2.ChartGroups(0).ChartData.SeriesList.Item(I2)
                .PointData.Clear()
                If PS = "Area" Then
                    If IU = 0 Then
                        For I3 = 0 To RC
                            ' Label holds the parameter name set in ViewReport. E.g. A = 3 and B =
                            ' 1 give ~Total_ 4, so A plots at 75 and B at 25.
                            If Not IsDBNull(DT.Rows(I3).Item(.Label)) Then .PointData.Add(New PointF(DateDiff("d", DT.Rows(0)("Date"), DT.Rows(I3)("Date")), DT.Rows(I3).Item(.Label) / DT.Rows(I3)("~Total_") * 100))
                        Next
                    Else
                        For I3 = 0 To RC
                            If Not IsDBNull(DT.Rows(I3)(.Label)) Then .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0)("Year"), DT.Rows(0)("Month"), 1), DateSerial(DT.Rows(I3)("Year"), DT.Rows(I3)("Month"), 1)), DT.Rows(I3)(.Label) / DT.Rows(I3)("~Total_") * 100))
                        Next
                    End If
                    If RC = 0 And Not IsDBNull(DT.Rows(0)(.Label)) Then .PointData.Add(New PointF(1, DT.Rows(0)(.Label) / DT.Rows(0)("~Total_") * 100))
                ElseIf Not IsDBNull(DT2.Rows(0)(.Label)) Then
                    .PointData.Add(New PointF(0, DT2.Rows(0)(.Label)))
                    If PS = "Bar" Then .PointData.Add(New PointF(1, DT2.Rows(0)(.Label)))
                End If
            End With
        Next
        If PS = "Area" Then
            ViewTime(Graph2, DT, lsTimeU, ReportT = 2, True)
        Else
            Graph2.ChartArea.AxisX.ValueLabels.Clear()
        End If
        ' Only the daily report lays out Graph2's legend here; for other reports ViewGraph has
        ' already set it together with LL and LS.
        If ReportT = 1 Then
            Graph2.Header.Text = DTR.Rows(I)("Date")
            With Graph2.Legend
                .Size = New Size(-1, -1)
                .Location = New Point(Graph2.Width - .Size.Width - 20, .Location.Y)
                Graph2.GetImage()
                LL = .Location
                LS = .Size
            End With
            ' Sized from Graph, whose dimensions Graph2 copies at load.
            Graph2.ChartArea.Size = New Size(Graph.Width - LS.Width - 27, Graph.Height - Graph.ChartArea.Location.Y - 14)
        End If
        Graph2.GetImage()
        With Graph2.ChartLabels
            .Item("Y").AttachMethodData.Y = Graph2.ChartArea.PlotArea.Location.Y + (Graph2.ChartArea.PlotArea.Size.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = Graph2.ChartArea.PlotArea.Location.X + (Graph2.ChartArea.PlotArea.Size.Width - .Item("X").Size.Width) / 2
            .Item("Legend").AttachMethodData.X = LL.X + 5
            .Item("Legend").AttachMethodData.Y = LL.Y - 12
            .Item("LegendS").AttachMethodData.X = LL.X - 5
            .Item("LegendS").AttachMethodData.Y = LL.Y + LS.Height / 2 - 10
            .Item("LegendS").Size = New Size(LS.Width + 10, LS.Height + 32)
        End With
        Graph2.SaveImage(Replace(Report, ".PDF", "P" & IG & ".JPG"), ImageFormat.Jpeg)
    End Sub
    ''' <summary>
    ''' Runs the whole report: queries the periods, draws and saves two charts per period, then
    ''' builds the PDF and removes the JPGs. Any error shows its text and jumps to the cleanup at
    ''' L0; Escape sets Cancel and jumps there too, skipping the PDF.
    ''' </summary>
    Public Sub ViewReport()
        If Not HasID() Then Exit Sub
        On Error GoTo L1
        IU = lsTimeU.SelectedIndex
        Dim SDte1 As String = DateF1(IU, "")
        Dim SDte2 As String = DateF2(IU, "")
        ' PY and PM end in " = " so a year or month value can be appended; the SQL function form
        ' depends on DBType.
        Dim PY As String = " AND " & IIf(DBType < 2, "Year(Date", "Extract(Year FROM [Date]") & ") = "
        Dim PM As String = " AND " & IIf(DBType < 2, "Month(Date", "Extract(Month FROM [Date]") & ") = "
        Dim IDM As String = IIf(cRangeD.Checked, Replace(IDS, " AND" & DateRange(lsDate1.Value, lsDate2.Value), ""), IDS)
        Dim CC As Integer = -1
        IG = -1
        PS = lsPercentage.Text
        Dim MinDate As Date
        Dim MaxDate As Date
        ' The overall first and last dates feed only the PDF's Date Range line; with no data
        ' MinDate and MaxDate keep their default values.
        GetData(DTR, QSQL2("SELECT Min([Date]) AS DateMin, Max([Date]) AS DateMax FROM" & Table & _
        " LEFT JOIN Station ON" & Table & ".StationID = Station.ID WHERE " & ID), True)
        If Not IsDBNull(DTR.Rows(0)("DateMin")) Then MinDate = DTR.Rows(0)("DateMin") : MaxDate = DTR.Rows(0)("DateMax")
        ' Mid(PY, 6, Len(PY) - 7) strips " AND " and the trailing "= ", e.g. " AND Year(Date) = "
        ' becomes "Year(Date) ", giving one row per day, per year and month, or per year with
        ' Month fixed at 1.
        GetData(DTR, QSQL2("SELECT DISTINCT " & IIf(ReportT = 1, "[Date]", _
                Mid(PY, 6, Len(PY) - 7) & "AS [Year], " & IIf(ReportT = 2, Mid(PM, 6, Len(PM) - 7), 1) & " AS [Month]") & _
                " FROM" & Table & " LEFT JOIN Station ON" & Table & ".StationID = Station.ID" & _
                " WHERE " & ID & IIf(DBType = 0, "", " ORDER BY" & DateF2(ReportT - 1, ""))), True)
        If DTR.Rows.Count = 0 Then MsgBox("There is no data for selected project / station / date range.", MsgBoxStyle.Information) : Exit Sub
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        Graph2.ChartGroups(0).ChartData.SeriesList.Clear()
        For I = 0 To lsParameter.Items.Count - 1
            If lsParameter.GetItemChecked(I) Then
                P = lsParameter.Items(I)
                CC += 1
                ' A colour stored in CategoryD overrides the default captured at load; DT is
                ' reused here, replacing the rows loaded in Load.
                GetData(DT, "SELECT Color FROM CategoryD WHERE CategoryID = " & CategoryID & QSQL(" AND Name = """ & P & """"), True)
                If DT.Rows.Count > 0 AndAlso Not IsDBNull(DT.Rows(0)("Color")) Then C(I) = Color.FromArgb(DT.Rows(0)("Color"))
                Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                Graph2.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                With Graph.ChartGroups(0).ChartData.Item(CC)
                    .Tag = I
                    .Label = P
                    .FillStyle.Color1 = C(I)
                    .FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
                End With
                With Graph2.ChartGroups(0).ChartData.Item(CC)
                    .Tag = I
                    .Label = P
                    .FillStyle.Color1 = C(I)
                    .FitType = CType(lsLine.SelectedIndex, C1.Win.C1Chart.FitTypeEnum)
                End With
            End If
        Next
        Graph.ChartLabels("X").Text = "Time Unit (" & lsTimeU.Text & ")"
        ' Only Pie is drawn as a pie; Area and Bar both use an area chart.
        Graph2.ChartGroups(0).ChartType = CType(IIf(PS = "Pie", C1.Win.C1Chart.Chart2DTypeEnum.Pie, C1.Win.C1Chart.Chart2DTypeEnum.Area), C1.Win.C1Chart.Chart2DTypeEnum)
        Graph2.ChartArea.AxisY.GridMajor.Visible = PS = "Area"
        Graph2.ChartLabels("Y").Visible = PS <> "Pie"
        Graph2.ChartLabels("X").Visible = PS = "Area"
        Enable(False)
        ' DTS is read afterwards for the station names and coordinates listed in the PDF.
        ViewSatellite(DTS, wReport, IDM)
        Dim SF As New StringFormat()
        SF.Alignment = StringAlignment.Center
        For I = 0 To DTR.Rows.Count - 1
            IG += 1
            If ReportT = 1 Then
                ' Daily reports need only that date's averages in DT2; no time-series chart is
                ' drawn.
                GetData(DT2, QSQL2("SELECT" & Mid(Parameter, 2) & " FROM" & Table & _
                    " LEFT JOIN Station ON" & Table & ".StationID = Station.ID WHERE " & ID & _
                    " AND [Date] =" & DateToS(DTR.Rows(I)("Date"))), True)
            Else
                ' The inner query averages the parameters per time unit within the period's year
                ' and month, and the outer query adds ~Total_ for Area; RC becomes DT's last row
                ' index for ViewGraph and ViewGraphP.
                RC = GetData(DT, QSQL2("SELECT Q.*," & ParameterT & "FROM (SELECT" & IIf(DBType = 1, " TOP 100 PERCENT", "") & SDte1 & Parameter & " FROM" & Table & _
                       " LEFT JOIN Station ON" & Table & ".StationID = Station.ID " & "WHERE " & ID & PY & DTR.Rows(I)("Year") & IIf(ReportT = 2, PM & DTR.Rows(I)("Month"), "") & _
                       " GROUP BY" & SDte2 & "ORDER BY" & SDte2 & QAS & "Q"), True)

                ViewGraph()
                ' Pie and Bar use one row of averages over the whole period.
                If PS <> "Area" Then GetData(DT2, QSQL2("SELECT" & Mid(Parameter, 2) & " FROM" & Table & _
                    " LEFT JOIN Station ON" & Table & ".StationID = Station.ID WHERE " & ID & PY & DTR.Rows(I)("Year") & IIf(ReportT = 2, PM & DTR.Rows(I)("Month"), "")), True)
            End If

            ViewGraphP()
            ' DoEvents lets a pending Escape key press run before Cancel is checked.
            Application.DoEvents()
            If Cancel Then GoTo L0
            ' Progress is the fraction of periods done, e.g. the first of 4 periods sets a quarter
            ' of Maximum.
            fMain.rProgress.Value = (I + 1) / DTR.Rows.Count * fMain.rProgress.Maximum
        Next
        Dim SGI() As Image, SGIP() As Image
        ReDim SGI(IG)
        ReDim SGIP(IG)
        For I = 0 To IG
            ' Only monthly and yearly reports have time-series images to read back.
            If ReportT > 1 Then SGI(I) = Image.FromFile(Replace(Report, ".PDF", I & ".JPG"))
            SGIP(I) = Image.FromFile(Replace(Report, ".PDF", "P" & I & ".JPG"))
        Next
        Dim IDP As Boolean = True
        SaveSatellite(sReport, CreateGraphics)
        Dim SI As Image = Image.FromFile(ADPath & "Satellite.JPG")
        PDF.Clear()
        PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), SF)
        PDF.DrawString(Me.Tag & {" Daily Percentage", " Monthly", " Yearly"}(ReportT - 1) & " Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), SF)
        SF.Alignment = StringAlignment.Near
        PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), SF)
        PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), SF)
        PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), SF)
        For I = 0 To DTS.Rows.Count - 1
            ' Stations are listed 15 points apart from y = 155, with commas in coordinates turned
            ' into dots.
            PDF.DrawString((I + 1) & ". " & DTS.Rows(I)("Name") & " (" & Replace(DTS.Rows(I)("X") & "", ",", ".") & ", " & Replace(DTS.Rows(I)("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), SF)
        Next
        PDF.DrawString("Date Range :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, I * 15 + 160), SF)
        PDF.DrawString(MinDate & IIf(MinDate = MaxDate, "", " to " & MaxDate), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(117, I * 15 + 160), SF)
        PDF.DrawImage(SI, New RectangleF(50, MapTop(PDF, I * 15 + 200), 500, 500), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
        ' Daily reports put two percentage charts per page, the last alone when the count is odd;
        ' other reports give each period a page with its time-series chart above its percentage
        ' chart.
        If ReportT = 1 Then
            For I = 0 To IG Step 2
                PDF.NewPage()
                PDF.DrawImage(SGIP(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
                If I < IG Then PDF.DrawImage(SGIP(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            Next
        Else
            For I = 0 To IG
                PDF.NewPage()
                PDF.DrawImage(SGI(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
                PDF.DrawImage(SGIP(I), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            Next
        End If
        Application.DoEvents()
        If File.Exists(Report) Then File.Delete(Report)
        PDF.Save(Report)
        wReport.Navigate(Report)
' Images must be disposed before their files are deleted, since Image.FromFile keeps the file open
' until disposal.
L0:
        If Not IsNothing(SI) Then SI.Dispose()
        For I = 0 To IG
            If ReportT > 1 Then
                If IDP Then SGI(I).Dispose()
                File.Delete(Replace(Report, ".PDF", I & ".JPG"))
            End If
            If IDP Then SGIP(I).Dispose()
            File.Delete(Replace(Report, ".PDF", "P" & I & ".JPG"))
        Next
        Enable(True)
        ' On cancel the viewer keeps the report only if it was already showing it; otherwise it is
        ' blanked.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
        Exit Sub
' The error text is shown and the cleanup at L0 still runs.
L1:     MsgBox(Err.Description)
        GoTo L0
    End Sub
End Class
