' Wires the checkboxes, buttons and form events of a window holding two C1Chart plots, Graph and
' Graph2, to helper routines such as ViewTree, ViewGraph, SaveGraph and the Export routines.
' Option checkboxes redraw through ViewGraph(False), while the View button calls ViewGraph(True).
' The marker and line toggles restyle existing series directly instead of redrawing. Load fills
' the option lists, passes the layout controls to mProcedure.SetGraph and aligns Graph2 with
' sGraph. Exports disable this form and mProcedure around the export call, and closing disposes
' the DT and DT2 tables.
Option Explicit On
Option Strict On
Imports System.Data.OleDb
Imports C1.Win.C1Chart

Partial Public Class fGraphD
    Inherits System.Windows.Forms.Form

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ' The tree is rebuilt on every toggle, but the graph is redrawn only when the box becomes
        ' checked.
        ViewTree(TV, cGroup, lsGroup)
        If cGroup.Checked = True Then ViewGraph(False)
    End Sub

    Private Sub cStratification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cStratification.CheckedChanged
        ViewGraph(False)
    End Sub

    Private Sub cViewP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cViewP.CheckedChanged
        ' While RC is -1 the toggle changes nothing on either chart.
        If RC = -1 Then Exit Sub
        For I = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ' Every series of Graph gets box markers or none; on Graph2 only series 0 is restyled.
            Graph.ChartGroups(0).ChartData(I).SymbolStyle.Shape = CType(IIf(cViewP.Checked = True, SymbolShapeEnum.Box, SymbolShapeEnum.None), SymbolShapeEnum)
        Next
        Graph2.ChartGroups(0).ChartData(0).SymbolStyle.Shape = CType(IIf(cViewP.Checked = True, SymbolShapeEnum.Box, SymbolShapeEnum.None), SymbolShapeEnum)
    End Sub

    Private Sub cViewL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cViewL.CheckedChanged
        If RC = -1 Then Exit Sub
        For I = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ' Follows the marker toggle: solid lines on all Graph series and on Graph2's series 0,
            ' or no line pattern at all.
            Graph.ChartGroups(0).ChartData(I).LineStyle.Pattern = CType(IIf(cViewL.Checked = True, LinePatternEnum.Solid, LinePatternEnum.None), LinePatternEnum)
        Next
        Graph2.ChartGroups(0).ChartData(0).LineStyle.Pattern = CType(IIf(cViewL.Checked = True, LinePatternEnum.Solid, LinePatternEnum.None), LinePatternEnum)
    End Sub

    Private Sub cRangeV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeV.CheckedChanged
        ViewRange()
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged
        ViewGraph(False)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewGraph(True)
    End Sub

    Private Sub bChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bChangeColor.Click
        ' ChangeColor acts on Graph2 with ParameterC and series index 0; bSaveColor later passes
        ' ParameterC to SaveColor together with CategoryID and Parameter.
        ChangeColor(Graph2, ParameterC, 0)
    End Sub

    Private Sub bSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveColor.Click
        SaveColor(CategoryID, Parameter, ParameterC)
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        ' The main window's title is reset before this form closes.
        My.Forms.fMain.Text = "Surface Water Manager"
        Close()
    End Sub

#Region "Export"
    Private Sub bSaveGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph.Click
        SaveGraph(Graph)
    End Sub

    Private Sub bSaveGraph2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveGraph2.Click
        SaveGraph(Graph2)
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        Dim bError As Boolean
        ' A True result from MainProgress stops the export, as does a False from ExportToExcel,
        ' which receives the chart header text and "Graph".
        bError = MainProgress(True)
        If bError = True Then Exit Sub
        If ExportToExcel(Graph.Header.Text, "Graph") = False Then Exit Sub
        ' This form and mProcedure are disabled, with a status message, while Export runs, then
        ' re-enabled with an empty message.
        Enable(False)
        mProcedure.Enable(False, "Exporting Distance Plot Graph")
        Export()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub

    Private Sub bExport2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport2.Click
        Dim bError As Boolean
        bError = MainProgress(True)
        If bError = True Then Exit Sub
        ' Same sequence as bExport_Click, but for Graph2 and Export2.
        If ExportToExcel(Graph2.Header.Text, "Graph") = False Then Exit Sub
        Enable(False)
        mProcedure.Enable(False, "Exporting Average Plot Graph")
        Export2()
        Enable(True)
        mProcedure.Enable(True, "")
    End Sub
#End Region

#Region "Form"

    Private Sub fGraphD_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Both tables are disposed before the form itself.
        DT2.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fGraphD_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape does not close the form; it only sets the Cancel flag.
        If e.KeyChar = ChrW(Keys.Escape) Then Cancel = True
    End Sub

    Private Sub fGraphD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, True, False)
        AddTimeUnit(lsTimeU, True, True)
        AddStratification(lsStratification)
        AddLine(lsLine)
        ' The chart, tree, filter panel and buttons are handed to mProcedure along with the form
        ' size, after all the lists have been filled.
        mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, bChangeColor, bSaveColor, bClose)
        lsGraph.AddItem("Distance")
        lsGraph.AddItem("Average")
        lsGraph.AddItem("Distance & Average")
        ' Index 0 makes "Distance" the initial graph choice.
        lsGraph.SelectedIndex = 0

        ' Graph2 is sized from sGraph, one pixel taller, and its "X" label is placed 19 pixels
        ' above that height; for example, with sGraph.Height of 400 the label's Y is 381.
        sGraph2.Height = sGraph.Height
        Graph2.Height = sGraph.Height + 1
        Graph2.ChartLabels("X").AttachMethodData.Y = sGraph.Height - 19
        ' Graph2's buttons are aligned vertically with bView.
        bExport2.Top = bView.Top
        bSaveGraph2.Top = bView.Top
    End Sub

    Private Sub fGraphD_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Moving the mouse over the form itself hides Graph's "Tooltip" label.
        Graph.ChartLabels("Tooltip").Visible = False
    End Sub

#End Region

End Class
