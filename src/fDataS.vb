' A form for viewing and editing Metalimnion depth records: a From and a To depth per station and
' date. GetData reads the tree, group and date filters and loads matching rows into DT, which is
' bound to gData. It also loads a station list into DTS for a drop-down and the project names into
' DTP for display. Edits stay in DT until bSave walks each row's state and sends UPDATE or DELETE
' statements. Option Compare Text makes every string comparison here case-insensitive, including
' the Like test and the DataField checks.
Option Compare Text
Public Class fDataS
    ''' <summary>
    ''' DT holds the grid rows, DTP holds project ID and name pairs for column 0, and DTS holds the
    ''' stations used by the drop-down and by bSet.
    ''' </summary>
    Dim DT As New DataTable, DTP As New DataTable, DTS As New DataTable
    Dim CT, CT2 As String, RC As Integer = -1
    Dim I, I2 As Integer
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    ''' <summary>
    ''' With no whole rows selected, only the current row is deleted. Otherwise every selected row
    ''' is deleted. Deletions only mark rows in DT until Save is pressed.
    ''' </summary>
    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        If gData.SelectedRows.Count = 0 Then
            gData.Delete()
        Else
            ' Walks from the last selected index to the first, so each removal leaves the indices
            ' still to be visited unchanged.
            For I = gData.SelectedRows.Count - 1 To 0 Step -1
                gData.Delete(gData.SelectedRows(I))
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If

    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        GetData()
        gData.Select()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        Dim SQL As String
        ConnectionOpen()
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Modified Then
                ' Builds the SET list from the current values. DateToS formats the date for the
                ' SQL text.
                SQL = "UPDATE Metalimnion SET StationID = " & DT.Rows(I)("StationID") & "," & QSign("Date") & " =" & DateToS(DT.Rows(I)("Date"))
                ' A comma decimal becomes a point, so "2,5" is written as 2.5. A null depth is
                ' left out of the SET list.
                If Not IsDBNull(DT.Rows(I)("DepthF")) Then SQL = SQL & ", DepthF = " & Replace(DT.Rows(I)("DepthF"), ",", ".")
                If Not IsDBNull(DT.Rows(I)("DepthT")) Then SQL = SQL & ", DepthT = " & Replace(DT.Rows(I)("DepthT"), ",", ".")
                ' The WHERE clause uses the Original values, so a row whose station or date was
                ' edited still matches its stored record.
                ExecuteQuery(SQL & " WHERE StationID = " & DT.Rows(I)("StationID", DataRowVersion.Original) & " AND" & QSign("Date") & " =" & DateToS(DT.Rows(I)("Date", DataRowVersion.Original)))
            ElseIf DT.Rows(I).RowState = DataRowState.Deleted Then
                ' A deleted row's fields can only be read through DataRowVersion.Original.
                ExecuteQuery("DELETE * FROM Metalimnion WHERE StationID = " & DT.Rows(I)("StationID", DataRowVersion.Original) & " AND" & QSign("Date") & " =" & DateToS(DT.Rows(I)("Date", DataRowVersion.Original)))
            End If
        Next
        ConnectionClose()
        ' Runs after all queries, clearing the row states so the next save does not repeat them.
        DT.AcceptChanges()
        gData.Select()
    End Sub

    Private Sub bSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSet.Click

        ' Bulk assignment needs at least two selected rows; single rows are edited in place.
        If gData.SelectedRows.Count < 2 Then
            MsgBox("Use this button to set station for many rows at once." & vbCrLf & "To set for a single row, you can do it directly in the row.", MsgBoxStyle.Information)
            gData.Select()
            Exit Sub
        End If
        Dim CT As String, TN As TreeNode
        fSet.Text = "Station"
        ' DTS is sorted by project name, so each project's stations arrive together. A new project
        ' node starts whenever ProjectN differs, case-insensitively, from the previous one. DTS is
        ' filled by GetData, which must have run first.
        For I = 0 To DTS.Rows.Count - 1
            With DTS.Rows(I)
                If CT <> .Item("ProjectN") Then
                    CT = .Item("ProjectN")
                    TN = fSet.TV.Nodes.Add(.Item("ProjectID"), .Item("ProjectN"), 0, 0)
                End If
                TN.Nodes.Add(.Item("ID"), .Item("Name"), 1, 1)
            End With
        Next
        ' Hands the grid to fSet through gSet, so the dialog can write the chosen station into the
        ' selected rows.
        gSet = gData
        fSet.ShowDialog()

    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        GetData()
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup, " Metalimnion", True)
        GetData()
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged
        GetData()
    End Sub

    Private Sub fDataS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTS.Dispose()
        DTP.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fDataS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup, " Metalimnion", True)
        With sData
            ' Sizes the panels from the form height, and aligns every button to bView's top, 9
            ' pixels above the bottom.
            .Height = Me.Height - .Top - 44
            gData.Height = .Height - 1
            sTV.Height = .Height - pFilter.Height - sTV.Top + 4
            TV.Height = sTV.Height - 3
            pFilter.Top = .Top + .Height - pFilter.Height + 1
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With
        sForm.Height = Me.Height + 1
        bView.Top = Me.Height - bView.Height - 9
        bSave.Top = bView.Top
        bRefresh.Top = bView.Top
        bDelete.Top = bSave.Top
        bSet.Top = bView.Top
        bClose.Top = bView.Top
    End Sub

    Private Sub gData_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gData.AfterColUpdate
        Select Case e.Column.DataColumn.DataField
            Case "StationID"
                ' After a station is picked, column 0 receives the ProjectID from column 1 of the
                ' drop-down. Column 0's ValueItems then show it as a project name.
                gData.Columns(0).Value = gDataS.Columns(1).Text
            Case "DepthF", "DepthT"
                ' The text is normalised and parsed with Val: "3,25" becomes 3.25, and Val stops
                ' at the first character it cannot use.
                gData.Columns(e.ColIndex).Text = Val(Replace(gData.Columns(e.ColIndex).Text, ",", "."))
        End Select
    End Sub

    Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' Blocks committing a row with no station and moves focus to the station column.
        If Not IsDBNull(gData.Columns(1).Value) Then Exit Sub
        MsgBox("Please select station.")
        gData.Col = 1
        e.Cancel = True
    End Sub

    Private Sub gData_ColResize(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColResizeEventArgs) Handles gData.ColResize
        If e.ColIndex <> 1 Then Exit Sub
        I = e.Column.Width
        ' Only the station column resizes the drop-down. Above 300 the width is split 7:5, so 480
        ' gives 280 and 200. Otherwise it uses fixed widths of 175 and 125, totalling 300.
        gDataS.DisplayColumns(2).Width = IIf(I > 300, 7 * I / 12, 175)
        gDataS.DisplayColumns(3).Width = IIf(I > 300, 5 * I / 12, 125)
        gDataS.Width = IIf(I > 300, I, 300)
    End Sub
    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles gData.KeyPress
        ' Discards every keystroke in the station column, which is chosen only from the drop-down.
        ' Elsewhere it allows only digits, point, comma and backspace (code 8).
        If gData.Columns(gData.Col).DataField = "StationID" Or (InStr("0123456789.,", e.KeyChar) = 0 And AscW(e.KeyChar) <> 8) Then e.KeyChar = ""
    End Sub
    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        ' Delete is handled only outside cell editing.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then Exit Sub
        If Not gData.SelRange Then
            ' Only columns above 2, the depth columns, are set to 0.
            If gData.Col > 2 Then gData.Item(gData.Row, gData.Col) = 0
        Else
            For I = 0 To gData.SelectedCols.Count - 1
                ' Zeroes every selected Depth* column in every selected row, then clears the
                ' selection.
                If gData.SelectedCols(I).DataField Like "Depth*" Then

                    For I2 = 0 To gData.SelectedRows.Count - 1
                        gData.Item(gData.SelectedRows(I2), gData.SelectedCols(I).Caption) = 0
                    Next
                End If
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
            Exit Sub
        End If
    End Sub
    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated
        ' A date change reloads only while the date range filter is on.
        If cRangeD.Checked Then GetData()
    End Sub
    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then GetData()
    End Sub

    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If Not cGroup.Checked Then Exit Sub
        ViewTree(TV, cGroup, lsGroup, " Metalimnion", True)
        GetData()
    End Sub

    Private Sub TV_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TV.BeforeCheck

    End Sub

    Public Sub GetData()
        Dim CT As String, RN() As String = New String(4) {}, DW(4) As Integer, TS As C1.Win.C1TrueDBGrid.Split

        ' HasID builds the filter condition into CT.
        HasID(TV, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, 0, "", "", Nothing, True, "", "", "", CT, "", False)
        ' An empty condition "()" is replaced with StationID = -1, so the WHERE clause stays
        ' valid.
        If CT = "()" Then CT = "StationID = -1"
        RC = mFunction.GetData(DT, QSQL2("SELECT Station.ProjectID, StationID, [Date], DepthF, DepthT FROM Metalimnion LEFT JOIN Station ON Metalimnion.StationID = Station.ID WHERE " & CT), False)
        TS = gData.Splits(0)
        ' Saves captions and widths so the layout survives rebinding to DT.
        For I = 0 To 4
            RN(I) = gData.Columns(I).Caption
            DW(I) = TS.DisplayColumns(I).Width
        Next


        gData.DataSource = DT


        For I = 0 To 4
            gData.Columns(I).Caption = RN(I)
            TS.DisplayColumns(I).Width = DW(I)
            TS.DisplayColumns(I).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
            TS.DisplayColumns(I).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
        Next
        ' Column 0 is locked because it is filled from the station choice.
        TS.DisplayColumns(0).Locked = True
        TS.DisplayColumns(1).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
        TS.DisplayColumns(2).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
        TS.DisplayColumns(3).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TS.DisplayColumns(4).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center

        ' This ordering is what bSet's project grouping relies on.
        mFunction.GetData(DTS, "SELECT Station.ID, ProjectID, Project.Name AS ProjectN, Station.Name FROM Station LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name", False)
        gDataS.DataSource = DTS
        gDataS.DisplayColumns(0).Visible = False
        gDataS.DisplayColumns(1).Visible = False
        gDataS.DisplayColumns(2).Width = 175
        gDataS.DisplayColumns(2).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
        gDataS.DisplayColumns(3).Width = 125
        gData.Columns(1).DropDown = gDataS

        mFunction.GetData(DTP, "SELECT ID, Name FROM Project", False)
        ' Cleared before refilling, so repeated loads do not duplicate entries. Translate shows
        ' project names in place of the stored IDs.
        gData.Columns(0).ValueItems.Values.Clear()
        For I = 0 To DTP.Rows.Count - 1
            gData.Columns(0).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(DTP.Rows(I).Item("ID"), DTP.Rows(I).Item("Name")))
        Next
        gData.Columns(0).ValueItems.Translate = True


    End Sub

End Class
