' Handles the form's buttons. Closing resets the main form's caption. Deleting removes the
' selected grid rows, or calls the grid's parameterless Delete when none are selected. Importing
' requires an existing template file and at least one checked item, then disposes each DT entry
' and runs Import between Enable(False) and Enable(True).
Imports System.IO

Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

    Private Sub bClose_Click(sender As System.Object, e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bDelete_Click(sender As System.Object, e As System.EventArgs) Handles bDelete.Click
        If gData.SelectedRows.Count = 0 Then
            gData.Delete()
            Exit Sub
        End If

        ' The selection is walked from its last index down, so any earlier index not yet visited
        ' stays in range if deleting shrinks the collection.
        For I = gData.SelectedRows.Count - 1 To 0 Step -1
            gData.Delete(gData.SelectedRows(I))
        Next
        gData.SelectedRows.Clear()
        gData.SelectedCols.Clear()
    End Sub

    Private Sub bFile_Click(sender As System.Object, e As System.EventArgs) Handles bFile.Click
        dFile.ShowDialog()
    End Sub

    Private Sub bImport_Click(sender As System.Object, e As System.EventArgs) Handles bImport.Click
        ' When MainProgress(True) returns True, the click ends here.
        If MainProgress(True) Then Exit Sub
        ' A missing template file reopens the file dialog instead of importing.
        If File.Exists(tFile.Text) = False Then
            MsgBox("Please select an existing template file.", MsgBoxStyle.Exclamation)
            dFile.ShowDialog()
            Exit Sub
        End If
        If lsTab.CheckedItems.Count = 0 Then
            MsgBox("Please select data to import.", MsgBoxStyle.Exclamation)
            lsTab.Select()
            Exit Sub
        End If

        My.Application.DoEvents()
        Enable(False)
        ' Each DT entry from 0 through IT inclusive is disposed before Import runs.
        For I = 0 To IT
            DT(I).Dispose()
        Next
        lsTab.SelectedIndex = -1

        Import()

        Enable(True)
    End Sub
End Class
