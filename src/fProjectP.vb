Option Compare Text

Public Class fProjectP
    ''' <summary>
    ''' Holds the Project rows that the grid edits. GetData also uses it briefly for the ID min/max
    ''' query before the Project table is loaded.
    ''' </summary>
    Dim DT As New DataTable
    Dim CheckName As Boolean
    Dim IDMin, IDMax, ID, I, I2 As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        If gData.SelectedRows.Count = 0 Then
            gData.Delete()
        Else
            ' Goes from the last selected row to the first, so deleting a row does not shift the
            ' rows still waiting to be deleted.
            For I = gData.SelectedRows.Count - 1 To 0 Step -1
                gData.Delete(gData.SelectedRows(I))
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        GetData()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        Dim ProjectID As Byte
        Dim Query As String
        Dim DTStation As New DataTable
        Dim DTCol As New DataTable
        Dim DTCol_S As New DataTable

        ' Confirms only once, however many rows are deleted. Answering No leaves the whole save
        ' undone, including additions and edits, because nothing has been written yet.
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Deleted Then
                If MsgBox("Warning:" & vbCrLf & "You have decided to delete projects." & vbCrLf & _
                    "All data related to them will also be deleted." & vbCrLf & "Do you want to continue?", _
                    MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                mFunction.GetData(DTCol, "SELECT Name FROM Category WHERE" & QLen & "ColumnS) > 0", True)
                mFunction.GetData(DTCol_S, "SELECT Name FROM Category WHERE ColumnS IS Null OR ColumnS = ''", True)
                Exit For
            End If
        Next

        ' One connection serves the whole batch. If a query throws, Finally still closes it, and
        ' AcceptChanges is skipped, so DT keeps its pending changes.
        ConnectionOpen()
        Try
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Added Then
                ExecuteQuery(QSQL("INSERT INTO Project VALUES (" & DT.Rows(I)("ID") & ", """ & QuoteText(DT.Rows(I)("Name")) & """, """ & _
                    QuoteText(DT.Rows(I)("SurfaceName")) & """, """ & QuoteText(DT.Rows(I)("Description")) & """)"))
            ElseIf DT.Rows(I).RowState = DataRowState.Modified Then
                ' Matches on the Original ID, because the ID cell itself may have been edited.
                ' That ID is appended after the QSQL call.
                ExecuteQuery(QSQL("UPDATE Project SET Name = """ & QuoteText(DT.Rows(I)("Name")) & """, SurfaceName = """ & _
                    QuoteText(DT.Rows(I)("SurfaceName")) & """, Description = """ & QuoteText(DT.Rows(I)("Description")) & _
                    """ WHERE ID = ") & DT.Rows(I)("ID", DataRowVersion.Original))
            ElseIf DT.Rows(I).RowState = DataRowState.Deleted Then
                ' A deleted DataRow only exposes its Original version. Reading the current value
                ' would throw.
                ProjectID = DT.Rows(I)("ID", DataRowVersion.Original)
                mFunction.GetData(DTStation, "SELECT ID FROM Station WHERE ProjectID = " & ProjectID, True)
                ' Builds " OR StationID = 3 OR StationID = 7" for stations 3 and 7. Mid(Query, 5)
                ' then drops the leading " OR " to give a valid condition.
                Query = ""
                For I2 = 0 To DTStation.Rows.Count - 1
                    Query = Query & " OR StationID = " & DTStation.Rows(I2)("ID")
                Next
                ' Skipped when the project has no stations, because Mid would otherwise produce an
                ' empty WHERE clause.
                If DTStation.Rows.Count > 0 Then
                    For I2 = 0 To DTCol.Rows.Count - 1
                        ExecuteQuery("DELETE * FROM " & QSign(DTCol.Rows(I2)("Name")) & " WHERE " & Mid(Query, 5))
                    Next
                    ExecuteQuery("DELETE * FROM Metalimnion WHERE " & Mid(Query, 5))
                    ExecuteQuery("DELETE * FROM Station WHERE ProjectID = " & ProjectID)
                End If
                For I2 = 0 To DTCol_S.Rows.Count - 1
                    ExecuteQuery("DELETE * FROM " & QSign(DTCol_S.Rows(I2)("Name")) & " WHERE ProjectID = " & ProjectID)
                Next
                ' Dependent rows are removed before the Project row itself.
                ExecuteQuery("DELETE * FROM Metalimnion WHERE ProjectID = " & ProjectID)
                ExecuteQuery("DELETE * FROM Project WHERE ID = " & ProjectID)
            End If
        Next
        Finally
        ConnectionClose()
        End Try

        ' Marks every row as unchanged, so the next save does not replay these statements.
        DT.AcceptChanges()
        gData.Select()
    End Sub

    Private Sub fProjectP_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fProjectP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GetData()
        SetGrid(gData, DT, True)
        ' A new row starts with ID 0.
        gData.Columns("ID").DefaultValue = 0
        ' Sizes the controls from the form height so the buttons sit at the bottom.
        sData.Height = Me.Height - 55
        gData.Height = sData.Height - 1
        bSave.Top = Me.Height - bSave.Height - 9
        bRefresh.Top = bSave.Top
        bDelete.Top = bSave.Top
        bClose.Top = bSave.Top
        sForm.Height = Me.Height + 1
    End Sub

    Private Sub gData_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        ' Checks only column 1. The fourth argument works like this: with IDs 1–5 and ID 6, the
        ' result is 7; with IDs 3–7 and ID 2, the result is 1. CheckName lets BeforeUpdate cancel
        ' without checking a second time.
        If gData.Col = 1 AndAlso NameExists(gData, DT, ID, IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1)), 0) Then
            e.Cancel = True
            CheckName = True
        End If
    End Sub

    Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' Resets CheckName after use, so a rejected name does not block later rows.
        e.Cancel = CheckName OrElse NameExists(gData, DT, ID, IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1)), 0)
        CheckName = False
    End Sub

    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
        ' Turning the key into Char.MinValue stops double quotes from being typed into column 1.
        If gData.Col = 1 And e.KeyChar = """" Then e.KeyChar = Char.MinValue
    End Sub

    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        ' Acts only on Delete and only when no cell is being edited.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then Exit Sub
        If Not gData.SelRange Then
            ' A single cell is blanked only past column 1, which leaves the first two columns
            ' untouched. With a range selected, the Name column is skipped.
            If gData.Col > 1 Then gData(gData.Row, gData.Col) = ""
        Else
            For Each Col As C1.Win.C1TrueDBGrid.C1DataColumn In gData.SelectedCols
                If Col.DataField = "Name" Then Continue For
                For I = gData.SelectedRows.Count - 1 To 0 Step -1
                    gData(gData.SelectedRows(I), Col.Caption) = ""
                Next
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Sub GetData()
        ' On an empty table IDMax is DBNull, so ID becomes 1. Otherwise ID fills the gap below
        ' IDMin if there is one, and if not it goes one past IDMax.
        mFunction.GetData(DT, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM Project", True)
        If IsDBNull(DT.Rows(0)("IDMax")) Then
            ID = 1
        Else
            IDMin = DT.Rows(0)("IDMin")
            IDMax = DT.Rows(0)("IDMax")
            If IDMin > 1 Then ID = IDMin - 1 Else ID = IDMax + 1
        End If
        ' Replaces the min/max result in DT with the Project rows, ordered by Name.
        mFunction.GetData(DT, "SELECT * FROM Project ORDER BY Name", True)
    End Sub
End Class
