Option Compare Text

Public Class fSet
    Private I As Long

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.Close()
    End Sub

    Private Sub bOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOk.Click
        Dim vN As TreeNode = TV.SelectedNode
        ' The loop moves gSet.Row, so the row cursor is saved here and restored afterwards.
        Dim vRow As Long = gSet.Row

        ' Only "Project" accepts a top-level node; the other modes need a child node. Option
        ' Compare Text makes these comparisons case-insensitive.
        If IsNothing(vN) = True OrElse (Me.Text <> "Project" And vN.Level = 0) Then
            MsgBox("Please select a " & Me.Text & ".", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Data > Stratification has no ID column, so its project and station sit one column left.
        Dim vID As Integer, vValue As String, vCol As Integer = IIf(gSet.Columns(0).DataField = "ProjectID", 0, 1)

        If Me.Text = "Station" Then
            ' A station takes its ID from its parent node.
            vID = CInt(vN.Parent.Name)
        Else
            vID = CInt(vN.Name)
        End If

        vValue = IIf(Me.Text = "Parameter", vN.Text, vN.Name)

        For I = gSet.SelectedRows.Count - 1 To 0 Step -1
            gSet.Row = gSet.SelectedRows(I)
            ' Parameter writes columns 6 and 7; the other modes write vCol and the next.
            gSet.Columns(IIf(Me.Text = "Parameter", 6, vCol)).Value = vID
            If Me.Text <> "Project" Then
                gSet.Columns(IIf(Me.Text = "Parameter", 7, vCol + 1)).Value = vValue
            End If
        Next I

        gSet.SelectedRows.Clear()
        gSet.SelectedCols.Clear()
        gSet.Row = vRow

        Me.Close()
    End Sub

    Private Sub fSet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        gSet = Nothing
        Me.Dispose()
    End Sub

    Private Sub fSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lTitle.Text = "Please select " & LCase(Me.Text) & " for selected data"
    End Sub
End Class
