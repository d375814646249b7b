' Event handlers for a form that plots the category named by the form's Tag on two charts: an
' amount chart (Concentration or Biomass) and a Percentage chart. On load it reads the category's
' row and its non-Total columns with their units. It fills the parameter list and records one
' colour per column in C. MouseMove handlers store the legend entry under the pointer in the
' shared Series field, and a click on either chart then recolours that series. Changes to the
' filter controls are passed on to ViewGraph, ViewTime, ViewRange or SetGraph.
Option Compare Text

Imports C1.Win.C1Chart

Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    Private Sub fGraphPZ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Table = " [" & Me.Tag & "]"
        ' Option Compare Text makes Like case-insensitive, so a Tag of "Nutrient concentration"
        ' selects Concentration and any other Tag selects Biomass.
        Dim ChartType As String = IIf(Me.Tag Like "*Concentration", "Concentration", "Biomass")
        Call AddGroup(lsGroup)
        Call ViewTree(TV, cGroup, lsGroup, Table, True)
        GetData(DT, QSQL("SELECT * FROM Category WHERE Name = """ & Me.Tag & """"), True)
        ' Rows(0) requires the Category query to return a row for this Tag.
        CategoryID = DT.Rows(0).Item("ID")

        ' RC is used as the highest row index below: the loop runs 0 To RC and C is sized with
        ' ReDim C(RC). The Total column is excluded and rows come in Column order.
        RC = GetData(DT, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & "FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID " & _
                              "WHERE CategoryID = " & CategoryID & QSQL2(" AND CategoryD.Name <> 'Total' ORDER BY [Column]"), True)
        ' When RC is negative C is left unsized, which is why later handlers exit on RC < 0.
        If RC >= 0 Then ReDim C(RC)

        For I = 0 To RC
            ' Only the first non-empty unit sets the Y caption on both charts, and later units are
            ' ignored. Appending "" lets a null Unit compare as empty.
            If Unit = "" And DT.Rows(I).Item("Unit") & "" <> "" Then
                Unit = DT.Rows(I).Item("Unit")
                Graph.ChartLabels("Y").Text = ChartType & " (" & Unit & ")"
                Graph2.ChartLabels("Y").Text = ChartType & " (" & Unit & ")"
            End If

            lsParameter.Items.Add(DT.Rows(I).Item("Name"), True)
            ' A series is added per row only to read the colour the chart gives a new series at
            ' that position. For example, row 2 stores the third series' colour in C(2), and the
            ' temporary series are then cleared.
            Graph.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            C(I) = Graph.ChartGroups(0).ChartData(I).FillStyle.Color1
        Next
        Graph.ChartGroups(0).ChartData.SeriesList.Clear()

        Call AddTimeUnit(lsTimeU, True, True)
        Call AddTimeLabel(lsTimeI, True, True)
        Call AddLine(lsLine)
        Call mProcedure.SetGraph(Me.Width, Me.Height, sGraph, Graph, sTV, TV, pFilter, bView, bExport, bSaveGraph, Nothing, bSaveColor, bClose)
        lsPercentage.AddItem("Area")
        lsPercentage.AddItem("Pie")
        lsPercentage.AddItem("Bar")
        lsPercentage.SelectedIndex = 0

        lsGraph.AddItem(ChartType)
        lsGraph.AddItem("Percentage")
        lsGraph.AddItem(ChartType & " & Percentage")
        lsGraph.SelectedIndex = 0

        ' These steps size and align Graph2 and the second set of buttons to match the first
        ' chart.
        sGraph2.Height = sGraph.Height
        Graph.Header.Text = Me.Tag
        Graph2.Header.Text = Me.Tag & " Percentage"
        Graph2.Height = sGraph.Height + 1
        ' The X caption is placed 19 pixels above the bottom of sGraph.
        Graph2.ChartLabels("X").AttachMethodData.Y = sGraph.Height - 19
        bExport2.Top = bView.Top
        bSaveGraph2.Top = bView.Top

    End Sub

    Private Sub Graph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Graph.Click
        Call ChangeColor()
    End Sub

    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Graph.MouseMove
        Graph2.ChartLabels("Tooltip").Visible = False
        With Graph.ChartLabels("Tooltip")
            .Visible = False
            ' SeriesFromCoord writes the legend index under the pointer into the shared Series, or
            ' -1 when there is none. ChangeColor reads that value on the next click.
            Graph.Legend.SeriesFromCoord(e.X, e.Y, 1, Series)
            If Series = -1 Then Exit Sub
            ' The tooltip is placed 20 pixels in from the right edge and 27 pixels below the
            ' hovered legend entry's top.
            .AttachMethodData.X = Graph.Width - .Size.Width - 20
            .AttachMethodData.Y = Graph.Legend.RectFromSeries(0, Series).Y + 27
            .Visible = True
        End With
    End Sub

    Private Sub Graph2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Graph2.Click
        Call ChangeColor()
    End Sub

    Private Sub Graph2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Graph2.MouseMove
        Graph.ChartLabels("Tooltip").Visible = False
        With Graph2.ChartLabels("Tooltip")
            .Visible = False
            Graph2.Legend.SeriesFromCoord(e.X, e.Y, 1, Series)
            If Series = -1 Then Exit Sub
            .AttachMethodData.X = Graph2.Width - .Size.Width - 20
            .AttachMethodData.Y = Graph2.Legend.RectFromSeries(0, Series).Y + 27
            .Visible = True
        End With
    End Sub

    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated
        If cRangeD.Checked Then Call ViewGraph(False)
    End Sub

    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then Call ViewGraph(False)
    End Sub

    Private Sub lsGraph_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGraph.Change
        Call SetGraph()
        ' SetGraph2 runs only when at least one chart is shown.
        If Graph.Visible Or Graph2.Visible Then Call SetGraph2()
    End Sub

    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        ' Group changes are ignored unless grouping is switched on.
        If Not cGroup.Checked Then Exit Sub
        Call ViewTree(TV, cGroup, lsGroup, Table, True)
        Call ViewGraph(False)
    End Sub

    Private Sub lsLine_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsLine.Change
        ' Graph2 is indexed with Graph's positions, so both charts must hold matching series
        ' lists.
        For I = 0 To Graph.ChartGroups(0).ChartData.SeriesList.Count - 1
            ' The list index is used directly as the FitType, so the item order set by AddLine
            ' must match the fit type values.
            Graph.ChartGroups(0).ChartData.SeriesList(I).FitType = lsLine.SelectedIndex
            Graph2.ChartGroups(0).ChartData.SeriesList(I).FitType = lsLine.SelectedIndex
        Next
    End Sub

    Private Sub lsPercentage_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsPercentage.Change
        ' The handler exits unless there are category columns and a plotted series.
        If RC < 0 Or Graph.ChartGroups(0).ChartData.SeriesList.Count = 0 Then Exit Sub

        Call ViewGraphP()
        Call ViewTime()
    End Sub

    Private Sub lsTimeI_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsTimeI.Change
        ' LoadingGraph suppresses the redraw while the chart is being filled.
        If RC < 0 Or LoadingGraph Then Exit Sub
        Call ViewTime()
    End Sub

    Private Sub lsTimeU_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        ' IU keeps the chosen time unit for ViewGraph.
        IU = lsTimeU.SelectedIndex
        Call ViewGraph(False)
    End Sub

    Private Sub tValue1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue1.KeyPress
        ' Pressing Enter forces validation, so ValueChanged fires without leaving the field.
        If e.KeyChar = Chr(13) Then tValue1.ValidateText()
    End Sub

    Private Sub tValue1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tValue1.ValueChanged
        If Not cRangeV.Checked Then Exit Sub
        Call ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Private Sub tValue2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tValue2.KeyPress
        If e.KeyChar = Chr(13) Then tValue2.ValidateText()
    End Sub

    Private Sub tValue2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tValue2.ValueChanged
        If Not cRangeV.Checked Then Exit Sub
        Call ViewRange(Graph, cRangeV, tValue1, tValue2)
    End Sub

    Public Sub ChangeColor()
        Graph.ChartLabels("Tooltip").Visible = False
        Graph2.ChartLabels("Tooltip").Visible = False

        If Series = -1 Then Exit Sub
        ' The series Tag indexes C, so the colour follows the parameter rather than the plot
        ' position. Graph2's series at the same position is then given the same colour.
        Call mProcedure.ChangeColor(Graph, C(Graph.ChartGroups(0).ChartData(Series).Tag), Series)
        Graph2.ChartGroups(0).ChartData(Series).FillStyle.Color1 = C(Graph.ChartGroups(0).ChartData(Series).Tag)
    End Sub

    ''' <summary>
    ''' This switches the grouping controls, the tree, the filter and every button of both charts on
    ''' or off together.
    ''' </summary>
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag

        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bSaveGraph.Enabled = Flag
        bSaveColor.Enabled = Flag
        bExport2.Enabled = Flag
        bSaveGraph2.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

End Class
