Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Analysis > Trophic State Index: Carlson's index from Secchi depth, chlorophyll-a and total
''' phosphorus (each a parameter of the database) over time at the chosen stations, on the trophic
''' category bands drawn in MiscColor(13).
''' </summary>
Public Class fAnalysisT
    ''' <summary>
    ''' DT holds the merged rows of all three indices, which both the graph and Export read; DTC is
    ''' refilled with each index's query result before it is merged in.
    ''' </summary>
    Private DT As New DataTable, DTC As New DataTable
    ' The station categories' parameters (ViewParameter) behind the three lists, in list order.
    Private tvH As New TreeView, Nodes(-1) As TreeNode
    ''' <summary>
    ''' Filled by HasID in ViewGraph; Project is written into every exported row.
    ''' </summary>
    Private Project, Station As String

#Region " Form "
    Private Sub fAnalysisT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esc only raises Cancel. The export loop polls it.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub
    ''' <summary>
    ''' The three lists get identical entries in the same order as Nodes, so any list's
    ''' SelectedIndex indexes Nodes directly.
    ''' </summary>
    Private Sub fAnalysisT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ' tvH acts only as the parameter tree handed to HasID; ViewGraph picks its nodes through
        ' Nodes.
        ViewParameter(tvH, True, False)
        For Each T As TreeNode In tvH.Nodes
            For Each P As TreeNode In T.Nodes
                ReDim Preserve Nodes(Nodes.Length)
                Nodes(Nodes.Length - 1) = P
                ' Each entry shows the category after the parameter, because two categories can
                ' hold parameters of the same name.
                lsSD.AddItem(P.Text & ";" & T.Text)
                lsChl.AddItem(P.Text & ";" & T.Text)
                lsTP.AddItem(P.Text & ";" & T.Text)
            Next
        Next
        AddTimeLabel(lsTimeI, True, True)
        SetGraph(Width, Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, Nothing, bClose)
    End Sub
#End Region

#Region " Control "
    ''' <summary>
    ''' Besides the form, this frees the two tables and the tree that the form creates itself.
    ''' </summary>
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        DTC.Dispose()
        DT.Dispose()
        tvH.Dispose()
        Dispose()
    End Sub
    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Trophic State Index") Then Exit Sub
        ' Either failed check above leaves the form untouched; disabling the controls keeps DT
        ' from being rebuilt while Export walks it.
        Enable(False)
        Export()
        Enable(True)
    End Sub
    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub
    Private Sub cGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub
    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup)
    End Sub
    ''' <summary>
    ''' Only redraws the time axis of the current graph, with no new query, and does nothing before
    ''' any data has been loaded.
    ''' </summary>
    Private Sub lsTimeI_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        If DT.Rows.Count > 0 Then ViewTime(Graph, DT, lsTimeI, lsTimeI, False)
    End Sub
#End Region

#Region " Function "
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Exporting Trophic State Index")
    End Sub
    Public Sub Export()
        On Error GoTo PrErr
        Dim LC As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim xlApp As Object, xlBook As Object, xlSheet As Object, I As Integer
        ' The en-US culture is in force while cells are written and is restored at PrEnd on every
        ' exit path.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        xlApp = New Microsoft.Office.Interop.Excel.Application
        xlBook = xlApp.Workbooks.Add
        ' Only the first worksheet is kept.
        Do While xlBook.Worksheets.Count >= 2
            xlBook.Worksheets(xlBook.Worksheets.Count).Delete()
        Loop
        xlSheet = xlBook.Worksheets(1)
        SetWorksheet(xlSheet, "Trophic State Index")
        Dim Head() As String = {"Project Name", "Station Name", "Date", "Index", "Parameter", "Value", "Unit", "TSI"}
        For I = 0 To 7
            xlSheet.Cells(1, I + 1) = Head(I)
        Next
        xlSheet.Columns("A:B").ColumnWidth = 20.71
        xlSheet.Columns("C:H").ColumnWidth = 12
        ' Data starts at row 3 as in the other exports, so row 2 stays empty here.
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                xlSheet.Cells(I + 3, 1) = Project
                xlSheet.Cells(I + 3, 2) = .Item("StationN")
                xlSheet.Cells(I + 3, 3) = .Item("Date")
                xlSheet.Cells(I + 3, 4) = "TSI (" & .Item("Index") & ")"
                xlSheet.Cells(I + 3, 5) = .Item("Parameter")
                xlSheet.Cells(I + 3, 6) = .Item("V")
                xlSheet.Cells(I + 3, 7) = .Item("Unit")
                xlSheet.Cells(I + 3, 8) = .Item("TSI")
            End With
            My.Application.DoEvents()
            If Cancel Then Exit For
            ' The bar is scaled to rows done: 25 of 50 rows with a maximum of 100 gives 50.
            My.Forms.fMain.rProgress.Value = ((I + 1) / DT.Rows.Count) * My.Forms.fMain.rProgress.Maximum
        Next
' Reached both after the loop and from PrErr; a cancelled or failed export closes the workbook
' without saving, and otherwise it is saved to FileName.
PrEnd:
        If xlBook IsNot Nothing Then
            If Cancel Then
                xlBook.Close(False)
            Else
                xlBook.Close(True, FileName)
            End If
        End If
        If xlApp IsNot Nothing Then xlApp.Quit()
        If Not Cancel Then MsgBox("Exporting trophic state index finished.", MsgBoxStyle.Information)
        xlSheet = Nothing : xlBook = Nothing : xlApp = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = LC
        Exit Sub
PrErr:
        ' Setting Cancel makes PrEnd discard the workbook and skip the finish message.
        Call MsgBox(Err.Description) : Cancel = True : GoTo PrEnd
    End Sub
    ''' <summary>
    ''' Runs HasID and one query per index (SD, Chl, TP), tags the rows, computes the TSI and merges
    ''' everything into DT before drawing.
    ''' </summary>
    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        Dim Index() As String = {"SD", "Chl", "TP"}, What() As String = {"Secchi depth", "chlorophyll-a", "total phosphorus"}
        Dim List() As C1.Win.C1List.C1Combo = {lsSD, lsChl, lsTP}, C(2) As Color, TSI As Double, V As Double, I As Integer
        Dim Table As String = "", Parameter As String = "", ParameterQ As String = "", FromQ As String = "", Unit As String, CategoryID As Integer, HasS As Boolean
        For I = 0 To 2
            If List(I).SelectedIndex < 0 Then
                ' Without Message, as on automatic refreshes, a missing selection exits silently.
                If Message Then
                    MsgBox("Please select " & What(I) & ".", MsgBoxStyle.Exclamation)
                    List(I).Select()
                End If
                Exit Sub
            End If
        Next
        ' Reset drops both columns and rows, so the first Merge rebuilds DT's schema from DTC.
        DT.Reset()
        For I = 0 To 2
            ' HasID reads the parameter from this node, so each pass queries a different
            ' parameter.
            tvH.SelectedNode = Nodes(List(I).SelectedIndex)
            ' The parameter's colour, or else one of three defaults.
            C(I) = {DefaultColor, Color.FromArgb(34, 150, 60), Color.FromArgb(192, 80, 77)}(I)
            If Not HasID(TV, tvH, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, Nothing, Nothing, Table, CategoryID, Parameter, ParameterQ, C(I), HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub
            ' The unit is taken from the node name, from its fourth character on.
            Unit = Mid(tvH.SelectedNode.Name, 4)
            ' Per station and date, the mean over the sampled depths.
            GetData(DTC, QSQL2("SELECT Station.Name AS StationN," & DateF1(0, Table) & ", Avg(" & ParameterQ & ") AS V" & FromQ & " AND [" & Parameter & "] IS NOT Null GROUP BY Station.Name," & DateF2(0, Table) & "ORDER BY" & DateF2(0, Table) & ", Station.Name"), True)
            ' The tag columns keep the three indices apart once they share DT.
            DTC.Columns.Add("Index")
            DTC.Columns.Add("Parameter")
            DTC.Columns.Add("Unit")
            DTC.Columns.Add("TSI", GetType(Double))
            For Each R As DataRow In DTC.Rows
                R("Index") = Index(I)
                R("Parameter") = Parameter
                R("Unit") = Unit
                ' To the formulas' units: SD in m (ft x 0.3048), chlorophyll-a and TP in µg/L
                ' (mg/L x 1000; mg/m³ is µg/L). A value of 0 or less has no index.
                V = R("V") * IIf(I = 0, IIf(Unit = "ft", 0.3048, 1), IIf(Unit = "mg/L", 1000, 1))
                ' The logarithm needs a positive value, so the row keeps a null TSI and the filter
                ' after the loop drops it.
                If V <= 0 Then Continue For
                ' Carlson's trophic state index (natural logarithms):
                Select Case I
                    Case 0 : TSI = 60 - 14.41 * Math.Log(V)     ' TSI(SD) = 60 - 14.41 ln SD
                    Case 1 : TSI = 9.81 * Math.Log(V) + 30.6    ' TSI(Chl) = 9.81 ln Chl + 30.6
                    Case 2 : TSI = 14.42 * Math.Log(V) + 4.15   ' TSI(TP) = 14.42 ln TP + 4.15
                End Select
                R("TSI") = Math.Round(TSI, 4)
            Next
            ' Merge matches columns by name and appends the rows of this index.
            DT.Merge(DTC)
        Next
        ' Date order, as ViewTime takes the first and the last row as the time span.
        DT = New DataView(DT, "TSI IS NOT NULL", "Date, StationN", DataViewRowState.CurrentRows).ToTable()
        ' Must run before the data series are added, because it clears the series list and its
        ' four legend series are meant to come first.
        ViewBand()
        bExport.Enabled = DT.Rows.Count > 0
        bSaveGraph.Enabled = DT.Rows.Count > 0
        If DT.Rows.Count = 0 Then
            If Message Then MsgBox("There is no data for selected project / station / date range.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' One series per index and station: the index's colour, the station's symbol.
        Dim Stations(-1) As String, S As ChartDataSeries, K As String
        ' Stations are numbered in order of first appearance, so a station keeps the same symbol
        ' across all three indices.
        For Each R As DataRow In DT.Rows
            K = "TSI (" & R("Index") & ") - " & R("StationN")
            If Array.IndexOf(Stations, R("StationN") & "") < 0 Then
                ReDim Preserve Stations(Stations.Length)
                Stations(Stations.Length - 1) = R("StationN") & ""
            End If
            S = Nothing
            ' The series is found by its label, so each index and station pair gets exactly one
            ' series.
            For Each X As ChartDataSeries In Graph.ChartGroups(0).ChartData.SeriesList
                If X.Label = K Then S = X
            Next
            If IsNothing(S) Then
                S = Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                S.Label = K
                ' The colour follows the index's position in Index: SD, Chl or TP.
                S.FillStyle.Color1 = C(Array.IndexOf(Index, R("Index")))
                S.SymbolStyle.Color = S.FillStyle.Color1
                S.SymbolStyle.Shape = CType(Array.IndexOf(Stations, R("StationN") & "") Mod 6 + 1, SymbolShapeEnum)
            End If
            ' x is the day count from the first date, as the graph forms place their points.
            S.PointData.Add(New PointF(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(R("Date"))), R("TSI")))
        Next
        With Graph.ChartArea.AxisY
            ' The axis always covers 0 to 100 and widens to the next multiple of 10: a minimum TSI
            ' of -3.2 gives -10, and a maximum of 104 gives 110.
            .Min = Math.Min(0, Math.Floor(DT.Compute("Min(TSI)", "") / 10) * 10)
            .Max = Math.Max(100, Math.Ceiling(DT.Compute("Max(TSI)", "") / 10) * 10)
        End With
        ViewTime(Graph, DT, lsTimeI, lsTimeI, False)
    End Sub
    ''' <summary>
    ''' The trophic categories as bands across the plot, in MiscColor(13) deepening with the
    ''' category, each named in the legend: oligotrophic below 40, mesotrophic 40 to 50, eutrophic
    ''' 50 to 70, hypereutrophic above 70.
    ''' </summary>
    Private Sub ViewBand()
        ' The outer bounds of ±1000 leave the lowest and highest bands open-ended for any TSI.
        Dim Bound() As Double = {-1000, 40, 50, 70, 1000}
        Dim Name() As String = {"Oligotrophic (< 40)", "Mesotrophic (40 - 50)", "Eutrophic (50 - 70)", "Hypereutrophic (> 70)"}, I As Integer
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        Graph.Header.Text = "Trophic State Index"
        For I = 0 To 3
            With Graph.ChartArea.PlotArea.AlarmZones(I)
                ' The horizontal extent is wide enough to span any day count on the x axis.
                .NearExtent = -100000
                .FarExtent = 100000
                .LowerExtent = Bound(I)
                .UpperExtent = Bound(I + 1)
                ' Opacity rises 40, 80, 120, 160 from the oligotrophic band to the hypereutrophic
                ' band.
                .BackColor = Color.FromArgb(40 + 40 * I, MiscColor(13))
                .Visible = True
            End With
            ' A series with no points, added only so that the band appears in the legend with its
            ' colour.
            With Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                .Label = Name(I)
                .FillStyle.Color1 = Graph.ChartArea.PlotArea.AlarmZones(I).BackColor
                .SymbolStyle.Color = .FillStyle.Color1
                .SymbolStyle.Shape = SymbolShapeEnum.Box
                .SymbolStyle.Size = 10
                .LineStyle.Pattern = LinePatternEnum.None
            End With
        Next
    End Sub
#End Region
End Class
