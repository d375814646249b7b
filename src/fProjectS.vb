Option Compare Text

Public Class fProjectS
    ''' <summary>
    ''' Holds the stations of the selected project. gData is bound to it, and Save turns its row
    ''' states into SQL.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Reused for two things. GetData first fills it with one row of station ID bounds, then
    ''' replaces that with the project list shown in gDataP.
    ''' </summary>
    Private DTP As New DataTable
    ''' <summary>
    ''' Set when the column-level name check cancels an edit, so that BeforeUpdate also cancels the
    ''' row commit. BeforeUpdate then resets it.
    ''' </summary>
    Private CheckName As Boolean
    ''' <summary>
    ''' ID is the candidate ID for a new station, worked out in GetData from IDMin and IDMax.
    ''' </summary>
    Private IDMin, IDMax, ID As Integer
    ''' <summary>
    ''' ID of the project chosen in gDataP. While it is 0, BeforeInsert blocks new station rows.
    ''' </summary>
    Private IDD As Byte
    ''' <summary>
    ''' Shared loop counters. Save, bDelete_Click and gData_KeyUp all use I.
    ''' </summary>
    Private I, I2 As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    ''' <summary>
    ''' With no rows selected, only the current row is deleted. Otherwise the selection is walked
    ''' from its last entry back to its first, and then the selection is cleared.
    ''' </summary>
    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        If gData.SelectedRows.Count = 0 Then
            gData.Delete()
        Else
            For I = gData.SelectedRows.Count - 1 To 0 Step -1
                gData.Delete(gData.SelectedRows(I))
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        Call GetData()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        Call Save()
        gData.Select()
    End Sub

    Private Sub fProjectS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Both tables and the form are disposed here, so the form cannot be shown again after it
        ' closes.
        DTP.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    Private Sub fProjectS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The filter ProjectID = -1 gives gData the Station columns before any project row is
        ' chosen. RowColChange then loads the real rows.
        mFunction.GetData(DT, "SELECT * FROM Station WHERE ProjectID = -1", True)
        SetGrid(gData, DT, True)
        Call GetData()
        SetGrid(gDataP, DTP, True)
        ' New rows start with ID 0.
        gData.Columns("ID").DefaultValue = 0
        ' Sizes the panels, grids and buttons from the form height. The four buttons share one
        ' bottom-aligned Top.
        sDataP.Height = Me.Height - 21
        sData.Height = Me.Height - 55
        gDataP.Height = sDataP.Height - 1
        gData.Height = sData.Height - 1
        bSave.Top = Me.Height - bSave.Height - 9
        bRefresh.Top = bSave.Top
        bDelete.Top = bSave.Top
        bClose.Top = bSave.Top
        sForm.Height = Me.Height + 1
    End Sub

    ''' <summary>
    ''' Only column 1 is checked here. The fourth argument is IDMax + 1 when ID is 1 and below
    ''' IDMax, ID - 1 when ID lies between 1 and IDMin, and ID + 1 otherwise. For example, with ID 4
    ''' and IDMin 5 it passes 3.
    ''' </summary>
    Private Sub gData_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        If gData.Col = 1 AndAlso NameExists(gData, DT, ID, IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1)), 0) Then
            e.Cancel = True
            CheckName = True
        End If
    End Sub

    Private Sub gData_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeInsert
        ' Refuses inserts until RowColChange has set a nonzero project ID.
        e.Cancel = IDD = 0
    End Sub

    Private Sub gData_BeforeUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' Cancels the row commit if the column check already failed or NameExists reports a match
        ' now. Clearing CheckName afterwards keeps one failure from blocking later rows.
        e.Cancel = CheckName OrElse NameExists(gData, DT, ID, IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1)), 0)
        CheckName = False
    End Sub

    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
        ' Columns 1 and 4 accept any key except a double quote, and column 4 also refuses square
        ' brackets. Every other column accepts only digits, '.', ',' and backspace. Columns 2 and
        ' 3 also accept '-'. Blanking KeyChar discards the key.
        If gData.Col = 1 Or gData.Col = 4 Then
            If e.KeyChar = """" Or (gData.Col = 4 And (e.KeyChar = "[" Or e.KeyChar = "]")) Then
                e.KeyChar = ""
            End If
        ElseIf Not (InStr(".,0123456789", e.KeyChar) > 0 Or ((gData.Col = 2 Or gData.Col = 3) And e.KeyChar = "-") Or e.KeyChar = ControlChars.Back) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        ' Acts only on Delete while no cell is being edited. Without a range selection it clears
        ' the current cell, except in columns 0 and 1. With a range it clears every selected
        ' column other than Name in every selected row.
        If e.KeyCode <> Keys.Delete Or gData.EditActive = True Then
        ElseIf Not gData.SelRange Then
            If gData.Col > 1 Then
                gData(gData.Row, gData.Col) = Nothing
            End If
        Else
            For Each c As C1.Win.C1TrueDBGrid.C1DataColumn In gData.SelectedCols
                If c.DataField <> "Name" Then
                    For I = 0 To gData.SelectedRows.Count - 1
                        gData(gData.SelectedRows(I), c.Caption) = Nothing
                    Next
                End If
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Private Sub gDataP_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gDataP.BeforeRowColChange
        ' Looks for the first row with a pending insert, edit or delete and asks once. If the user
        ' answers Yes, the move is cancelled while changes remain after Save, for example when the
        ' deletion warning was refused. Exit Sub stops the prompt repeating for each changed row.
        For I As Integer = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Added Or DT.Rows(I).RowState = DataRowState.Modified Or DT.Rows(I).RowState = DataRowState.Deleted Then
                If MsgBox("You have made modification to station list." & ControlChars.NewLine & "Do you want to save them?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call Save()
                    e.Cancel = DT.GetChanges() IsNot Nothing
                End If
                Exit Sub
            End If
        Next
    End Sub

    Private Sub gDataP_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gDataP.RowColChange
        ' Val of the ID text is stored in a Byte, and the station list is then reloaded for that
        ' project.
        IDD = Val(gDataP.Columns("ID").Text)
        mFunction.GetData(DT, "SELECT * FROM Station WHERE ProjectID = " & IDD & " ORDER BY Name", False)
    End Sub

    Public Sub GetData()
        ' Example: IDMin 5 and IDMax 20 give ID 4, filling the gap below the lowest ID. IDMin 1
        ' gives ID 21. An empty table gives ID 1, and IDMin and IDMax keep their earlier values.
        mFunction.GetData(DTP, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM Station", True)
        If IsDBNull(DTP.Rows(0).Item("IDMax")) Then
            ID = 1
        Else
            IDMin = DTP.Rows(0).Item("IDMin")
            IDMax = DTP.Rows(0).Item("IDMax")
            If IDMin > 1 Then
                ID = IDMin - 1
            Else
                ID = IDMax + 1
            End If
        End If
        mFunction.GetData(DTP, "SELECT ID, Name FROM Project ORDER BY Name", True)
    End Sub

    Public Sub Save()
        Dim S As String
        Dim OldID As Integer
        Dim ValueState As DataRowState
        Dim DTT As New DataTable
        ' Asks for confirmation once if any row is marked deleted. Answering No leaves every
        ' change pending and the database untouched. On Yes it loads the category names other than
        ' ID 2; their tables are cleared of the deleted stations' rows below.
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Deleted Then
                If MsgBox("Warning:" & ControlChars.NewLine & _
                          "You have decided to delete stations." & ControlChars.NewLine & _
                          "All data related to them will also be deleted." & ControlChars.NewLine & _
                          "Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                mFunction.GetData(DTT, "SELECT Name FROM Category WHERE ID <> 2", True)
                Exit For
            End If
        Next
        ConnectionOpen()
        For I = 0 To DT.Rows.Count - 1
            ValueState = DT.Rows(I).RowState
            ' Deleted rows can only be read through their Original version. Modified rows also use
            ' it, so an edited ID still updates the matching database row.
            If ValueState = DataRowState.Modified Or ValueState = DataRowState.Deleted Then OldID = DT.Rows(I).Item("ID", DataRowVersion.Original)
            If ValueState = DataRowState.Added Then
                S = "INSERT INTO Station VALUES (" & DT.Rows(I).Item("ID") & ", " & IDD & ", """ & QuoteText(DT.Rows(I).Item("Name")) & """, "
                If IsDBNull(DT.Rows(I).Item("X")) Then
                    S = S & "Null, "
                Else
                    ' A decimal comma is turned into a point for the SQL text, so 12,5 is written
                    ' as 12.5. X, Y and Distance are written as Null when empty.
                    S = S & Replace(DT.Rows(I).Item("X"), ",", ".") & ", "
                End If
                If IsDBNull(DT.Rows(I).Item("Y")) Then
                    S = S & "Null"
                Else
                    S = S & Replace(DT.Rows(I).Item("Y"), ",", ".")
                End If
                S = S & (", """ & QuoteText(DT.Rows(I).Item("Group")) & """, ")
                If IsDBNull(DT.Rows(I).Item("Distance")) Then
                    S = S & "Null"
                Else
                    S = S & Replace(DT.Rows(I).Item("Distance"), ",", ".")
                End If
                ExecuteQuery(QSQL(S) & ", Null)")
            ElseIf ValueState = DataRowState.Modified Then
                S = "UPDATE Station SET Name = """ & QuoteText(DT.Rows(I).Item("Name")) & """" & ", X = "
                If IsDBNull(DT.Rows(I).Item("X")) Then
                    S = S & "Null, Y = "
                Else
                    S = S & Replace(DT.Rows(I).Item("X"), ",", ".") & ", Y = "
                End If
                If IsDBNull(DT.Rows(I).Item("Y")) Then
                    S = S & "Null"
                Else
                    S = S & Replace(DT.Rows(I).Item("Y"), ",", ".")
                End If
                S = S & (QSQL2(", [Group] = """) & QuoteText(DT.Rows(I).Item("Group")) & """, Distance = ")
                If IsDBNull(DT.Rows(I).Item("Distance")) Then
                    S = S & "Null"
                Else
                    S = S & Replace(DT.Rows(I).Item("Distance"), ",", ".")
                End If
                ExecuteQuery(QSQL(S) & " WHERE ID = " & OldID)
            ElseIf ValueState = DataRowState.Deleted Then
                ' Each category table is cleared of the station's rows first, then Metalimnion,
                ' and finally the Station row itself.
                For I2 = 0 To DTT.Rows.Count - 1
                    ExecuteQuery("DELETE * FROM" & QSign(DTT.Rows(I2).Item("Name")) & " WHERE StationID = " & OldID)
                Next
                ExecuteQuery("DELETE * FROM Metalimnion WHERE StationID = " & OldID)
                ExecuteQuery("DELETE * FROM Station WHERE ID = " & OldID)
            End If
        Next
        ConnectionClose()
        ' Marks every row unchanged, so BeforeRowColChange no longer finds pending edits.
        DT.AcceptChanges()
    End Sub
End Class
