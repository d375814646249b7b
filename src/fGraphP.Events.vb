Option Compare Text

Partial Public Class fGraphP
    Inherits System.Windows.Forms.Form

    Private Sub fGraphP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' PN and S hold the last project and station names seen. Rows come sorted by project, then
        ' station, so a name change starts a new node.
        Dim Q, PN As String, Node As TreeNode = Nothing, NodeS As TreeNode = Nothing, S As String = Nothing
        Dim DTU As New DataTable

        ' KeyPreview sends key presses to the form first, so Escape reaches fGraphP_KeyPress
        ' whichever control has focus.
        KeyPreview = True
        ' Project > station ("S" + ID) > sampling date of the Field category, newest date first.
        GetData(DT, QSQL2("SELECT DISTINCT Project.ID, Project.Name, StationID, Station.Name AS StationN, [Field].[Date] FROM ([Field] LEFT JOIN Station ON [Field].StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name, [Field].[Date] DESC"), True)
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                ' Rows whose station did not join are skipped, so no node is made for them.
                If IsDBNull(.Item("StationN")) Then Continue For
                ' S is reset with each new project, so the first station under it always gets its
                ' own node, even if it shares a name with the previous project's last station.
                If PN <> .Item("Name") Then PN = .Item("Name") : Node = TV.Nodes.Add("P" & .Item("ID"), .Item("Name"), 0, 0) : S = Nothing
                If S <> .Item("StationN") Then S = .Item("StationN") : NodeS = Node.Nodes.Add("S" & .Item("StationID"), S, 1, 1)
                ' Date nodes are the leaves; TN.Text and TN.Parent.Name are later read back from
                ' them as the date and the "S" + station ID.
                NodeS.Nodes.Add("D" & .Item("Date"), CStr(.Item("Date")), 2, 2)
            End With
        Next

        ' Parameters 1 and 2: the Field parameters, after a "-" entry, with Unit() and the select
        ' list of ViewGraph lined up by index, as fReportP_Load fills them.
        lsParameter.AddItem("-")
        lsParameter2.AddItem("-")
        GetData(DT, QSQL2("SELECT CategoryD.Name, Unit FROM CategoryD LEFT JOIN Category ON CategoryD.CategoryID = Category.ID WHERE Category.Name = ? ORDER BY [Column]"), True, {"Field"})
        ' Count + 1 slots leave Unit(0) for the "-" entry, so Unit(list index) matches. For
        ' example, with 3 parameters, index 2 reads Unit(2), the second parameter's unit.
        ReDim Unit(DT.Rows.Count)
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                lsParameter.AddItem(.Item("Name"))
                lsParameter2.AddItem(.Item("Name"))
                Q = "[" & .Item("Name") & "]"
                ' Each Field parameter adds to Parameter an averaged column, rounded to 4 places
                ' and named after the parameter, built through IIfQ from the test on its [name<]
                ' column, Q / 2 and Q.
                Parameter &= ", Round(Avg(" & IIfQ("[" & .Item("Name") & "<] <> 0", Q & " / 2", Q, "") & "), 4) + 0 AS " & Q
                Unit(I + 1) = .Item("Unit") & ""
            End With
        Next

        ' Sample parameter: a parameter of another station category with depths; columns 1, 2 and 4
        ' (category ID, table, unit) are read by ViewGraph and Export.
        DTU.Columns.Add("Parameter")
        DTU.Columns.Add("CategoryID", GetType(Byte))
        DTU.Columns.Add("CategoryN")
        DTU.Columns.Add("CategoryDN")
        DTU.Columns.Add("Unit")
        ' Row 0 is the "-" choice with no category, matching index 0 of the other two parameter
        ' lists.
        DTU.Rows.Add("-", Nothing, Nothing, "-", Nothing)
        ' Lists the parameters of every category other than Field whose ColumnS and ColumnDpF both
        ' have length above zero according to QLen, in category then column order.
        GetData(DT, QSQL2("SELECT CategoryID, Category.Name, CategoryD.Name AS CategoryDN," & IIfQ("CategoryD.UnitID = 0", "CategoryD.Unit", "Unit.Name", "Unit") & _
                          "FROM (Category LEFT JOIN CategoryD ON Category.ID = CategoryD.CategoryID) LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE Category.Name <> ? AND" & QLen & "ColumnS) > 0 AND" & QLen & "ColumnDpF) > 0 ORDER BY Category.ID, [Column]"), True, {"Field"})
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                ' Categories that joined no CategoryD row give a null name and are left out.
                If Not IsDBNull(.Item("CategoryDN")) Then DTU.Rows.Add(.Item("Name") & " - " & .Item("CategoryDN"), .Item("CategoryID"), .Item("Name"), .Item("CategoryDN"), .Item("Unit"))
            End With
        Next
        DT.Reset()
        lsParameter3.DataSource = DTU
        ' Columns 1 to 4 are hidden, so only the Parameter text shows, while bSaveColor and Export
        ' still read them.
        For I = 1 To 4
            lsParameter3.Splits(0).DisplayColumns(I).Visible = False
        Next
        ' Each list starts on "-"; lsParameter_Change draws nothing until TN is set.
        lsParameter.SelectedIndex = 0
        lsParameter2.SelectedIndex = 0
        lsParameter3.SelectedIndex = 0

        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, bChangeColor, bSaveColor, bClose)
        ' Lines the extra button up with bView after SetGraph has placed the shared buttons.
        bSaveStratification.Top = bView.Top
    End Sub

    Private Sub fGraphP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTM.Dispose()
        DTC.Dispose()
        DT2.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fGraphP_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub

    Public Sub Enable(ByVal Flag As Boolean)
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bChangeColor.Enabled = Flag
        bSaveColor.Enabled = Flag
        bSaveStratification.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    Private Sub TV_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterSelect
        ViewGraph(False)
    End Sub

    Private Sub lsParameter_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsParameter.Change, lsParameter2.Change, lsParameter3.Change
        ' TN is the date node drawn; before any date is chosen, a parameter change does not draw.
        If TN IsNot Nothing Then ViewGraph(False)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub cRangeV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged, cRangeV2.CheckedChanged, cRangeV3.CheckedChanged, _
        tValue1.ValueChanged, tValue2.ValueChanged, tValue21.ValueChanged, tValue22.ValueChanged, tValue31.ValueChanged, tValue32.ValueChanged
        ' TN is the date drawn; the designer's settings raise these events before any graph.
        If TN IsNot Nothing Then ViewRange()
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged, tValueD1.ValueChanged, tValueD2.ValueChanged
        If TN IsNot Nothing Then ViewRangeD()
    End Sub

    Private Sub cViewS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cViewS.CheckedChanged, tDepth1.ValueChanged, tDepth2.ValueChanged
        If TN IsNot Nothing Then ViewStratification()
    End Sub

    Private Sub tValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress, tValue2.KeyPress, tValue21.KeyPress, tValue22.KeyPress, _
        tValue31.KeyPress, tValue32.KeyPress, tValueD1.KeyPress, tValueD2.KeyPress, tDepth1.KeyPress, tDepth2.KeyPress
        ' Enter commits the typed text, so ValueChanged fires without leaving the field.
        If e.KeyChar = ChrW(13) Then sender.ValidateText()
    End Sub

    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Graph.MouseMove
        ' The legend entry under the pointer, or -1; series index and colour index agree (0, 1, IP).
        Graph.Legend.SeriesFromCoord(e.X, e.Y, 1, Series)
    End Sub

    Private Sub Graph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Graph.Click
        ' Series comes from Graph_MouseMove; -1 or a hidden legend means there is no entry to
        ' recolour.
        If Series < 0 Or Not Graph.Legend.Visible Then Exit Sub
        ChangeColor(Graph, C(Series), Series)
        ' Redrawn so the scale lines X2L and X3L, which take C(1) and C(IP), pick up the new
        ' colour.
        ViewStratification()
    End Sub

    Private Sub bChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bChangeColor.Click
        ChangeColor(Graph, C(0), 0)
    End Sub

    Private Sub bSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveColor.Click
        ' The first argument is the category ID, as in fGraphEF. Field parameters pass 1, and the
        ' third parameter passes the ID held in column 1 of its selected row.
        SaveColor(1, P(0), C(0))
        If HasP2 Then SaveColor(1, P(1), C(1))
        If HasP3 Then SaveColor(Val(lsParameter3.Columns(1).Text), P(2), C(IP))
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(P(0) & " Profile", "Graph") Then Exit Sub
        Enable(False)
        mProcedure.Enable(False, "Exporting Profile Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bSaveStratification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveStratification.Click
        ' An empty depth box counts as 0.
        Dim D1 As Single = IIf(IsDBNull(tDepth1.Value), 0, tDepth1.Value), D2 As Single = IIf(IsDBNull(tDepth2.Value), 0, tDepth2.Value), D As Single

        ' Swapped so D1 is never deeper than D2. For example, 8 and 3 are saved as 3 and 8.
        If D1 > D2 Then D = D1 : D1 = D2 : D2 = D
        ' The row of the station and date shown is replaced with the adjusted depths, with the
        ' statements of fDataS (delete) and fGraphCS (insert).
        ConnectionOpen()
        ' The station ID is the parent node's name after its "S" prefix, so "S12" gives 12. The
        ' date comes from the selected node's text.
        ExecuteQuery("DELETE * FROM Metalimnion WHERE StationID = ? AND" & QSign("Date") & " = ?", CInt(Mid(TN.Parent.Name, 2)), CDate(TN.Text))
        ' The delete just above runs first, so the station and date keep only this one row.
        ExecuteQuery("INSERT INTO Metalimnion VALUES (Null, ?, ?, ?, ?)", CInt(Mid(TN.Parent.Name, 2)), CDate(TN.Text), D1, D2)
        ConnectionClose()
        MsgBox("Saving adjusted stratification finished.", MsgBoxStyle.Information)
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

End Class
