Option Compare Text

Imports C1.Win.C1Chart

''' <summary>
''' Analysis > Loading: the load of a parameter at the chosen stations over time, concentration
''' times flow on the dates where both were measured, with the parameter's limit (CategoryD.LimitH)
''' as a load at the same flow, drawn in MiscColor(12).
''' </summary>
Public Class fAnalysisL
    Private DT As New DataTable, DTC As New DataTable
    Private Table, Parameter, ParameterQ, Project, Station, FromQ, Unit, UnitQ As String
    Private CategoryID As Integer, ParameterC As Color, HasS As Boolean

#Region " Form "
    Private Sub fAnalysisL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esc only raises Cancel. The export loop polls it.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub
    Private Sub fAnalysisL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ' Station categories only (the flow is measured at stations), concentration units only.
        ViewParameter(tvP, True, True)
        AddTimeLabel(lsTimeI, True, True)
        SetGraph(Width, Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, Nothing, bClose)
    End Sub
#End Region

#Region " Control "
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        DTC.Dispose()
        DT.Dispose()
        Dispose()
    End Sub
    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(Graph.Header.Text, "Loading") Then Exit Sub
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
    Private Sub lsTimeI_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        If DT.Rows.Count > 0 Then ViewTime(Graph, DT, lsTimeI, lsTimeI, False)
    End Sub
    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ViewGraph()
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
        mProcedure.Enable(Flag, "Exporting Loading")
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
        SetWorksheet(xlSheet, "Loading")
        ' Two header rows (name, unit), then one row per station and date.
        Dim Head() As String = {"Project Name", "Station Name", "Date", Parameter, "Flow", "Load", "Limit"}
        Dim HeadU() As String = {"", "", "", Unit, UnitQ, "kg/day", "kg/day"}
        For I = 0 To 6
            xlSheet.Cells(1, I + 1) = Head(I)
            xlSheet.Cells(2, I + 1) = HeadU(I)
        Next
        xlSheet.Columns("A:B").ColumnWidth = 20.71
        xlSheet.Columns("C:G").ColumnWidth = 12
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                xlSheet.Cells(I + 3, 1) = Project
                xlSheet.Cells(I + 3, 2) = .Item("StationN")
                xlSheet.Cells(I + 3, 3) = .Item("Date")
                xlSheet.Cells(I + 3, 4) = .Item("C")
                xlSheet.Cells(I + 3, 5) = .Item("Q")
                xlSheet.Cells(I + 3, 6) = .Item("Load")
                xlSheet.Cells(I + 3, 7) = .Item("Limit")
            End With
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
        If Not Cancel Then MsgBox("Exporting loading finished.", MsgBoxStyle.Information)
        xlSheet = Nothing : xlBook = Nothing : xlApp = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = LC
        Exit Sub
PrErr:
        Call MsgBox(Err.Description) : Cancel = True : GoTo PrEnd
    End Sub
    Public Sub ViewGraph(Optional ByVal Message As Boolean = False)
        Dim Limit, CF, QF As Double, I, J As Integer, StationN As String, X As Single
        Dim Stations(-1) As String, S As ChartDataSeries
        ParameterC = DefaultColor
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, Nothing, Nothing, Table, CategoryID, Parameter, ParameterQ, ParameterC, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub
        Unit = Mid(tvP.SelectedNode.Name, 4)
        ' The limit is the parameter's LimitH (in its own unit); 0 or none draws no limit line.
        GetData(DTC, "SELECT Name, LimitH FROM CategoryD WHERE CategoryID = ?", True, {CategoryID})
        For I = 0 To DTC.Rows.Count - 1
            If DTC.Rows(I)("Name") = Parameter Then Limit = Val(DTC.Rows(I)("LimitH") & "")
        Next
        GetData(DTC, "SELECT" & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & " FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryD.Name = ? AND CategoryID = ?", True, {"Flow", 3})
        UnitQ = DTC.Rows(0)("Unit") & ""
        ' Units to mg/L and m³/s: µg/L and mg/m³ are 1/1000 mg/L; 1 cfs is 0.028316846592 m³/s.
        CF = IIf(Unit = "µg/L" Or Unit = "mg/m³", 0.001, 1)
        QF = IIf(UnitQ = "cfs", 0.028316846592, 1)
        ' Per station and date: the mean concentration (over the sampled depths) and the mean flow,
        ' on the dates where both were measured.
        GetData(DT, QSQL2("SELECT Station.Name AS StationN," & DateF1(0, Table) & ", Avg(" & ParameterQ & ") AS C, Avg(" & IIfQ("Flow.[Flow<] <> 0", "Flow.Flow / 2", "Flow.Flow") & ") AS Q" & _
            Replace(FromQ, " WHERE ", " INNER JOIN Flow ON" & Table & ".StationID = Flow.StationID AND" & Table & ".[Date] = Flow.[Date] WHERE ", 1, 1) & _
            " AND [" & Parameter & "] IS NOT Null AND Flow.Flow IS NOT Null GROUP BY Station.Name," & DateF2(0, Table) & "ORDER BY" & DateF2(0, Table) & ", Station.Name"), True)
        DT.Columns.Add("Load", GetType(Double))
        DT.Columns.Add("Limit", GetType(Double))
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()
        Graph.Header.Text = Parameter & " Loading"
        bExport.Enabled = DT.Rows.Count > 0
        bSaveGraph.Enabled = DT.Rows.Count > 0
        If DT.Rows.Count = 0 Then
            ViewTime(Graph, DT, lsTimeI, lsTimeI, False)
            If Message Then MsgBox("There is no concentration and flow on the same date for selected station / date range.", MsgBoxStyle.Information)
            Exit Sub
        End If
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                ' Load (kg/day) = C (mg/L = g/m³) x Q (m³/s) x 86400 s/day / 1000 g/kg = C x Q x 86.4.
                ' The limit load is LimitH in place of C, at the same flow.
                .Item("Load") = Math.Round(.Item("C") * CF * .Item("Q") * QF * 86.4, 4)
                If Limit > 0 Then .Item("Limit") = Math.Round(Limit * CF * .Item("Q") * QF * 86.4, 4)
                ' One series per station (the parameter's colour, its own symbol), each with its limit line.
                StationN = .Item("StationN") & ""
                J = Array.IndexOf(Stations, StationN)
                If J < 0 Then
                    J = Stations.Length
                    ReDim Preserve Stations(J)
                    Stations(J) = StationN
                    S = Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                    S.Label = StationN
                    S.FillStyle.Color1 = ParameterC
                    S.SymbolStyle.Color = ParameterC
                    S.SymbolStyle.Shape = CType(J Mod 6 + 1, SymbolShapeEnum)
                    If Limit > 0 Then
                        S = Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
                        S.Label = "Limit (" & StationN & ")"
                        S.FillStyle.Color1 = MiscColor(12)
                        S.LineStyle.Pattern = LinePatternEnum.Dash
                        S.SymbolStyle.Shape = SymbolShapeEnum.None
                    End If
                End If
                ' x is the day count from the first date, as the graph forms place their points.
                X = DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(.Item("Date")))
                ' Each station's series, then its limit line when there is one.
                If Limit > 0 Then J *= 2
                Graph.ChartGroups(0).ChartData(J).PointData.Add(New PointF(X, .Item("Load")))
                If Limit > 0 Then Graph.ChartGroups(0).ChartData(J + 1).PointData.Add(New PointF(X, .Item("Limit")))
            End With
        Next
        ViewTime(Graph, DT, lsTimeI, lsTimeI, False)
    End Sub
#End Region
End Class
