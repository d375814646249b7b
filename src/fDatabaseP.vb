Option Compare Text
''' <summary>
''' Edits the Project table in a grid: Load fills DT from the database and binds it to gData, the
''' grid events keep column 1 names unique through NameExists, and Save rewrites the whole table
''' from DT. Save runs both on Close and on the Save button. The Save button also needs at least one
''' row, then hides this form and shows fDatabaseS modally. FormClosed calls fMain.GetData before DT
''' and the form are disposed.
''' </summary>
Public Class fDatabaseP
    Private DT As New Data.DataTable
    ''' <summary>
    ''' Set when BeforeColUpdate has already cancelled a duplicate name, so BeforeUpdate cancels the
    ''' row without calling NameExists again. It is reset after every row update.
    ''' </summary>
    Private CheckName As Boolean
    Private ID, I As Integer
    '========== CODING BUTTONS ==========
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        Save()
        Me.Close()
    End Sub
    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        If gData.SelectedRows.Count = 0 Then
            gData.Delete()
        Else
            ' Walks the selection from the last index down to 0, so each delete leaves the indexes
            ' still to be visited in place.
            For I = gData.SelectedRows.Count - 1 To 0 Step -1
                gData.Delete(gData.SelectedRows.Item(I))
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub
    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        If DT.Rows.Count = 0 Then
            MsgBox("You cannot continue until you add at least 1 project.", MsgBoxStyle.Exclamation)
            gData.Select()
            Exit Sub
        End If
        Save()
        Me.Hide()
        fDatabaseS.ShowDialog()
        Me.Close()
    End Sub
    '========== CODING FORM ==========
    Private Sub fDatabaseP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fMain.GetData()
        DT.Dispose()
        Me.Dispose()
    End Sub
    Private Sub fDatabaseP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GetData(DT, "SELECT * FROM Project", True)
        SetGrid(gData, DT, True)
        gData.Columns("ID").DefaultValue = 0
        ID = 1 'Plus 1 row with ID value = 0
    End Sub
    '========== CODING GRID ==========
    Private Sub gData_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        ' Only column 1 is checked; any other column passes without a check.
        If Not (gData.Col = 1 AndAlso NameExists(gData, DT, ID, 0, 0)) Then Exit Sub
        e.Cancel = True
        CheckName = True
    End Sub
    Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        e.Cancel = CheckName OrElse NameExists(gData, DT, ID, 0, 0)
        CheckName = False
    End Sub
    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
        ' Blocks typing a double quote in column 1, because Save wraps each text value in double
        ' quotes.
        If gData.Col = 1 And e.KeyChar = """" Then e.KeyChar = Nothing
    End Sub
    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        ' Delete clears cell contents only while no cell is being edited. Columns up to 1 and the
        ' Name column are never cleared.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then Exit Sub
        If Not gData.SelRange Then
            If gData.Col > 1 Then gData(gData.Row, gData.Col) = ""
        Else
            For Each DC As C1.Win.C1TrueDBGrid.C1DataColumn In gData.SelectedCols
                If DC.DataField = "Name" Then Continue For
                For I = gData.SelectedRows.Count - 1 To 0 Step -1
                    gData(gData.SelectedRows.Item(I), DC.Caption) = ""
                Next
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub
    '========== CODING OTHER PROCEDURES ==========
    Public Sub Save()
        ConnectionOpen()
        ' The table is emptied and refilled, so IDs are renumbered as index plus 1. If the row at
        ' index 1 of three is deleted, the rows saved get IDs 1 and 3.
        ExecuteQuery("DELETE * FROM Project")
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState <> DataRowState.Deleted Then ExecuteQuery("INSERT INTO Project VALUES (" & I + 1 & QSQL(", """ & QuoteText(DT.Rows(I).Item("Name")) & """, """ & QuoteText(DT.Rows(I).Item("SurfaceName")) & """, """ & QuoteText(DT.Rows(I).Item("Description")) & """)"))
        Next
        ConnectionClose()
    End Sub
End Class
