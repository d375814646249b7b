Option Compare Text

Public Class fDatabaseS
    ''' <summary>
    ''' DT holds the stations of the selected project and is the table Save walks; DTP holds the
    ''' project list bound to gDataP.
    ''' </summary>
    Dim DT As New DataTable
    Dim DTP As New DataTable
    ''' <summary>
    ''' Set when a cell edit in column 1 is cancelled, so the row-level BeforeUpdate also rejects
    ''' that row; BeforeUpdate clears it again.
    ''' </summary>
    Dim CheckName As Boolean
    Dim ID As Integer
    ''' <summary>
    ''' ID of the project selected in gDataP, written into every inserted station. It starts at 0,
    ''' which makes BeforeInsert refuse new rows. CByte in RowColChange raises an overflow for an ID
    ''' above 255.
    ''' </summary>
    Dim IDD As Byte
    Dim I, I2 As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        ' Saving first writes pending row changes to the database before the form goes away.
        Save()

        Me.Close()
    End Sub

    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        ' With no whole rows selected, the grid removes its current row. Otherwise the selected
        ' rows are removed from the last index down, so each removal leaves the indexes still to
        ' visit unchanged.
        If gData.SelectedRows.Count = 0 Then
            gData.Delete()
        Else
            For I = gData.SelectedRows.Count - 1 To 0 Step -1
                gData.Delete(gData.SelectedRows.Item(I))
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        Save()

        ' The form stays hidden while fDatabasePr runs modally, and closes only after that dialog
        ' returns.
        Me.Hide()
        fDatabasePr.ShowDialog()
        Me.Close()
    End Sub

    Private Sub fDatabaseS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DT.Dispose()
        DTP.Dispose()

        Me.Dispose()
    End Sub

    Private Sub fDatabaseS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stations with ProjectID 0 are loaded first; picking a project row later reloads DT
        ' through RowColChange.
        GetData(DT, "SELECT * FROM Station WHERE ProjectID = 0", True)
        GetData(DTP, "SELECT ID, Name FROM Project ORDER BY Name", True)

        SetGrid(gData, DT, True)
        SetGrid(gDataP, DTP, True)

        ' New station rows get ID 0 unless the user enters one.
        gData.Columns("ID").DefaultValue = 0
        ID = 1
    End Sub

    Private Sub gData_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        ' An edit to column 1 that NameExists reports is cancelled. CheckName passes that result
        ' on to BeforeUpdate.
        If Not (gData.Col = 1 AndAlso NameExists(gData, DT, ID, 0, 0)) Then
        Else
            e.Cancel = True
            CheckName = True
        End If
    End Sub

    Private Sub gData_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeInsert
        ' Rows can be inserted only once a project has set IDD to a non-zero value.
        e.Cancel = IDD = 0
    End Sub

    Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' The row is rejected if the cell check already failed or NameExists reports now. The flag
        ' is reset either way, so it affects one update only.
        e.Cancel = CheckName OrElse NameExists(gData, DT, ID, 0, 0)
        CheckName = False
    End Sub

    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
        ' Columns 1 and 4 take free text but no double quote, which would close the quoted
        ' literals Save builds; column 4 also refuses square brackets. Other columns take digits,
        ' point, comma and Backspace, and columns 2 and 3 also take a minus sign. Any other key is
        ' swallowed by setting KeyChar to Nothing.
        If gData.Col = 1 Or gData.Col = 4 Then
            If e.KeyChar = """" Or (gData.Col = 4 And (e.KeyChar = "[" Or e.KeyChar = "]")) Then
                e.KeyChar = Nothing
            End If
        ElseIf InStr(".,0123456789", e.KeyChar) > 0 Or ((gData.Col = 2 Or gData.Col = 3) And e.KeyChar = "-") Or AscW(e.KeyChar) = Keys.Back Then
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        ' This acts only on Delete outside edit mode. With no range, the current cell is cleared
        ' if its column is above 1. With a range, every selected column except Name is cleared on
        ' each selected row.
        If Not e.KeyCode = Keys.Delete Or gData.EditActive Then ' this hybrid approach works for single or multiple row selecting and deleting.
        Else
            If gData.SelRange = False Then
                If gData.Col > 1 Then
                    gData.Item(gData.Row, gData.Col) = Nothing
                End If
            Else
                For Each Column As C1.Win.C1TrueDBGrid.C1DataColumn In gData.SelectedCols
                    If Not Column.DataField = "Name" Then
                        For I = gData.SelectedRows.Count - 1 To 0 Step -1
                            gData.Item(gData.SelectedRows.Item(I), Column.Caption) = Nothing
                        Next
                    End If
                Next
                gData.SelectedRows.Clear()
                gData.SelectedCols.Clear()
            End If
        End If
    End Sub

    Private Sub gDataP_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gDataP.BeforeRowColChange
        ' Saving happens before the selection moves, while IDD still names the project that DT's
        ' rows belong to.
        Save()
    End Sub

    Private Sub gDataP_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gDataP.RowColChange
        IDD = CByte(Val(gDataP.Columns("ID").Text))

        ' DT is refilled with the newly selected project's stations, sorted by name.
        GetData(DT, "SELECT * FROM Station WHERE ProjectID = " & IDD & " ORDER BY Name", False)
    End Sub

    ''' <summary>
    ''' One SQL statement is issued per added, modified or deleted row of DT, and then fMain
    ''' refreshes. Null cells become the Null keyword. Commas become points, so an X of 12,5 is
    ''' written as 12.5.
    ''' </summary>
    Sub Save()
        ConnectionOpen()

        Dim QS As String
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Added Then
                With DT.Rows(I)
                    QS = "INSERT INTO Station VALUES (" & .Item("ID") & ", " & IDD & ", """ & QuoteText(.Item("Name")) & """, "

                    If IsDBNull(.Item("X")) Then
                        QS &= "Null, "
                    Else
                        QS &= Replace(.Item("X"), ",", ".") & ", "
                    End If

                    If IsDBNull(.Item("Y")) Then
                        QS &= "Null"
                    Else
                        QS &= Replace(.Item("Y"), ",", ".")
                    End If

                    QS &= ", """ & QuoteText(.Item("Group")) & """, "

                    If IsDBNull(.Item("Distance")) Then
                        QS &= "Null"
                    Else
                        QS &= Replace(.Item("Distance"), ",", ".")
                    End If
                End With

                ' Values are ID, project, Name, X, Y, Group and Distance, and the appended Null
                ' fills the eighth column.
                ExecuteQuery(QSQL(QS) & ", Null)")
            ElseIf DT.Rows(I).RowState = DataRowState.Modified Then
                With DT.Rows(I)
                    QS = "UPDATE Station SET Name = """ & QuoteText(.Item("Name")) & """" & ", X = "

                    If IsDBNull(.Item("X")) Then
                        QS &= "Null, Y = "
                    Else
                        QS &= Replace(.Item("X"), ",", ".") & ", Y = "
                    End If

                    If IsDBNull(.Item("Y")) Then
                        QS &= "Null"
                    Else
                        QS &= Replace(.Item("Y"), ",", ".")
                    End If

                    QS &= QSQL2(", [Group] = """) & QuoteText(.Item("Group")) & """, Distance = "

                    If IsDBNull(.Item("Distance")) Then
                        QS &= "Null"
                    Else
                        QS &= Replace(.Item("Distance"), ",", ".")
                    End If
                End With

                ' Matching on the original ID still finds the stored record if the user changed
                ' the ID cell.
                ExecuteQuery(QSQL(QS) & " WHERE ID = " & DT.Rows(I).Item("ID", DataRowVersion.Original))
            ElseIf DT.Rows(I).RowState = DataRowState.Deleted Then
                ' A deleted DataRow exposes its values only through the Original version, so the
                ' ID is read from there.
                ExecuteQuery("DELETE * FROM Station WHERE ID = " & DT.Rows(I).Item("ID", DataRowVersion.Original))
            End If
        Next

        ConnectionClose()

        fMain.GetData()
    End Sub
End Class
