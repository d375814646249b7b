Option Compare Text

Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the main window's caption before closing; closing raises FormClosed, which disposes
    ''' this form's data objects.
    ''' </summary>
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"

        Me.Close()
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If MainProgress(True) = True Then Exit Sub

        If ExportToExcel(Graph.Header.Text, "Graph") = False Then Exit Sub

        ' With Option Compare Text, Like matches without regard to case, so any Tag ending in
        ' "concentration" gives "Concentration" and every other Tag gives "Biomass".
        fMain.lStatus.Text = "Exporting " & IIf(Me.Tag Like "*Concentration", "Concentration", "Biomass") & " Graph... (press Esc to cancel)"

        ' The form and the main procedure controls stay disabled for the whole export and are
        ' re-enabled only after Export returns.
        Enable(False)
        mProcedure.Enable(False, "Exporting " & IIf(Me.Tag Like "*Concentration", "Concentration", "Biomass") & " Graph")

        Export()

        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bExport2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport2.Click
        ' Same sequence as bExport but for the percentage graph in Graph2, using Graph2's header
        ' as the export title.
        If ExportToExcel(Graph2.Header.Text, "Graph") = False Then Exit Sub

        Enable(False)
        mProcedure.Enable(False, "Exporting " & IIf(Me.Tag Like "*Concentration", "Concentration", "Biomass") & " Percentage Graph")

        Export2()

        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveColor.Click
        ' One connection is opened around all the updates instead of one per series.
        ConnectionOpen()

        ' Each series in the first chart group writes its fill colour as an ARGB integer to the
        ' CategoryD row whose Name equals the series label.
        For I = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ExecuteQuery("UPDATE CategoryD SET Color = " & Graph.ChartGroups(0).ChartData(I).FillStyle.Color1.ToArgb & " WHERE CategoryID = " & CategoryID & QSQL2(" AND Name = " & chr(34) & Graph.ChartGroups(0).ChartData(I).Label & chr(34)))
        Next

        ConnectionClose()
    End Sub

    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bSaveGraph2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph2.Click
        SaveGraph(Graph2)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ' The tree is rebuilt on every toggle, but the graph is redrawn only when grouping is
        ' switched on.
        ViewTree(TV, cGroup, lsGroup, Table, True)

        If cGroup.Checked = True Then ViewGraph(False)
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged
        ViewGraph(False)
    End Sub

    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged
        ' Changing the value-range option applies the range to Graph without a full redraw.
        ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Private Sub fGraphPZ_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTP.Dispose()
        DT.Dispose()

        Me.Dispose()
    End Sub

    Private Sub fGraphPZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is the Escape key; it sets the Cancel flag that the export status message tells
        ' the user about.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub

End Class
