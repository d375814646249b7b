' Handles the events of a report form: loading lays out the panels and sets up the graphs, View
' builds the report, Save copies the finished PDF to a chosen file, and closing deletes temporary
' files and disposes the shared tables. AddSeries, CheckSeries and CheckStation share the Series
' index, the colour array C and the StationN/StationL arrays, so a series keeps its colour
' whenever the same index is reused. Option Compare Text makes every string comparison here
' case-insensitive, including the station name match.
Option Compare Text

Imports C1.Win.C1Chart

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exits quietly if the dialog is cancelled or no Report.PDF exists under ADPath, so there is
    ''' nothing to copy.
    ''' </summary>
    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        dSave.FileName = "All Graphs Report"
        If dSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If dSave.FileName = "" OrElse Not IO.File.Exists(ADPath & "Report.PDF") Then Exit Sub
        ' File.Copy without overwrite throws if the target exists, so the old file is removed
        ' first; the user already confirmed replacing it in dSave_FileOk.
        If IO.File.Exists(dSave.FileName) Then IO.File.Delete(dSave.FileName)
        IO.File.Copy(ADPath & "Report.PDF", dSave.FileName)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewReport()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
    End Sub

    ''' <summary>
    ''' FileOk runs before the dialog closes, so setting Cancel keeps it open and lets the user
    ''' choose another name.
    ''' </summary>
    Private Sub dSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dSave.FileOk
        If IO.File.Exists(dSave.FileName) Then
            e.Cancel = MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No
        End If
    End Sub

    Private Sub fReportA_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Lets every later cleanup step run even if an earlier one throws, such as a delete on a
        ' file still in use.
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()


        wReport.Navigate("")

        If IO.File.Exists(HTMLS) Then IO.File.Delete(HTMLS)

        If IO.File.Exists(Report) Then IO.File.Delete(Report)
        DTC.Dispose()
        DTS.Dispose()
        DT2.Dispose()
        DT.Dispose()

        Me.Dispose()
    End Sub

    Private Sub fReportA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape only raises the shared Cancel flag; it does not close the form.
        If e.KeyChar = Chr(Keys.Escape) Then Cancel = True
    End Sub

    Private Sub fReportA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With sReport

            AddGroup(lsGroup)
            ViewTree(TV, cGroup, lsGroup)
            ViewParameter(tvP, False, False)
            AddTimeUnit(lsTimeU, True, True)
            AddTimeLabel(lsTimeI, True, False)
            AddStratification(lsStratification)
            AddLine(lsLine)
            ' Fills degrees 1 to 10; SelectedIndex 1 selects the second item, degree 2.
            For I = 1 To 10
                lsDegree.AddItem(I)
            Next I
            lsDegree.SelectedIndex = 1

            ' Stretches sReport to fill the form, leaving 15 pixels on the right and 44 at the
            ' bottom, and sizes the inner controls from it.
            .Width = Me.Width - .Left - 15
            .Height = Me.Height - .Top - 44

            sTV.Height = .Height - sTV.Top - pFilter.Height + 1

            TV.Height = sTV.Height - 3
            pReport.Width = .Width - 1
            pReport.Height = .Height - 1
            wReport.Width = .Width - 1
            wReport.Height = .Height

        End With

        SetGraph(GraphT)
        SetGraph(GraphTS)
        SetGraph(GraphD)
        SetGraph(GraphD2)
        SetGraph(GraphR)
        SetGraph(GraphC)
        SetGraph(GraphEF)
        SetGraph(GraphS)
        SetGraph(GraphS2)
        SetGraph(GraphPZ)
        SetGraph(GraphPZ2)

        With sReport
            pFilter.Top = .Top + .Height - pFilter.Height + 1
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With
        bView.Top = Me.Height - bView.Height - 9
        bSave.Top = bView.Top
        bClose.Top = bView.Top

        ' Removes any Report file left over from an earlier run.
        If IO.File.Exists(Report) Then IO.File.Delete(Report)

    End Sub
    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then ViewTree(TV, cGroup, lsGroup)
    End Sub
    Public Sub AddSeries(ByVal Label As String)
        ' Series is incremented before use, so it must hold the last used index; C grows to fit
        ' it.
        Series = Series + 1
        If Series > UBound(C) Then ReDim Preserve C(Series)

        GraphD.ChartGroups(0).ChartData.SeriesList.AddNewSeries()

        With GraphD.ChartGroups(0).ChartData.SeriesList(Series)

            ' An empty slot takes the chart's default colour once, and later series at the same
            ' index reuse that colour.
            If C(Series).IsEmpty Then C(Series) = .FillStyle.Color1

            .LineStyle.Pattern = IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None)
            .LineStyle.Thickness = 2
            .FitType = lsLine.SelectedIndex
            .FillStyle.Color1 = C(Series)
            .SymbolStyle.Shape = IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None)
            .SymbolStyle.Color = C(Series)
            .Label = Label
        End With

    End Sub
    Public Sub CheckSeries(ByVal ID As Integer, ByVal Label As String)
        ' With no matching Tag the loop ends with Series equal to Count, e.g. 3 existing series
        ' give 3, which is the index of the series added below; a match exits with that series
        ' left unchanged.
        For Series = 0 To GraphC.ChartGroups(0).ChartData.SeriesList.Count - 1
            If GraphC.ChartGroups(0).ChartData.SeriesList(Series).Tag = ID Then Exit Sub
        Next

        If Series > UBound(C) Then ReDim Preserve C(Series)

        GraphC.ChartGroups(0).ChartData.SeriesList.AddNewSeries()

        With GraphC.ChartGroups(0).ChartData(Series)
            If C(Series).IsEmpty Then C(Series) = .FillStyle.Color1
            .FillStyle.Color1 = C(Series)
            .Tag = ID
            .Label = Label
            ' Reads DTC.Rows(0) without a row check, so the station must exist; a null Color keeps
            ' the chart colour.
            GetData(DTC, "SELECT Color FROM Station WHERE ID = " & ID, False)
            If IsDBNull(DTC.Rows(0)("Color")) = True Then Exit Sub
            C(Series) = System.Drawing.Color.FromArgb(CInt(DTC.Rows(0)("Color")))
            .FillStyle.Color1 = C(Series)
        End With

    End Sub
    Public Sub CheckStation(ByVal S As String, ByVal L As Single)
        Dim Labels As ValueLabel
        ' With no match the loop ends at UBound + 1, e.g. 5 when UBound is 4, so both arrays grow
        ' by one slot for the new station.
        For I3 = 0 To UBound(StationN)
            If StationN(I3) = S Then Exit Sub
        Next
        ReDim Preserve StationN(I3)
        ReDim Preserve StationL(I3)
        StationN(I3) = S
        StationL(I3) = L


        ' Marks the station's position L on the X axis of both GraphD and GraphD2.
        Labels = GraphD.ChartArea.AxisX.ValueLabels.AddNewLabel
        Labels.NumericValue = L
        Labels.Appearance = ValueLabelAppearanceEnum.SquareMarker
        Labels.GridLine = True
        Labels.Color = MiscColor(8)

        Labels = GraphD2.ChartArea.AxisX.ValueLabels.AddNewLabel
        Labels.NumericValue = L
        Labels.Appearance = ValueLabelAppearanceEnum.SquareMarker
        Labels.GridLine = True
        Labels.Color = MiscColor(8)

    End Sub
    ''' <summary>
    ''' False locks the controls and passes the "Collecting Data" caption to mProcedure.Enable; it
    ''' also blanks the browser and makes it visible.
    ''' </summary>
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        bView.Enabled = Flag
        bSave.Enabled = Flag
        bClose.Enabled = Flag

        Call mProcedure.Enable(Flag, "Collecting Data")

        If Flag Then
        Else
            wReport.Navigate("")
            wReport.Visible = True

        End If
    End Sub

End Class
