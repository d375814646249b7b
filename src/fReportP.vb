' Builds a PDF profile report for one monitoring station: the user picks a station in the tree, a
' primary field parameter, and optionally a second field parameter and a third parameter from
' another category. ViewReport checks the choices through HasID, lists the sampling dates, shows
' the station on a map page (ViewSatellite) and lays out the chart. For each date it calls
' ViewGraph, which plots values against depth and saves one JPG; ViewGraph in turn calls ViewRange
' and ViewStratification. Those three read form-level state that ViewReport sets first: the
' current date row I, the tables DT, DT2 and DTR, the plot bounds PL/PS and the axis ranges
' X/XMin. A screen capture of the map and the JPGs are then assembled into a PDF that is previewed
' in the browser control. Option Compare Text makes every string comparison and Like test here
' case-insensitive.
Option Compare Text

Public Class fReportP
    ''' <summary>
    ''' DT is reused for many successive queries. DTR first holds per-category counts during load,
    ''' then the list of dates. DT2 holds the per-depth third-parameter averages for one date.
    ''' </summary>
    Dim DT, DT2, DTR As New DataTable
    Dim HasP2, HasP3 As Boolean
    Dim Parameter, Station, ID, ID2 As String
    ''' <summary>
    ''' P(0..2) hold the three selected parameter names. Unit is indexed by list position, so index
    ''' 0 belongs to the "-" entry and stays unset.
    ''' </summary>
    Dim P(2), Unit() As String
    ''' <summary>
    ''' LL/LS keep the legend's location and size and PL/PS the plot area's, captured after a render
    ''' so that labels can be placed relative to them.
    ''' </summary>
    Dim LL, PL As Point
    Dim LS, PS As Size
    Dim C(2) As Color
    ''' <summary>
    ''' Index 0 is the primary parameter, 1 the second and 2 the third. XMin is the auto-scaled axis
    ''' minimum and X the axis span (max minus min).
    ''' </summary>
    Dim X(2), XMin(2) As Double
    ''' <summary>
    ''' Metalimnion top and bottom depths for the current date. A value of 0 means no metalimnion
    ''' was recorded.
    ''' </summary>
    Dim MD1, MD2 As Single
    ''' <summary>
    ''' Temporary PDF under ADPath. It is overwritten on each run and deleted on load and on close.
    ''' </summary>
    Private Report As String = ADPath & "ReportDP.PDF"
    Dim I, I2 As Integer
    ''' <summary>
    ''' Series index of the third parameter: 2 when a second parameter is charted, otherwise 1.
    ''' </summary>
    Dim IP As Byte
    ''' <summary>
    ''' Index of the last graph JPG saved. It starts at -1, so after n dates it is n-1 and the files
    ''' are ReportDP0 to ReportDP(n-1).
    ''' </summary>
    Dim IG As Integer

#Region "Form"
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        ' While a report is being built bView is disabled, so Close only raises the shared Cancel
        ' flag, which ViewReport's loop checks, instead of closing the form mid-run.
        If Not bView.Enabled Then Cancel = True : Exit Sub
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        dSave.FileName = "Field Daily Report"
        If dSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Nothing is copied until a report PDF exists.
        If dSave.FileName = "" OrElse Not IO.File.Exists(Report) Then Exit Sub
        ' File.Copy without overwrite throws if the target exists. Replacement was already
        ' confirmed in dSave_FileOk, so the old file is removed first.
        If IO.File.Exists(dSave.FileName) Then IO.File.Delete(dSave.FileName)
        IO.File.Copy(Report, dSave.FileName)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub dSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        If IO.File.Exists(dSave.FileName) Then
            ' Answering No cancels the dialog's OK, which keeps it open for another name.
            e.Cancel = MsgBox("File already exists." & vbNewLine & "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No
        End If
    End Sub

    Private Sub fReportP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cleanup failures, such as a file still in use, are ignored so that the remaining steps
        ' still run.
        On Error Resume Next
        Application.DoEvents()
        ' The browser is pointed away before the map page and the PDF it may be showing are
        ' deleted.
        wReport.Navigate("")
        If IO.File.Exists(HTMLS) Then IO.File.Delete(HTMLS)
        If IO.File.Exists(Report) Then IO.File.Delete(Report)
        DTR.Dispose()
        DT2.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fReportP_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esc sets the shared Cancel flag that ViewSatellite's wait loop and ViewReport's per-date
        ' loop poll.
        If e.KeyChar = Chr(Windows.Forms.Keys.Escape) Then Cancel = True
    End Sub

    Private Sub fReportP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Q, TN As String
        Dim DTU As New DataTable
        Dim Node As TreeNode
        ' Rows are ordered by project then station. The LEFT JOINs also return projects without
        ' stations, which get a project node but no children.
        GetData(DT, QSQL2("SELECT DISTINCT StationID, Station.Name AS StationN, X, Y, Project.ID, Project.Name FROM ([Field] LEFT JOIN Station ON [Field].StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name"), True)
        With DT
            For Me.I = 0 To .Rows.Count - 1
                With .Rows(I)
                    ' A new project node is started whenever the project name changes from the
                    ' previous row.
                    If TN <> .Item("Name") Then
                        TN = .Item("Name")
                        Node = TV.Nodes.Add("P" & .Item("ID"), .Item("Name"), 0, 0)
                    End If
                    If Not IsDBNull(.Item("StationN")) Then
                        ' The station key embeds its ID and coordinates, for example "S12 X=1.5
                        ' Y=2.5". HasID and ViewSatellite parse this key, and commas become dots
                        ' so the numbers read as decimals on any locale.
                        Node.Nodes.Add("S" & .Item("StationID") & _
                                       " X=" & Replace(.Item("X") & "", ",", ".") & _
                                       " Y=" & Replace(.Item("Y") & "", ",", "."), .Item("StationN"), 1, 1)
                    End If
                End With
            Next
        End With
        lsParameter.AddItem("-")
        lsParameter2.AddItem("-")
        ' Field parameters in column order fill both field lists after a "-" entry meaning none.
        GetData(DT, QSQL2("SELECT CategoryD.Name, Unit FROM CategoryD LEFT JOIN Category ON CategoryD.CategoryID = Category.ID WHERE Category.Name = 'Field' ORDER BY [Column]"), True)
        ' One extra slot so Unit(I + 1) lines up with list positions. For Temp and pH, the lists
        ' read "-", Temp, pH and Unit(2) is pH's unit.
        ReDim Unit(DT.Rows.Count)
        With DT
            For Me.I = 0 To .Rows.Count - 1
                With .Rows(I)
                    lsParameter.AddItem(.Item("Name"))
                    lsParameter2.AddItem(.Item("Name"))
                    Q = "[" & .Item("Name") & "]"
                    ' Builds one averaged, 4-decimal select term per field parameter. IIfQ chooses
                    ' between the halved and plain value based on the companion column named with
                    ' a trailing "<". The string keeps a leading comma so it can be appended after
                    ' the Depth column in ViewReport.
                    Parameter &= ", Round(Avg(" & IIfQ("[" & .Item("Name") & "<] <> 0", Q & " / 2", Q, "") & "), 4) + 0 AS " & Q
                    Unit(I + 1) = .Item("Unit")
                End With
            Next
        End With
        ' DTU feeds the third-parameter list. Only the Parameter column is shown, while
        ' CategoryID, CategoryN and Unit are read back through lsParameter3.Columns.
        DTU.Columns.Add("Parameter")
        DTU.Columns.Add("CategoryID", GetType(Byte))
        DTU.Columns.Add("CategoryN")
        DTU.Columns.Add("CategoryDN")
        DTU.Columns.Add("Unit")
        DTU.Rows.Add()
        DTU.Rows(0).Item("Parameter") = "-"
        DTU.Rows(0).Item("CategoryDN") = "-"
        ' Rows are ordered by category and column, which the grouping loop below depends on.
        GetData(DT, QSQL2("SELECT CategoryID, Category.Name, CategoryD.Name AS CategoryDN," & _
                          IIfQ("CategoryD.UnitID = 0", "CategoryD.Unit", "Unit.Name", "Unit") & _
                          "FROM (Category LEFT JOIN CategoryD ON Category.ID = CategoryD.CategoryID) LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE Category.Name <> 'Field' AND" & QLen & "ColumnS) > 0 ORDER BY Category.ID, [Column]"), True)
        Q = ""
        ' Starting TN at the first category means I = 0 never triggers a count query with an empty
        ' Q.
        TN = DT.Rows(0).Item("Name")
        With DT
            For Me.I = 0 To .Rows.Count
                With .Rows(IIf(I < .Rows.Count, I, I - 1))
                    ' Rows come ordered by category. When the category changes, one count query
                    ' runs for the previous category's columns, and only columns with a nonzero
                    ' count become choices for the third parameter. One pass past the last row
                    ' runs it for the last category, with all its columns in Q.
                    If TN <> .Item("Name") Or I = DT.Rows.Count Then
                        ' Mid(Q, 2) drops the leading comma. The result is one aggregate row with
                        ' one count column per category column.
                        GetData(DTR, QSQL2("SELECT" & Mid(Q, 2) & " FROM [" & TN & "]"), True)
                        For J As Integer = 0 To DTR.Columns.Count - 1
                            ' A column becomes a choice only if it has at least one non-null value
                            ' in that category's table.
                            If Not IsDBNull(DTR.Rows(0).Item(J)) AndAlso DTR.Rows(0).Item(J) > 0 Then
                                DTU.Rows.Add()
                                With DTU.Rows(DTU.Rows.Count - 1)
                                    .Item("Parameter") = TN & " - " & DTR.Columns(J).ColumnName
                                    ' I2 is the first row of the category just counted. Because
                                    ' the count columns follow that category's row order,
                                    ' DT.Rows(I2 + J) is the row for column J. For example, with
                                    ' category A in rows 0 to 2, column J = 1 takes its unit from
                                    ' row 1.
                                    .Item("CategoryID") = DT.Rows(I2).Item("CategoryID")
                                    .Item("CategoryN") = TN
                                    .Item("CategoryDN") = DTR.Columns(J).ColumnName
                                    .Item("Unit") = DT.Rows(I2 + J).Item("Unit")
                                End With
                            End If
                        Next
                        TN = .Item("Name")
                        Q = ""
                        ' Marks where the next category begins. On the pass past the end this
                        ' branch has already run, so nothing further is queried.
                        I2 = I
                    End If
                    Q &= ", Count([" & .Item("CategoryDN") & "]) AS [" & .Item("CategoryDN") & "]"
                End With
            Next
        End With
        ' DTR and DT are cleared so ViewReport starts with empty tables.
        DTR.Reset()
        DT.Reset()
        ' Item 0 is the "-" row, so SelectedIndex 0 means no third parameter.
        lsParameter3.DataSource = DTU
        lsParameter3.Splits(0).DisplayColumns(0).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
        ' Only the Parameter column stays visible. The hidden columns still back the
        ' Columns(n).Text reads in ViewReport and ViewGraph.
        For I = 1 To 4
            lsParameter3.Splits(0).DisplayColumns(I).Visible = False
        Next
        lsParameter.SelectedIndex = 0
        lsParameter2.SelectedIndex = 0
        lsParameter3.SelectedIndex = 0

        SetGraph(Me.Width, Me.Height, sReport, Graph, sTV, TV, pFilter, bView, Nothing, bSave, Nothing, Nothing, bClose)
        With sTV
            .Height += 4
        End With
        With TV
            .Height += 4
        End With
        pReport.Width = sReport.Width - 1
        pReport.Height = sReport.Height - 1
        wReport.Width = sReport.Width - 1
        wReport.Height = sReport.Height
        On Error Resume Next
        ' Any PDF left from an earlier run is removed so bSave cannot copy it.
        If IO.File.Exists(Report) Then IO.File.Delete(Report)
    End Sub

    Public Sub Enable(ByVal Flag As Boolean)
        ' Controls are disabled while a report runs, so settings cannot change mid-run.
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bSave.Enabled = Flag
        bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Collecting Data")
        ' Re-enabling leaves the browser showing whatever the run produced.
        If Flag Then Exit Sub
        wReport.Navigate("")
        wReport.Visible = True
    End Sub

    Public Function HasID() As Boolean
        ' Level 0 nodes are projects, so only a station node passes. Every early exit leaves the
        ' function's default False.
        If IsNothing(TV.SelectedNode) OrElse TV.SelectedNode.Level = 0 Then
            MsgBox("Please select a station.", MsgBoxStyle.Exclamation)
            TV.Select()
            Exit Function
        End If
        If lsParameter.SelectedIndex < 1 Then
            MsgBox("Please select parameter.", MsgBoxStyle.Exclamation)
            lsParameter.Select()
            Exit Function
        End If
        Station = TV.SelectedNode.Name
        ' The date filter is qualified as [Field].[Date] because the dates query joins
        ' Metalimnion, which also has a Date column.
        ID = IIf(cRangeD.Checked, Replace(DateRange(lsDate1.Value, lsDate2.Value), "[Date]", "[Field].[Date]"), "")
        ' Takes the ID from the station key. For "S12 X=1.5 Y=2.5", " X=" is at position 4, so
        ' Mid(…, 2, 2) gives "12".
        ID2 = "[Field].StationID = " & Mid(Station, 2, InStr(Station, " X=") - 2)
        ID = IIf(ID = "", ID2, ID2 & " AND" & ID)
        P(0) = lsParameter.Text
        P(1) = lsParameter2.Text
        P(2) = lsParameter3.Text
        HasID = True
    End Function

    Public Sub SaveSatellite()
        Dim G As Graphics = Me.CreateGraphics
        ' A bitmap one pixel larger than the report panel in each direction receives the copy of
        ' that panel's screen area.
        Dim B As New Bitmap(sReport.Width + 1, sReport.Height + 1, G)
        Dim G2 As Graphics = Graphics.FromImage(B)
        Dim hdc1 As IntPtr = G.GetHdc
        Dim hdc2 As IntPtr = G2.GetHdc
        ' Copies the pixels of the area currently covered by sReport on the form, where the map
        ' page is displayed, into the bitmap. The map must already be drawn on screen when this
        ' runs.
        BitBlt(hdc2, 0, 0, sReport.Width + 1, sReport.Height + 1, hdc1, sReport.Left, sReport.Top, &HCC0020)
        G.ReleaseHdc(hdc1)
        G2.ReleaseHdc(hdc2)
        B.Save(ADPath & "Satellite.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        G.Dispose()
        G2.Dispose()
        B.Dispose()
    End Sub

    Public Sub ViewGraph()
        ' Graph2 and Graph3 act as scratch charts: the secondary values are plotted on them only
        ' to read their auto-scaled X-axis bounds.
        With Graph.ChartGroups(0).ChartData.SeriesList
            If HasP2 Then
                Graph.ChartGroups(0).ChartData(1).PointData.Clear()
                Graph2.ChartGroups(0).ChartData(0).PointData.Clear()
                For Me.I2 = 0 To DT.Rows.Count - 1
                    If Not IsDBNull(DT.Rows(I2).Item(P(1))) Then Graph2.ChartGroups(0).ChartData(0).PointData.Add(New PointF(DT.Rows(I2).Item(P(1)), 0))
                Next
                ' GetImage is called before the AxisX bounds are read, so the bounds reflect the
                ' points just added.
                Graph2.GetImage()
                XMin(1) = Graph2.ChartArea.AxisX.Min
                X(1) = Graph2.ChartArea.AxisX.Max - XMin(1)
            End If

            If HasP3 Then
                ' Mid(ID2, 9) removes the "[Field]." prefix (8 characters), giving "StationID =
                ' 12" for the category's own table. The date comes from DTR.Rows(I), the date row
                ' ViewReport's loop is on.
                GetData(DT2, QSQL2("SELECT (DepthF + DepthT) / 2 AS Depth, Round(Avg(" & IIfQ("[" & P(2) & "<] <> 0", "[" & P(2) & "] / 2", "[" & P(2) & "]", "") & "), 4) AS [" & P(2) & "] FROM [" & lsParameter3.Columns(2).Text & "] WHERE " & Mid(ID2, 9) & " AND [Date] =" & DateToS(DTR.Rows(I).Item("Date")) & "GROUP BY (DepthF + DepthT) / 2 ORDER BY (DepthF + DepthT) / 2"), True)
                Graph.ChartGroups(0).ChartData(IP).PointData.Clear()
                Graph3.ChartGroups(0).ChartData.SeriesList(0).PointData.Clear()
                For Me.I2 = 0 To DT2.Rows.Count - 1
                    If Not IsDBNull(DT2.Rows(I2).Item(P(2))) Then Graph3.ChartGroups(0).ChartData.SeriesList(0).PointData.Add(New PointF(DT2.Rows(I2).Item(P(2)), 0))
                Next
                Graph3.GetImage()
                XMin(2) = Graph3.ChartArea.AxisX.Min
                X(2) = Graph3.ChartArea.AxisX.Max - XMin(2)
            End If
        End With

        Graph.ChartGroups(0).ChartData(0).PointData.Clear()
        For Me.I2 = 0 To DT.Rows.Count - 1
            If Not IsDBNull(DT.Rows(I2).Item(P(0))) Then Graph.ChartGroups(0).ChartData(0).PointData.Add(New PointF(DT.Rows(I2).Item(P(0)), DT.Rows(I2).Item("Depth")))
        Next
        Graph.GetImage()
        XMin(0) = Graph.ChartArea.AxisX.Min
        ' X(0) is the primary span that the secondary series are scaled into.
        X(0) = Graph.ChartArea.AxisX.Max - Graph.ChartArea.AxisX.Min
        If HasP2 Then
            Graph.ChartGroups(0).ChartData(1).PointData.Clear()
            For Me.I2 = 0 To DT.Rows.Count - 1
                ' Maps each second-parameter value onto the primary axis. With P2 auto-scaled to
                ' 0..20 and the primary axis to 5..15, the value 10 plots at (10 - 0) * 10 / 20 +
                ' 5 = 10. ViewRange then labels that band with the real P2 values.
                If Not IsDBNull(DT.Rows(I2).Item(P(1))) Then Graph.ChartGroups(0).ChartData(1).PointData.Add(New PointF((DT.Rows(I2).Item(P(1)) - XMin(1)) * X(0) / X(1) + XMin(0), DT.Rows(I2).Item("Depth")))
            Next
        End If
        If HasP3 Then
            Graph.ChartGroups(0).ChartData(IP).PointData.Clear()
            For Me.I2 = 0 To DT2.Rows.Count - 1
                ' Third-parameter depths come from DT2, the category table, so its points can sit
                ' at depths different from the field data.
                If Not IsDBNull(DT2.Rows(I2).Item(P(2))) Then Graph.ChartGroups(0).ChartData(IP).PointData.Add(New PointF((DT2.Rows(I2).Item(P(2)) - XMin(2)) * X(0) / X(2) + XMin(0), DT2.Rows(I2).Item("Depth")))
            Next
        End If
        ' Stratification zones use the Y-axis bounds computed by the GetImage call above.
        If cViewS.Checked Then ViewStratification()
        If HasP2 Or HasP3 Then ViewRange()
        Graph.Header.Text = DTR.Rows(I).Item("Date")
        IG += 1
        ' IG goes up before the save, so the first date writes ReportDP0.
        Graph.SaveImage(ADPath & "ReportDP" & IG & ".JPG", Drawing.Imaging.ImageFormat.Jpeg)
    End Sub

    Public Sub ViewReport()
        Dim IV() As Image, Flag As Boolean

        If Not HasID() Then Exit Sub
        On Error GoTo ErrorHandler
        ' Position 0 in each list is "-", meaning the parameter is not charted.
        HasP2 = lsParameter2.SelectedIndex > 0
        HasP3 = lsParameter3.SelectedIndex > 0
        IP = IIf(HasP2, 2, 1)
        IG = -1
        ' Each row is one sampling date with that day's metalimnion depths, or nulls where none
        ' match. The ORDER BY is only added when DBType is not 0.
        GetData(DTR, QSQL2("SELECT DISTINCT [Field].[Date], Metalimnion.DepthF, Metalimnion.DepthT FROM [Field] LEFT JOIN Metalimnion ON [Field].StationID = Metalimnion.StationID AND [Field].[Date] = Metalimnion.[Date] WHERE " & ID & IIf(DBType = 0, "", " ORDER BY [Field].[Date]")), False)
        If DTR.Rows.Count = 0 Then Exit Sub
        Enable(False)
        ' Blocks about five seconds while the map loads. Esc during that wait ends the run through
        ' FINAL.
        ViewSatellite()
        If Cancel Then GoTo FINAL
        With Graph.ChartGroups(0).ChartData.SeriesList
            .Clear()
            .AddNewSeries()

            ' A stored colour is an ARGB integer. A null colour falls back to a default.
            GetData(DT, QSQL("SELECT Color FROM CategoryD WHERE CategoryID = 1 AND Name = """ & P(0) & """"), True)
            If IsDBNull(DT.Rows(0).Item("Color")) Then
                C(0) = DefaultColor
            Else
                C(0) = Color.FromArgb(DT.Rows(0).Item("Color"))
            End If
            With .Item(0)
                .Label = P(0)
                .FillStyle.Color1 = C(0)
                .LineStyle.Thickness = 2
                .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Dot
                .SymbolStyle.Color = C(0)
            End With

            If HasP2 Then
                .AddNewSeries()
                GetData(DT, QSQL("SELECT Color FROM CategoryD WHERE CategoryID = 1 AND Name = """ & P(1) & """"), False)
                If IsDBNull(DT.Rows(0).Item("Color")) Then
                    C(1) = Color.FromArgb(198, 80, 74)
                Else
                    C(1) = Color.FromArgb(DT.Rows(0).Item("Color"))
                End If
                With .Item(1)
                    .Label = P(1)
                    .FillStyle.Color1 = C(1)
                    .LineStyle.Thickness = 2
                    .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Dot
                    .SymbolStyle.Color = C(1)
                End With
            End If

            If HasP3 Then
                .AddNewSeries()
                GetData(DT, QSQL("SELECT Color FROM CategoryD WHERE CategoryID = " & Val(lsParameter3.Columns(1).Text) & " AND Name = """ & P(2) & """"), False)
                If IsDBNull(DT.Rows(0).Item("Color")) Then
                    ' The fallback colour depends on whether the third parameter is series 1 or
                    ' series 2.
                    C(IP) = IIf(IP = 1, Color.FromArgb(198, 80, 74), Color.FromArgb(156, 186, 90))
                Else
                    C(IP) = Color.FromArgb(DT.Rows(0).Item("Color"))
                End If
                With .Item(IP)
                    .Label = P(2)
                    ' The third parameter is drawn as unconnected boxes, unlike the lines of the
                    ' field parameters.
                    .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.None
                    .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
                    .SymbolStyle.Color = C(IP)
                    .SymbolStyle.OutlineColor = Me.ForeColor
                End With
            End If
        End With

        With Graph.Legend
            .Visible = HasP2 Or HasP3
            If .Visible Then
                .Size = New Size(-1, -1)
                .Location = New Point(Graph.Width - .Size.Width - 20, .Location.Y)
                ' Renders once so the legend's resulting location and size can be captured into
                ' LL/LS.
                Graph.GetImage()
                LL = .Location
                LS = .Size
            End If
        End With

        With Graph.ChartArea
            .Location = New Point(.Location.X, IIf(cViewS.Checked, 40, 27))
            ' The height drops by 39 for each secondary axis band and the bottom margin is 12 with
            ' a legend, 6 without. For a 600-high chart with top 27 and only P2: 600 - 27 - 39 -
            ' 12 = 522.
            .Size = New Size(Graph.Width - Location.X - IIf(HasP2 Or HasP3, LS.Width + 30, 0), Graph.Height - .Location.Y - IIf(HasP2, 39, 0) - IIf(HasP3, 39, 0) - IIf(HasP2 Or HasP3, 12, 6))
            ' Renders again so PlotArea reports its final bounds for the label placement below.
            Graph.GetImage()
            PL = .PlotArea.Location
            PS = .PlotArea.Size
        End With

        Dim N As String
        For Me.I = 0 To Graph.ChartLabels.LabelsCollection.Count - 1
            N = Graph.ChartLabels(I).Name
            ' Labels are switched by name prefix: X2* follow the second parameter, X3* the third,
            ' and S* the stratification option. All others stay visible.
            Graph.ChartLabels(I).Visible = IIf(N Like "X2*", HasP2, IIf(N Like "X3*", HasP3, IIf(N Like "S*", cViewS.Checked, True)))
        Next
        With Graph.ChartLabels
            .Item("Y").AttachMethodData.Y = PL.Y + (PS.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = PL.X + (PS.Width - .Item("X").Size.Width) / 2
            .Item("X").Text = P(0) & " (" & Unit(lsParameter.SelectedIndex) & ")"
            ' Offsets below the plot stack: X title at 30, P2 line at 45, P2 tick values at 55, P2
            ' title at 67. The P3 band moves down 37 (to 82, 92, 104) when P2 is also shown.
            .Item("X").AttachMethodData.Y = PL.Y + PS.Height + 30

            .Item("Legend").Visible = HasP2 Or HasP3
            .Item("LegendS").Visible = HasP2 Or HasP3
            If HasP2 Or HasP3 Then
                .Item("Legend").AttachMethodData.X = LL.X
                .Item("Legend").AttachMethodData.Y = LL.Y - 12
                .Item("LegendS").AttachMethodData.X = LL.X - 10
                .Item("LegendS").AttachMethodData.Y = LL.Y + LS.Height / 2 - 10
                .Item("LegendS").Size = New Size(LS.Width + 15, LS.Height + 32)
            End If

            If cViewS.Checked Then
                .Item("SC1").Style.BackColor = MiscColor(1)
                .Item("SC2").Style.BackColor = MiscColor(2)
                .Item("SC3").Style.BackColor = MiscColor(3)
                .Item("SC4").Style.BackColor = MiscColor(4)
            End If
            If HasP2 Then
                .Item("X2").Text = P(1) & " (" & Unit(lsParameter2.SelectedIndex) & ")"
                .Item("X2").AttachMethodData.X = PL.X + (PS.Width - .Item("X2").Size.Width) / 2
                .Item("X2").AttachMethodData.Y = PL.Y + PS.Height + 67
                .Item("X2L").AttachMethodData.X = PL.X
                .Item("X2L").AttachMethodData.Y = PL.Y + PS.Height + 45
                .Item("X2L").Size = New Size(PS.Width, 2)
                .Item("X2L").Style.BackColor = C(1)
            End If
            If HasP3 Then
                .Item("X3").Text = P(2) & " (" & lsParameter3.Columns(4).Text & ")"
                .Item("X3").AttachMethodData.X = PL.X + (PS.Width - .Item("X3").Size.Width) / 2
                .Item("X3").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 104, 67)
                .Item("X3L").AttachMethodData.X = PL.X
                .Item("X3L").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 82, 45)
                .Item("X3L").Size = New Size(PS.Width, 2)
                .Item("X3L").Style.BackColor = C(IP)
            End If
        End With

        ' Zones 0 to 3 take MiscColor 1 to 4, matching the legend swatches SC1 to SC4.
        ' ViewStratification later decides which zone shows.
        For I = 0 To 3
            Graph.ChartArea.PlotArea.AlarmZones(I).BackColor = MiscColor(I + 1)
            Graph.ChartArea.PlotArea.AlarmZones(I).Visible = cViewS.Checked
        Next

        Dim SF As New StringFormat
        SF.Alignment = StringAlignment.Center
        I = 0
        For Me.I = 0 To DTR.Rows.Count - 1
            ' Averages every field parameter per midpoint depth for this date. A sample taken from
            ' 2 to 4 m lands at depth 3.
            GetData(DT, QSQL2("SELECT (DepthF + DepthT) / 2 AS Depth" & Parameter & " FROM [Field] WHERE " & ID2 & " AND [Date] =" & DateToS(DTR.Rows(I).Item("Date")) & "GROUP BY (DepthF + DepthT) / 2 ORDER BY (DepthF + DepthT) / 2"), False)

            MD1 = 0 : MD2 = 0
            If Not IsDBNull(DTR.Rows(I).Item("DepthF")) Then MD1 = DTR.Rows(I).Item("DepthF")
            If Not IsDBNull(DTR.Rows(I).Item("DepthT")) Then MD2 = DTR.Rows(I).Item("DepthT")
            ViewGraph()
            Application.DoEvents()
            If Cancel Then GoTo FINAL
            ' Progress scales with dates done. With 10 dates and Maximum 100, the third date sets
            ' 30.
            fMain.rProgress.Value = (I + 1) / DTR.Rows.Count * fMain.rProgress.Maximum
        Next
        ReDim IV(IG)
        For Me.I = 0 To IG
            IV(I) = Image.FromFile(ADPath & "ReportDP" & I & ".JPG")
        Next
        ' Flag records that IV was filled, so FINAL only disposes images that were loaded.
        Flag = True
        ' Captures the map on screen now that the graphs are saved.
        SaveSatellite()
        Dim I2 As Image = Image.FromFile(ADPath & "Satellite.JPG")
        With PDF
            .Clear()
            .DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, New RectangleF(0, 40, 594, 36), SF)
            .DrawString("Profile Daily Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, New RectangleF(0, 60, 594, 36), SF)
            SF.Alignment = StringAlignment.Near
            .DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 120), SF)
            .DrawString(TV.SelectedNode.Parent.Text, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), SF)
            .DrawString("Station Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 140), SF)
            .DrawString(TV.SelectedNode.Text, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 140), SF)
            .DrawString("Date Range :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, New PointF(50, 160), SF)
            ' The date range shows the first and last rows of DTR, or just one date when only one
            ' exists.
            .DrawString(DTR.Rows(0).Item("Date") & IIf(DTR.Rows.Count = 1, "", " to " & DTR.Rows(DTR.Rows.Count - 1).Item("Date")), New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(117, 160), SF)
            .DrawImage(I2, New RectangleF(50, 300, 500, 500), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
            ' Two graphs per page after the title page. With IG = 4 the pages hold 0 and 1, then 2
            ' and 3, then 4 alone.
            For Me.I = 0 To IG Step 2
                .NewPage()
                .DrawImage(IV(I), New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
                If I < IG Then
                    .DrawImage(IV(I + 1), New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, C1.C1Pdf.ImageSizeModeEnum.Scale)
                End If
            Next
            Application.DoEvents()
            If IO.File.Exists(Report) Then IO.File.Delete(Report)
            .Save(Report)
            wReport.Navigate(Report)
        End With

' Both normal completion and cancel or error paths end here to release images, remove the
' temporary JPGs and re-enable the form.
FINAL:
        If Not IsNothing(I2) Then I2.Dispose()
        For Me.I = 0 To IG
            If Flag Then IV(I).Dispose()
            IO.File.Delete(ADPath & "ReportDP" & I & ".JPG")
        Next
        ' On cancel the browser keeps showing the report if it already was, otherwise it is
        ' blanked.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))
        Enable(True)
        Exit Sub
ErrorHandler:
        ' Any error is shown, then the same cleanup runs.
        MsgBox(Err.Description)
        GoTo FINAL
    End Sub

    Public Sub ViewRange(Optional ByVal Stratification As Boolean = True)
        ' Draws five tick values for each secondary axis at 0, ¼, ½, ¾ and the full plot width.
        ' With XMin(1) = 0 and X(1) = 20 they read 0, 5, 10, 15, 20. P2 values are rounded to 2
        ' decimals, P3 values to 3.
        With Graph.ChartLabels
            If HasP2 Then
                .Item("X20").Text = Math.Round(XMin(1), 2)
                .Item("X20").AttachMethodData.X = PL.X - .Item("X20").Size.Width / 2
                .Item("X20").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X21").Text = Math.Round(XMin(1) + X(1) / 4, 2)
                .Item("X21").AttachMethodData.X = PL.X + PS.Width / 4 - .Item("X21").Size.Width / 2
                .Item("X21").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X22").Text = Math.Round(XMin(1) + X(1) / 2, 2)
                .Item("X22").AttachMethodData.X = PL.X + PS.Width / 2 - .Item("X22").Size.Width / 2
                .Item("X22").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X23").Text = Math.Round(XMin(1) + X(1) * 0.75, 2)
                .Item("X23").AttachMethodData.X = PL.X + PS.Width * 0.75 - .Item("X23").Size.Width / 2
                .Item("X23").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X24").Text = Math.Round(XMin(1) + X(1), 2)
                .Item("X24").AttachMethodData.X = PL.X + PS.Width - .Item("X24").Size.Width / 2
                .Item("X24").AttachMethodData.Y = PL.Y + PS.Height + 55
            End If
            If HasP3 Then
                .Item("X30").Text = Math.Round(XMin(2), 3)
                .Item("X30").AttachMethodData.X = PL.X - .Item("X30").Size.Width / 2
                ' Rows of P3 tick values move down from 55 to 92 when a P2 band sits above them.
                .Item("X30").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X31").Text = Math.Round(XMin(2) + X(2) / 4, 3)
                .Item("X31").AttachMethodData.X = PL.X + PS.Width / 4 - .Item("X31").Size.Width / 2
                .Item("X31").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X32").Text = Math.Round(XMin(2) + X(2) / 2, 3)
                .Item("X32").AttachMethodData.X = PL.X + PS.Width / 2 - .Item("X32").Size.Width / 2
                .Item("X32").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X33").Text = Math.Round(XMin(2) + X(2) * 0.75, 3)
                .Item("X33").AttachMethodData.X = PL.X + PS.Width * 0.75 - .Item("X33").Size.Width / 2
                .Item("X33").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X34").Text = Math.Round(XMin(2) + X(2), 3)
                .Item("X34").AttachMethodData.X = PL.X + PS.Width - .Item("X34").Size.Width / 2
                .Item("X34").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
            End If
        End With
    End Sub

    Public Sub ViewSatellite()
        Dim I As Double, S As String
        If IO.File.Exists(HTMLS) Then IO.File.Delete(HTMLS)

        ' For "S12 X=1.5 Y=2.5", S becomes "1.5 Y=2.5", so X is "1.5" and Y is "2.5". Missing
        ' coordinates become 0 so the script stays valid.
        S = Mid(Station, InStr(Station, "X=") + 2)
        Dim X As String = Mid(S, 1, InStr(S, " Y=") - 1)
        Dim Y As String = Mid(S, InStr(S, " Y=") + 3)
        If X = "" Then X = 0
        If Y = "" Then Y = 0

        ' Writes a page that loads the Google Earth API and places one styled placemark, named
        ' after the station, at the parsed coordinates.
        Dim FileWriter As New IO.StreamWriter(HTMLS)
        FileWriter.WriteLine("<!DOCTYPE html PUBLIC '-//W3C//DTR XHTML 1.0 Transitional//EN' 'http://www.w3.org/TR/xhtml1/DTR/xhtml1-transitional.DTR'>")
        FileWriter.WriteLine("<html>")
        FileWriter.WriteLine()
        FileWriter.WriteLine("<meta name='viewport' content='initial-scale=1.0, user-scalable=no' />")
        FileWriter.WriteLine()
        FileWriter.WriteLine("<style type='text/css'>")
        FileWriter.WriteLine(vbTab & "html {height: 100%}")
        FileWriter.WriteLine(vbTab & "body {height: 100%; margin: 0px; padding: 0px}")
        FileWriter.WriteLine(vbTab & "#map_canvas {height: 100%}")
        FileWriter.WriteLine("</style>")
        FileWriter.WriteLine()
        FileWriter.WriteLine("<head>")
        FileWriter.WriteLine(vbTab & "<script src='http://www.google.com/jsapi?key=YOUR_API_KEY'></script>")
        FileWriter.WriteLine(vbTab & "<script>")
        FileWriter.WriteLine(vbTab & vbTab & "google.load('earth', '1');")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & "function init() {google.earth.createInstance('map3d', initCallback, failureCallback)}")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & "function initCallback(object) {")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "var ge = object;")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "ge.getWindow().setVisibility(true);")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "ge.getNavigationControl().setVisibility(ge.VISIBILITY_AUTO);")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "var placemark;")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "var icon = ge.createIcon('');")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "icon.setHref('http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png');")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "var style = ge.createStyle('');")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "style.getIconStyle().setIcon(icon);")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "style.getIconStyle().setScale(1.2);")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "style.getIconStyle().getColor().set('ff3232fa');")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "var point;")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "placemark = ge.createPlacemark('');")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "placemark.setname(""" & TV.SelectedNode.Text & """);")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "point = ge.createPoint('');")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "point.setLatitude(" & X & ");")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "point.setLongitude(" & Y & ");")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "placemark.setGeometry(point);")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "ge.getFeatures().appendChild(placemark);")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "placemark.setStyleSelector(style);")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "var view = ge.createLookAt('');")
        ' The camera looks at the same X/Y pair used for the placemark, at a range of 85000.
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "view.set(" & X & ", " & Y & ", 0, ge.ALTITUDE_RELATIVE_TO_GROUND, 0, 0, 85000);")
        FileWriter.WriteLine(vbTab & vbTab & vbTab & "ge.getView().setAbstractview(view);")
        FileWriter.WriteLine(vbTab & vbTab & "}")
        FileWriter.WriteLine()
        FileWriter.WriteLine(vbTab & vbTab & "function failureCallback(object) {}")
        FileWriter.WriteLine(vbTab & "</script>")
        FileWriter.WriteLine("</head>")
        FileWriter.WriteLine()
        FileWriter.WriteLine("<body onload='init()'>")
        FileWriter.WriteLine(vbTab & "<div id='map3d' style='height: 100%; width: 100%'></div>")
        FileWriter.WriteLine("</body>")
        FileWriter.WriteLine()
        FileWriter.WriteLine("</html>")

        FileWriter.Close()
        FileWriter.Dispose()
        wReport.Navigate(HTMLS)
        ' Pumps messages for up to five seconds of Timer seconds so the page can render before
        ' SaveSatellite captures it. Esc or Close ends the wait early.
        I = DateAndTime.Timer
        Do
            Application.DoEvents()
        Loop While DateAndTime.Timer - I <= 5 And Not Cancel
        fMain.lStatus.Text = "Generating report... (press Esc to cancel)"
    End Sub

    Public Sub ViewStratification()
        Dim D1 As Single
        Dim Min As Single = Graph.ChartArea.AxisY.Min
        Dim Max As Single = Graph.ChartArea.AxisY.Max

        ' The depths are swapped so that MD1 is the upper boundary and MD2 the lower one.
        If MD1 > MD2 Then D1 = MD1 : MD1 = MD2 : MD2 = D1
        If MD1 < Min Then MD1 = Min
        ' A missing bottom depth (0) or one beyond the axis extends the metalimnion to the axis
        ' maximum.
        If MD2 = 0 Or MD2 > Max Then MD2 = Max
        With Graph.ChartLabels
            ' A nonzero MD1 shows the three-layer scheme and hides the isothermal one, and vice
            ' versa. With an axis of 0..20, DepthF 8 and DepthT 5 give E 0–5, M 5–8 and H 8–20.
            .Item("SC1").Visible = MD1 > 0
            .Item("SC1V").Text = "Epilimnion (" & Min & IIf(Min = MD1, "", " - " & MD1) & " m)"
            .Item("SC1V").Visible = MD1 > 0
            .Item("SC2V").Text = "Metalimnion (" & MD1 & IIf(MD1 = MD2, "", " - " & MD2) & " m)"
            ' Legend items are chained left to right: each swatch sits 5 pixels after the previous
            ' text and each text 30 pixels after it, so positions depend on the measured text
            ' widths.
            .Item("SC2").AttachMethodData.X = .Item("SC1V").AttachMethodData.X + .Item("SC1V").Size.Width + 5
            .Item("SC2").Visible = MD1 > 0
            .Item("SC2V").Text = "Metalimnion (" & MD1 & IIf(MD1 = MD2, "", " - " & MD2) & " m)"
            .Item("SC2V").AttachMethodData.X = .Item("SC1V").AttachMethodData.X + .Item("SC1V").Size.Width + 30
            .Item("SC2V").Visible = MD1 > 0
            .Item("SC3").AttachMethodData.X = .Item("SC2V").AttachMethodData.X + .Item("SC2V").Size.Width + 5
            .Item("SC3").Visible = MD1 > 0
            .Item("SC3V").Text = "Hypolimnion (" & MD2 & IIf(MD2 = Max, "", " - " & Max) & " m)"
            .Item("SC3V").AttachMethodData.X = .Item("SC2V").AttachMethodData.X + .Item("SC2V").Size.Width + 30
            .Item("SC3V").Visible = MD1 > 0

            .Item("SC4").Visible = MD1 = 0
            .Item("SC4V").Text = "Isothermal (0" & IIf(Max = 0, "", " - " & Max) & " m)"
            .Item("SC4V").Visible = MD1 = 0
        End With
        ' Every zone spans the full X axis, so only its depth extents differ.
        For I2 = 0 To 3
            Graph.ChartArea.PlotArea.AlarmZones(I2).NearExtent = Graph.ChartArea.AxisX.Min
            Graph.ChartArea.PlotArea.AlarmZones(I2).FarExtent = Graph.ChartArea.AxisX.Max
        Next
        With Graph.ChartArea.PlotArea.AlarmZones
            .Item("E").UpperExtent = Min
            .Item("E").LowerExtent = MD1
            .Item("E").Visible = MD1 > 0
            .Item("M").UpperExtent = MD1
            .Item("M").LowerExtent = MD2
            .Item("M").Visible = MD1 > 0
            .Item("H").UpperExtent = MD2
            .Item("H").LowerExtent = Max
            .Item("H").Visible = MD1 > 0
            .Item("I").UpperExtent = 0
            .Item("I").LowerExtent = Max
            .Item("I").Visible = MD1 = 0
        End With
    End Sub
#End Region
End Class
