Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Analysis > Mass Balance: for each month or year, the load of a parameter that enters through
''' the stations chosen as inflow, the load that leaves through those chosen as outflow, and their
''' difference retained in the water body, as a table and a chart.
''' </summary>
Public Class fAnalysisM
    Private DT As New DataTable, DTC As New DataTable
    Private Table, Parameter, ParameterQ, Project, StationI, StationO, FromQ, Unit As String
    Private CategoryID As Integer, ParameterC As Color, HasS As Boolean, IU As Integer
    ' No station group here: HasID reads its group check box and list, left unchecked and empty.
    Private cGroup As New CheckBox, lsGroup As New C1.Win.C1List.C1Combo

#Region " Form "
    Private Sub fAnalysisM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esc only raises Cancel. The export loop polls it.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub
    Private Sub fAnalysisM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim H As Integer
        ViewTree(TV)
        ViewTree(TV2)
        ' Station categories only (the flow is measured at stations), concentration units only.
        ViewParameter(tvP, True, True)
        AddTimeUnit(lsTimeU, False, True)
        DT.Columns.Add("Period")
        DT.Columns.Add("Inflow", GetType(Double))
        DT.Columns.Add("Outflow", GetType(Double))
        DT.Columns.Add("Retained", GetType(Double))
        SetGrid(gData, DT)
        ' SetGraph sizes the chart and the first tree as on the graph forms; the table then takes the
        ' top of the chart's place and the two trees share the first tree's place.
        SetGraph(Width, Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, Nothing, bClose)
        sGraph.Top = sData.Top + sData.Height + 10
        sGraph.Height = sGraph.Height - sData.Height - 10
        Graph.Top = sGraph.Top
        Graph.Height = sGraph.Height + 1
        Graph.ChartLabels("X").AttachMethodData.Y = sGraph.Height - 19
        sData.Width = sGraph.Width
        gData.Width = sData.Width - 1
        H = (sTV.Height - 25) \ 2
        sTV.Height = H
        TV.Height = H - 3
        Label8.Top = sTV.Top + H + 8
        sTV2.Top = Label8.Top + 17
        sTV2.Height = H
        TV2.Top = sTV2.Top + 2
        TV2.Height = H - 3
    End Sub
#End Region

#Region " Control "
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        DTC.Dispose()
        DT.Dispose()
        cGroup.Dispose()
        lsGroup.Dispose()
        Dispose()
    End Sub
    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Mass Balance") Then Exit Sub
        Enable(False)
        Export()
        Enable(True)
    End Sub
    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewBalance(True)
    End Sub
    Private Sub lsTimeU_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        ViewBalance()
    End Sub
    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ViewBalance()
    End Sub
#End Region

#Region " Function "
    Public Sub Enable(ByVal Flag As Boolean)
        TV.Enabled = Flag
        TV2.Enabled = Flag
        pFilter.Enabled = Flag
        gData.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bClose.Enabled = Flag
        mProcedure.Enable(Flag, "Exporting Mass Balance")
    End Sub
    Public Sub Export()
        On Error GoTo PrErr
        Dim LC As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim xlApp As Object, xlBook As Object, xlSheet As Object, I As Integer
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        xlApp = New Microsoft.Office.Interop.Excel.Application
        xlBook = xlApp.Workbooks.Add
        Do While xlBook.Worksheets.Count >= 2
            xlBook.Worksheets(xlBook.Worksheets.Count).Delete()
        Loop
        xlSheet = xlBook.Worksheets(1)
        SetWorksheet(xlSheet, "Mass Balance")
        ' The table (two header rows, then one row per period), and beside it what it is of.
        Dim Head() As String = {lsTimeU.Text, "Inflow", "Outflow", "Retained", "", "Project", "Parameter", "Inflow Station", "Outflow Station"}
        Dim HeadU() As String = {"", "kg/day", "kg/day", "kg/day", "", Project, Parameter, StationI, StationO}
        For I = 0 To 8
            xlSheet.Cells(1, I + 1) = Head(I)
            xlSheet.Cells(2, I + 1) = HeadU(I)
        Next
        xlSheet.Columns("A:D").ColumnWidth = 12
        xlSheet.Columns("F:I").ColumnWidth = 20.71
        For I = 0 To DT.Rows.Count - 1
            xlSheet.Cells(I + 3, 1) = "'" & DT.Rows(I)("Period")
            xlSheet.Cells(I + 3, 2) = DT.Rows(I)("Inflow")
            xlSheet.Cells(I + 3, 3) = DT.Rows(I)("Outflow")
            xlSheet.Cells(I + 3, 4) = DT.Rows(I)("Retained")
            My.Application.DoEvents()
            If Cancel Then Exit For
            My.Forms.fMain.rProgress.Value = ((I + 1) / DT.Rows.Count) * My.Forms.fMain.rProgress.Maximum
        Next
PrEnd:
        If xlBook IsNot Nothing Then
            If Cancel Then
                xlBook.Close(False)
            Else
                xlBook.Close(True, FileName)
            End If
        End If
        If xlApp IsNot Nothing Then xlApp.Quit()
        If Not Cancel Then MsgBox("Exporting mass balance finished.", MsgBoxStyle.Information)
        xlSheet = Nothing : xlBook = Nothing : xlApp = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = LC
        Exit Sub
PrErr:
        Call MsgBox(Err.Description) : Cancel = True : GoTo PrEnd
    End Sub
    ''' <summary>
    ''' The load per period through the checked stations of T (kg/day): for each station, the mean
    ''' of its daily loads on the dates of the period where concentration and flow were both
    ''' measured, summed over the stations. Rows (Period, Load), Period "yyyy-MM" (month) or "yyyy" (year).
    ''' </summary>
    Private Function Loads(ByVal T As TreeView, ByRef Station As String, ByVal Message As Boolean) As DataTable
        Dim CF, QF As Double, K As String, UnitQ As String, I As Integer, Row As DataRow
        Dim S As New DataTable, R As New DataTable
        If Not HasID(T, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, Nothing, Nothing, Table, CategoryID, Parameter, ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", "", Message) Then Return Nothing
        Unit = Mid(tvP.SelectedNode.Name, 4)
        GetData(DTC, "SELECT" & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & " FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryD.Name = ? AND CategoryID = ?", True, {"Flow", 3})
        UnitQ = DTC.Rows(0)("Unit") & ""
        ' Units to mg/L and m³/s: µg/L and mg/m³ are 1/1000 mg/L; 1 cfs is 0.028316846592 m³/s.
        CF = IIf(Unit = "µg/L" Or Unit = "mg/m³", 0.001, 1)
        QF = IIf(UnitQ = "cfs", 0.028316846592, 1)
        ' Per station and date: the mean concentration (over the sampled depths) and the mean flow.
        GetData(DTC, QSQL2("SELECT" & Table & ".StationID," & DateF1(0, Table) & ", Avg(" & ParameterQ & ") AS C, Avg(" & IIfQ("Flow.[Flow<] <> 0", "Flow.Flow / 2", "Flow.Flow") & ") AS Q" & _
            Replace(FromQ, " WHERE ", " INNER JOIN Flow ON" & Table & ".StationID = Flow.StationID AND" & Table & ".[Date] = Flow.[Date] WHERE ", 1, 1) & _
            " AND [" & Parameter & "] IS NOT Null AND Flow.Flow IS NOT Null GROUP BY" & Table & ".StationID," & DateF2(0, Table)), True)
        ' Per period and station (K): the sum and the number of the daily loads.
        S.Columns.Add("K") : S.Columns.Add("Period") : S.Columns.Add("Sum", GetType(Double)) : S.Columns.Add("N", GetType(Integer))
        S.PrimaryKey = New DataColumn() {S.Columns("K")}
        R.Columns.Add("Period") : R.Columns.Add("Load", GetType(Double))
        R.PrimaryKey = New DataColumn() {R.Columns("Period")}
        For I = 0 To DTC.Rows.Count - 1
            With DTC.Rows(I)
                K = Format(.Item("Year"), "0000") & IIf(IU = 0, "-" & Format(.Item("Month"), "00"), "")
                Row = S.Rows.Find(K & "|" & .Item("StationID"))
                If IsNothing(Row) Then Row = S.Rows.Add(K & "|" & .Item("StationID"), K, 0, 0)
                ' Load (kg/day) = C (mg/L = g/m³) x Q (m³/s) x 86400 s/day / 1000 g/kg = C x Q x 86.4.
                Row("Sum") += .Item("C") * CF * .Item("Q") * QF * 86.4
                Row("N") += 1
            End With
        Next
        For Each Row In S.Rows
            If IsNothing(R.Rows.Find(Row("Period"))) Then R.Rows.Add(Row("Period"), 0)
            R.Rows.Find(Row("Period"))("Load") += Row("Sum") / Row("N")
        Next
        Return R
    End Function
    Public Sub ViewBalance(Optional ByVal Message As Boolean = False)
        Dim LI, LO, P As DataTable, RI, RO As DataRow, K As String, I As Integer, S As ChartDataSeries, Row As DataRow
        IU = lsTimeU.SelectedIndex
        LI = Loads(TV, StationI, Message)
        If IsNothing(LI) Then Exit Sub
        LO = Loads(TV2, StationO, Message)
        If IsNothing(LO) Then Exit Sub
        ' The periods of either side (Merge adds those of LO that LI lacks), in order.
        P = LI.Copy()
        P.Merge(LO)
        ' Retained = inflow - outflow, for the periods that have both; a side with no load in a
        ' period is left empty.
        DT.Rows.Clear()
        For Each Q As DataRow In P.Select("", "Period")
            K = Q("Period")
            RI = LI.Rows.Find(K) : RO = LO.Rows.Find(K)
            Row = DT.NewRow()
            If IU = 0 Then Row("Period") = MonthName(Val(Mid(K, 6)), True) & " " & Mid(K, 1, 4) Else Row("Period") = K
            If Not IsNothing(RI) Then Row("Inflow") = Math.Round(RI("Load"), 4)
            If Not IsNothing(RO) Then Row("Outflow") = Math.Round(RO("Load"), 4)
            If Not IsNothing(RI) And Not IsNothing(RO) Then Row("Retained") = Math.Round(RI("Load") - RO("Load"), 4)
            DT.Rows.Add(Row)
        Next
        SetGrid(gData, DT)
        gData.Caption = Parameter & " Mass Balance"
        gData.Columns(0).Caption = lsTimeU.Text
        ' One bar per period and side, placed at the period's number and labelled with its name.
        Graph.Header.Text = Parameter & " Mass Balance"
        Graph.ChartLabels("X").Text = "Time Unit (" & lsTimeU.Text & ")"
        Graph.ChartArea.AxisX.ValueLabels.Clear()
        Graph.ChartArea.AxisX.AnnotationRotation = IIf(IU = 0, -30, 0)
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        For Each C As String In {"Inflow", "Outflow", "Retained"}
            S = Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            S.Label = C
            For I = 0 To DT.Rows.Count - 1
                If Not IsDBNull(DT.Rows(I)(C)) Then S.PointData.Add(New PointF(I + 1, DT.Rows(I)(C)))
            Next
        Next
        For I = 0 To DT.Rows.Count - 1
            Graph.ChartArea.AxisX.ValueLabels.Add(I + 1, DT.Rows(I)("Period"))
        Next
        ' The axis titles centred on the plot, as ViewTime places them.
        Graph.GetImage()
        With Graph.ChartArea.PlotArea
            Graph.ChartLabels("Y").AttachMethodData.Y = .Location.Y + (.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2
            Graph.ChartLabels("X").AttachMethodData.X = .Location.X + (.Size.Width - Graph.ChartLabels("X").Size.Width) / 2
        End With
        bExport.Enabled = DT.Rows.Count > 0
        bSaveGraph.Enabled = DT.Rows.Count > 0
        If DT.Rows.Count = 0 And Message Then MsgBox("There is no concentration and flow on the same date for selected station / date range.", MsgBoxStyle.Information)
    End Sub
#End Region
End Class
