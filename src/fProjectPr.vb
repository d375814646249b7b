Option Compare Text
''' <summary>
''' Category editor form. The upper grid (gData over DT) lists categories, and each category owns a
''' data table in the database. The lower grid (gDataD over DTD) lists the parameters of the
''' selected category, and each parameter is a value column plus a flag column in that table. Save
''' writes category changes and SaveD writes parameter changes, both as SQL text in one of three
''' dialects chosen by mVariable.DBType.
''' </summary>
Public Class fProjectPr
    'MODULAR VARIABLES
    Private DT As New DataTable
    ''' <summary>
    ''' Parameter rows of the category selected in gData, reloaded by GetDataD whenever the
    ''' selection changes.
    ''' </summary>
    Private DTD As New DataTable
    ''' <summary>
    ''' Unit lookup tables: DTU1 feeds the unit drop-down for category 2, DTU2 for category 3, and
    ''' DTU3 for every category above 3.
    ''' </summary>
    Private DTU1 As New DataTable
    Private DTU2 As New DataTable
    Private DTU3 As New DataTable
    Private Table As String
    ''' <summary>
    ''' Set when BeforeColUpdate rejects a duplicate name, so the following BeforeUpdate cancels the
    ''' row without checking again; BeforeUpdate then clears it.
    ''' </summary>
    Private CheckName As Boolean
    Private IDMin As Integer
    Private IDMax As Integer
    ''' <summary>
    ''' ID that the next new category receives, computed by GetData from the lowest and highest
    ''' stored IDs.
    ''' </summary>
    Private ID As Integer
    ''' <summary>
    ''' Row number that the next new parameter receives: one past the rows numbered by GetDataD, or
    ''' 1 after BeforeInsert.
    ''' </summary>
    Private ID2 As Integer
    ''' <summary>
    ''' ID of the category selected in gData; it drives column visibility, the unit drop-down and
    ''' every CategoryD statement in SaveD.
    ''' </summary>
    Private IDD As Integer
    ''' <summary>
    ''' Module-level loop counter reused by most methods, including loops that call SaveD.
    ''' </summary>
    Private I As Integer
    Private I2 As Integer
    ''' <summary>
    ''' gDataD column holding the selected unit ID: 0 for category 1, then 3, 4 or 5 for categories
    ''' 2, 3 and above 3.
    ''' </summary>
    Private IU As Byte
    '


    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"

        Me.Close()

    End Sub
    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        If gData.SelectedRows.Count = 0 Then
            'One record selected
            If Not gData.Columns("Lock").Value Then gData.Delete()
        Else
            'More than one record selected
            For I = gData.SelectedRows.Count - 1 To 0 Step -1
                ' Column 1 is Lock, so locked categories are skipped; walking from the last
                ' selected index down keeps the indices not yet visited valid while rows are
                ' removed.
                If Not gData(gData.SelectedRows(I), 1) Then gData.Delete(gData.SelectedRows(I))
            Next I
            '
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If

    End Sub
    Private Sub bDeleteD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDeleteD.Click
        If gDataD.SelectedRows.Count = 0 Then
            'One record selected
            If Not gDataD.Columns("Lock").Value Then gDataD.Delete()
        Else
            'More than one record selected
            For I = gDataD.SelectedRows.Count - 1 To 0 Step -1
                ' Column 1 is Lock here too; the loop runs backwards for the same reason as in
                ' bDelete.
                If Not gDataD(gDataD.SelectedRows(I), 1) Then gDataD.Delete(gDataD.SelectedRows(I))
            Next I
            '
            gDataD.SelectedRows.Clear()
            gDataD.SelectedCols.Clear()
        End If

    End Sub
    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        Call GetData()
        '
        Call GetDataD()

        gData.Select()

    End Sub
    Private Sub bRefreshD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefreshD.Click
        Call GetDataD()

        gDataD.Select()

    End Sub
    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        'Check data before saving and look for deleted rows to warn the user
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Deleted Then
                ' A single confirmation covers all deleted categories: No abandons both saves, and
                ' Yes stops the scan after the first deleted row is found.
                If MsgBox("Warning:" & vbNewLine & _
                    "You have decided to delete categories." & vbNewLine & _
                    "All data related to them will also be deleted." & vbNewLine & _
                    "Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then

                    Exit Sub
                Else
                    Exit For
                End If
            End If
        Next I

        '
        Call SaveD()
        ' Parameter edits of the current category are written before the category inserts, renames
        ' and drops that Save performs.
        Call Save()

        gData.Select()

    End Sub
    Private Sub bSaveD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSaveD.Click
        Call SaveD()

    End Sub
    Private Sub fProjectPr_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTU3.Dispose()
        DTU2.Dispose()
        DTU1.Dispose()
        DTD.Dispose()
        DT.Dispose()
        Me.Dispose()

    End Sub
    Private Sub fProjectPr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ConnectionOpen()
        ' Removes parameter rows whose category no longer exists in Category before any grid is
        ' filled.
        Call ExecuteQuery("DELETE * FROM CategoryD WHERE CategoryID NOT IN (SELECT ID FROM Category)")
        '
        Call ConnectionClose()
        '
        Call mFunction.GetData(DTU1, "SELECT ID, Name, Description FROM Unit WHERE Type = 1 UNION SELECT 0, ' ', '(Other)' FROM Unit", True)
        Call mFunction.GetData(DTU2, "SELECT ID, Name, Description FROM Unit WHERE Type = 2 ", True)
        Call mFunction.GetData(DTU3, "SELECT ID, Name, Description FROM Unit WHERE Type = 3 UNION SELECT 0, ' ', '(Other)' FROM Unit", True)
        '
        gDataU1.DataSource = DTU1
        ' The hidden ID column keeps the drop-down showing only the unit name and description.
        gDataU1.DisplayColumns(0).Visible = False
        gDataU1.DisplayColumns(1).Width = 40
        gDataU1.DisplayColumns(1).ColumnDivider.Color = Drawing.Color.FromArgb(255, 155, 175, 205)
        gDataU1.DisplayColumns(2).Width = 135
        '
        gDataU2.DataSource = DTU2
        gDataU2.DisplayColumns(0).Visible = False
        gDataU2.DisplayColumns(1).Width = 40
        gDataU2.DisplayColumns(1).ColumnDivider.Color = Drawing.Color.FromArgb(255, 155, 175, 205)
        gDataU2.DisplayColumns(2).Width = 135
        '
        gDataU3.DataSource = DTU3
        gDataU3.DisplayColumns(0).Visible = False
        gDataU3.DisplayColumns(1).Width = 40
        gDataU3.DisplayColumns(1).ColumnDivider.Color = Drawing.Color.FromArgb(255, 155, 175, 205)
        gDataU3.DisplayColumns(2).Width = 135
        '
        DT.Reset()
        DT.Columns.Add("ID", GetType(Byte))
        DT.Columns.Add("Lock", GetType(Boolean))
        DT.Columns.Add("Commit", GetType(Byte))
        DT.Columns.Add("Name", GetType(String))
        '
        DTD.Columns.Add("ID", GetType(Byte))
        DTD.Columns.Add("Lock", GetType(Boolean))
        DTD.Columns.Add("Name", GetType(String))
        DTD.Columns.Add("UnitID", GetType(Byte))
        DTD.Columns.Add("Unit", GetType(String))
        DTD.Columns.Add("LimitH", GetType(Double))
        DTD.Columns.Add("LimitL", GetType(Double))
        DTD.Columns.Add("LimitD", GetType(Double))
        '
        Call GetData()
        Call SetGrid(gData, DT, True)
        '
        Call GetDataD()
        Call SetGrid(gDataD, DTD, True)

        ' A new category starts with Commit 0, so SaveD only records its parameters in CategoryD;
        ' Save later builds the table from them and then sets Commit to 1.
        gData.Columns("ID").DefaultValue = 0
        gData.Columns("Lock").DefaultValue = False
        gData.Columns("Commit").DefaultValue = 0
        gDataD.Columns("ID").DefaultValue = 0
        gDataD.Columns("Lock").DefaultValue = False
        ' Unit ID columns start at 0, the "(Other)" unit.
        gDataD.Columns(3).DefaultValue = 0
        gDataD.Columns(4).DefaultValue = 0
        gDataD.Columns(5).DefaultValue = 0
        ' Column 4 uses the type 2 units, which have no ID 0 row, so this value item makes a 0
        ' display as blank instead of as a raw number.
        gDataD.Columns(4).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(0, ""))
        '
        sData.Height = Me.Height - 55
        sDataD.Height = sData.Height
        '
        gData.Height = sData.Height - 1
        gDataD.Height = sData.Height - 1
        '
        bSave.Top = Me.Height - bSave.Height - 9
        bRefresh.Top = bSave.Top
        bDelete.Top = bSave.Top
        bSaveD.Top = bSave.Top
        bRefreshD.Top = bSave.Top
        bDeleteD.Top = bSave.Top
        bClose.Top = bSave.Top
        '
        sForm.Height = Me.Height + 1

    End Sub
    Private Sub gData_AfterUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles gData.AfterUpdate
        ' Reloads parameters after a category row is committed, because a new or renamed category
        ' changes what gData's current row points to.
        Call GetDataD()

    End Sub
    Private Sub gData_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles gData.BeforeColEdit
        Table = gData.Columns("Name").Text
        '
        e.Cancel = gData.Columns("Lock").Value

    End Sub
    Private Sub gData_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        ' NameExists decides whether the typed name clashes. Its fourth argument is an ID chosen
        ' from ID, IDMin and IDMax. Example: IDMin 3 and ID 2 give 1; IDMin 1, IDMax 4 and ID 5
        ' give 6; with no stored categories ID is 1, IDMax is 0, and the result is 2.
        If Not NameExists(gData, DT, ID, IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1)), 0) Then

        Else
            e.Cancel = True

            CheckName = True

        End If

    End Sub
    Private Sub gData_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeInsert
        ' A new category has no parameters yet, so DTD is refilled with rows filtered on
        ' CategoryID -1. New parameters are then numbered from 1.
        Call mFunction.GetData(DTD, QSQL2("SELECT 0 AS ID, [Lock], Name, UnitID, Unit, LimitH, LimitL FROM CategoryD WHERE CategoryID = -1"), False)

        ID2 = 1

    End Sub
    Private Sub gData_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeRowColChange
        'Check data before row change and look for modified or added rows to warn the user
        For I = 0 To DTD.Rows.Count - 1
            If DTD.Rows(I).RowState = DataRowState.Added Or _
            DTD.Rows(I).RowState = DataRowState.Modified Or _
            DTD.Rows(I).RowState = DataRowState.Deleted Then

                If MsgBox("You have made modification to parameter list." & vbNewLine & _
                "Do you want to save them?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then Call SaveD()
                '
                Exit For

            End If
        Next I

    End Sub
    Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' Rejects the row if the column check already failed or the name now clashes; the ID
        ' argument is computed the same way as in BeforeColUpdate.
        e.Cancel = (CheckName OrElse NameExists(gData, DT, ID, IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1)), 0))

        CheckName = False

    End Sub
    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
        ' Category names become table names inside quoted or bracketed identifiers, so quote, dot,
        ' exclamation mark and brackets are never accepted.
        If e.KeyChar = """" Or e.KeyChar = "." Or e.KeyChar = "!" Or e.KeyChar = "[" Or e.KeyChar = "]" Then e.KeyChar = vbNullChar

    End Sub
    Private Sub gData_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gData.RowColChange
        Call GetDataD()

    End Sub
    Private Sub gDataD_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles gDataD.BeforeColEdit
        ' Only the Name column (2) is protected by Lock; units and limits of a locked parameter
        ' stay editable.
        If gDataD.Col = 2 Then
            e.Cancel = gDataD.Columns("Lock").Value
        End If

    End Sub
    Private Sub gDataD_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gDataD.BeforeColUpdate
        'Check Name of New Parameter
        If Not (gDataD.Col = 2 AndAlso NameExists(gDataD, DTD, ID2, 0, 0)) Then

        Else
            e.Cancel = True

            CheckName = True

        End If

    End Sub
    Private Sub gDataD_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gDataD.BeforeUpdate
        e.Cancel = (CheckName OrElse NameExists(gDataD, DTD, ID2, 0, 2))

        CheckName = False

        If e.Cancel Then Exit Sub

        ' When a listed unit (ID above 0) is chosen, the free-text unit in column 6 is cleared.
        ' Category 1 has no unit drop-down and keeps its text.
        If IDD > 1 And gDataD.Columns(IU).Value > 0 Then gDataD.Columns(6).Value = ""
        ' Val only reads "." as a decimal point, so commas are converted first: "2,5" becomes
        ' "2.5" and stores 2.5, and empty text stores 0.
        gDataD.Columns("LimitH").Value = Val(Replace(gDataD.Columns("LimitH").Text, ",", "."))
        gDataD.Columns("LimitL").Value = Val(Replace(gDataD.Columns("LimitL").Text, ",", "."))
        gDataD.Columns("LimitD").Value = Val(Replace(gDataD.Columns("LimitD").Text, ",", "."))

    End Sub
    Private Sub gDataD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gDataD.KeyPress
        I = gDataD.Col

        ' Blocked keys: any typing in unit ID columns 3 to 5, which are set through drop-downs;
        ' typing in column 6 when a listed unit is selected outside category 1;
        ' identifier-breaking characters in Name; anything except digits, separators and backspace
        ' in limit columns above 6.
        If ((I > 2 And I < 6) Or _
        (I = 6 And Not (IDD = 1) And gData.Row > 0 AndAlso gDataD.Columns(IU).Value > 0) Or _
        (I = 2 And (e.KeyChar = """" Or e.KeyChar = "." Or e.KeyChar = "!" Or e.KeyChar = "[" Or e.KeyChar = "]"))) Or _
        (I > 6 And Not (InStr(".,0123456789", e.KeyChar) > 0 Or e.KeyChar = Chr(8))) Then

            e.KeyChar = vbNullChar
        End If

    End Sub
    Private Sub gDataD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gDataD.KeyUp
        ' Acts only when Delete is released while gData is not in edit mode.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then
        Else
            ' Without a selection range, only the current cell is reset: column 6 to empty text,
            ' other columns after Name to 0. Name itself is never cleared.
            If Not gDataD.SelRange Then
                If gDataD.Col > 2 Then gDataD(gDataD.Row, gDataD.Col) = IIf(gDataD.Col = 6, "", 0)
            Else
                For Each DC As C1.Win.C1TrueDBGrid.C1DataColumn In gDataD.SelectedCols
                    If DC.DataField <> "Name" Then
                        For I = gDataD.SelectedRows.Count - 1 To 0 Step -1
                            ' Clearing the Unit column resets all three unit IDs and the free-text
                            ' unit together, so no row keeps a stale unit from another category
                            ' type.
                            If DC.Caption = "Unit" Then
                                gDataD(gDataD.SelectedRows(I), 3) = 0
                                gDataD(gDataD.SelectedRows(I), 4) = 0
                                gDataD(gDataD.SelectedRows(I), 5) = 0
                                gDataD(gDataD.SelectedRows(I), 6) = ""
                            Else
                                gDataD(gDataD.SelectedRows(I), DC.Caption) = IIf(DC.Caption = "Unit (Other)", "", 0)
                            End If

                        Next I
                    End If
                Next

                gDataD.SelectedRows.Clear()
                gDataD.SelectedCols.Clear()
            End If

        End If

    End Sub
    Public Sub GetData()
        Dim DTAUX As New DataTable

        ' One aggregate row comes back; IDMax is Null only when Category is empty.
        Call mFunction.GetData(DTAUX, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM Category", True)
        '
        If IsDBNull(DTAUX.Rows(0)("IDMax")) Then
            ID = 1
        Else
            IDMin = DTAUX.Rows(0)("IDMin")
            IDMax = DTAUX.Rows(0)("IDMax")
            '
            If IDMin > 1 Then
                ID = IDMin - 1
            Else
                ID = IDMax + 1
            End If
            '
        End If
        '
        DTAUX.Dispose()
        '
        Call mFunction.GetData(DT, QSQL2("SELECT ID, [Lock], 1 AS [Commit], Name FROM Category"), False)

    End Sub
    Public Sub GetDataD()
        ' Val turns empty text into 0, so with no category selected IDD is 0 and later falls into
        ' the above-3 branches.
        IDD = Val(gData.Columns("ID").Text)
        '
        IU = IIf(IDD = 1, 0, IIf(IDD = 2, 3, IIf(IDD = 3, 4, 5)))
        '
        gDataD.Columns(6).Caption = IIf(IDD = 1, "Unit", "Unit (Other)")

        'Columns
        gDataD.Splits(0).DisplayColumns(3).Visible = IDD = 2
        gDataD.Splits(0).DisplayColumns(4).Visible = IDD = 3
        gDataD.Splits(0).DisplayColumns(5).Visible = IDD > 3
        gDataD.Splits(0).DisplayColumns(6).Visible = IDD <> 3
        '
        If IDD > 1 Then
            gDataD.Columns(IU).DropDown = IIf(IDD = 2, gDataU1, IIf(IDD = 3, gDataU2, gDataU3))

        End If
        '
        'Get Data
        I2 = mFunction.GetData(DTD, QSQL2("SELECT 0 AS ID, [Lock], Name, UnitID, Unit, LimitH, LimitL, LimitD FROM CategoryD WHERE CategoryID = ") & IDD, False)
        '
        For I = 0 To I2
            DTD.Rows(I)("ID") = I + 1
        Next

        ' Numbering the rows marks them Modified; accepting the changes here keeps SaveD from
        ' treating every loaded row as edited.
        DTD.AcceptChanges()
        '
        ID2 = I2 + 2

    End Sub
    Public Sub Save()
        Dim NewGroup As Boolean
        '
        Dim Name As String
        Dim Sql As String
        '
        Dim DTAUX As New DataTable
        '
        Call ConnectionOpen()

        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                If .RowState = DataRowState.Added Then
                    NewGroup = True
                    '
                    .Item("Commit") = 1

                    ' The four empty strings fill the remaining Category columns of the positional
                    ' INSERT.
                    Call ExecuteQuery("INSERT INTO Category VALUES (" & .Item("ID") & ", 0, " & SqlText(.Item("Name")) & ", '', '', '', '')")

                    ' The data table gets fixed key, project, station, date and depth columns.
                    ' Each array holds three dialect variants of the same definition and is
                    ' indexed by mVariable.DBType.
                    Sql = "CREATE TABLE" & QSign(.Item("Name")) & _
                    (New Object() {" (ID long PRIMARY KEY, ProjectID byte, StationID integer, [Date] date, DepthF single, DepthT single", _
                    " (ID int CONSTRAINT [PK_" & .Item("Name") & "] PRIMARY KEY, ProjectID tinyint, StationID smallint, [Date] date, DepthF real, DepthT real", _
                    " (ID number, ProjectID number(3), StationID number(5), ""Date"" date, DepthF real, DepthT real"})(mVariable.DBType)

                    ' Parameters entered before the first save are already in CategoryD, because
                    ' SaveD inserts them even while Commit is 0; each becomes a value column plus
                    ' a flag column named after it with "<" appended.
                    Call mFunction.GetData(DTAUX, "SELECT Name FROM CategoryD WHERE CategoryID = " & .Item("ID"), True)
                    '
                    For I2 = 0 To DTAUX.Rows.Count - 1
                        Name = DTAUX.Rows(I2)("Name")
                        '
                        Sql = Sql & "," & QSign(Name) & (New Object() {" double, [" & Name & "<] yesno", _
                        " float, [" & Name & "<] bit CONSTRAINT [DF_" & .Item("Name") & "_" & Name & "] DEFAULT 0", _
                        " float, """ & Name & "<"" number(1) DEFAULT 0 NOT Null"})(mVariable.DBType)
                    Next I2

                    Call ExecuteQuery(Sql & ")")

                ElseIf .RowState = DataRowState.Modified Then
                    'Update field name
                    NewGroup = True

                    ' Renaming copies the data into a table with the new name, then drops the old
                    ' one; the old ID and name come from the Original version of the row.
                    Call ExecuteQuery("UPDATE Category SET Name = " & SqlText(.Item("Name")) & " WHERE ID = " & DT.Rows(I)("ID", DataRowVersion.Original))
                    '
                    Call ExecuteQuery("SELECT * INTO" & QSign(.Item("Name")) & " FROM" & QSign(DT.Rows(I)("Name", DataRowVersion.Original)))
                    '
                    Call ExecuteQuery("DROP TABLE" & QSign(DT.Rows(I)("Name", DataRowVersion.Original)))

                ElseIf .RowState = DataRowState.Deleted Then
                    'Delete Data
                    NewGroup = True

                    ' Deleted rows only expose their Original version; their parameter rows are
                    ' removed before the category row and its data table.
                    Call ExecuteQuery("DELETE * FROM CategoryD WHERE CategoryID = " & DT.Rows(I)("ID", DataRowVersion.Original))
                    Call ExecuteQuery("DELETE * FROM Category WHERE ID = " & DT.Rows(I)("ID", DataRowVersion.Original))
                    '
                    Call ExecuteQuery("DROP TABLE" & QSign(DT.Rows(I)("Name", DataRowVersion.Original)))
                End If
            End With
        Next I

        Call ConnectionClose()
        '
        DT.AcceptChanges()

        'Dispose Table
        DTAUX.Dispose()

        ' The main form reloads its own category data after the schema changes.
        Call fMain.GetData()

    End Sub
    'This routine saves modifications to the database
    Public Sub SaveD()
        Dim Name As String
        Dim Name2 As String
        Dim OldName As String
        '
        Dim Field As String
        Dim Field2 As String
        Dim OldField As String
        '
        Dim NewParameter As Boolean

        'Check data before row change and look for modified or added rows to warn the user
        For I = 0 To DTD.Rows.Count - 1
            ' Only committed categories have data to lose, so only they trigger the one-time
            ' confirmation; No abandons the whole parameter save.
            If gData.Columns("Commit").Value And (DTD.Rows(I).RowState = DataRowState.Deleted) Then
                If MsgBox("Warning:" & vbNewLine & _
                "You have decided to delete parameters." & vbNewLine & _
                "All data related to them will also be deleted." & vbNewLine & _
                "Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then

                    Exit Sub
                Else
                    Exit For
                End If
            End If
        Next I

        '
        Name = gData.Columns("Name").Text
        Field = QSign(Name)
        '
        Call ConnectionOpen()
        '
        For I = 0 To DTD.Rows.Count - 1
            With DTD.Rows(I)
                Dim State As DataRowState = .RowState
                ' Current values of a deleted row are not accessible, so Name2 is read only for
                ' rows that still exist.
                If State <> DataRowState.Deleted Then
                    Name2 = DTD.Rows(I)("Name")
                    Field2 = QSign(Name2)
                End If
                'Modified or Deleted
                If State = DataRowState.Modified Or State = DataRowState.Deleted Then
                    OldName = DTD.Rows(I)("Name", DataRowVersion.Original)
                    OldField = QSign(OldName)
                End If
                '
                If State = DataRowState.Added Then
                    NewParameter = True

                    ' Limits are formatted by the current culture and may contain a comma, which
                    ' would split the VALUES list, so commas become dots; the trailing empty text
                    ' and Null fill the last two CategoryD columns.
                    Call ExecuteQuery("INSERT INTO CategoryD VALUES (" & IDD & ", 0" & ", " & SqlText(Name2) & ", " & DTD.Rows(I)("UnitID") & ", " & SqlText(DTD.Rows(I)("Unit")) & ", " & Replace(DTD.Rows(I)("LimitH"), ",", ".") & ", " & Replace(DTD.Rows(I)("LimitL"), ",", ".") & ", " & Replace(DTD.Rows(I)("LimitD"), ",", ".") & ", '', Null)")

                    ' Columns are added only when the category table already exists; otherwise
                    ' Save creates them from CategoryD later.
                    If gData.Columns("Commit").Value = 1 Then
                        Call ExecuteQuery("ALTER TABLE" & Field & " ADD " & _
                        (New String() {"COLUMN" & Field2 & " double, [" & Name2 & "<] yesno", _
                        Field2 & " float, [" & Name2 & "<] bit CONSTRAINT [DF_" & Name & "_" & Name2 & "] DEFAULT 0", _
                        "(" & Field2 & " float, """ & Name2 & "<"" number(1) DEFAULT 0 NOT Null)"})(mVariable.DBType))

                    End If

                ElseIf State = DataRowState.Modified Then
                    NewParameter = True

                    ' The parameter is located by its old name, because DTD's ID is only a row
                    ' counter and is never stored.
                    Call ExecuteQuery("UPDATE CategoryD SET Name = " & SqlText(Name2) & ", UnitID = " & DTD.Rows(I)("UnitID") & _
                    ", Unit = " & SqlText(DTD.Rows(I)("Unit")) & _
                    ", LimitH = " & Replace(DTD.Rows(I)("LimitH"), ",", ".") & _
                    ", LimitL = " & Replace(DTD.Rows(I)("LimitL"), ",", ".") & _
                    ", LimitD = " & Replace(DTD.Rows(I)("LimitD"), ",", ".") & _
                    " WHERE CategoryID = " & IDD & " AND Name = " & SqlText(OldName))
                    '
                    If gData.Columns("Commit").Value = 1 And Name2 <> OldName Then
                        ' Dialects ordered below MSOracle rename by adding the new value and flag
                        ' columns, copying the data, and dropping the old pair; MSOracle and above
                        ' rename both columns in place.
                        If mVariable.DBType < SvrType.MSOracle Then
                            Call ExecuteQuery("ALTER TABLE" & Field & " ADD " & _
                            IIf(mVariable.DBType = SvrType.MSAccess, "COLUMN" & Field2 & " Double, [" & Name2 & "<] YesNo", _
                            Field2 & " float, [" & Name2 & "<] bit CONSTRAINT [DF_" & Name & "_" & Name2 & "] DEFAULT 0"))
                            '
                            Call ExecuteQuery("UPDATE" & Field & " SET" & Field2 & " =" & OldField & "," & QSign(Name2 & "<") & " =" & QSign(OldName & "<"))
                            '
                            Call ExecuteQuery("ALTER TABLE" & Field & " DROP COLUMN" & OldField & "," & QSign(OldName & "<"))
                        Else
                            Call ExecuteQuery("ALTER TABLE" & Field & " RENAME COLUMN" & OldField & " TO" & Field2)
                            '
                            Call ExecuteQuery("ALTER TABLE" & Field & " RENAME COLUMN""" & OldName & "<"" TO """ & Name2 & "<""")
                        End If
                    End If

                ElseIf State = DataRowState.Deleted Then
                    NewParameter = True

                    Call ExecuteQuery("DELETE * FROM CategoryD WHERE CategoryID = " & IDD & " AND Name = " & SqlText(OldName))

                    If gData.Columns("Commit").Value = 1 Then
                        ' Dialects below MSOracle drop both columns in one statement; the others
                        ' drop them one at a time.
                        If mVariable.DBType < SvrType.MSOracle Then
                            Call ExecuteQuery("ALTER TABLE" & Field & " DROP COLUMN" & OldField & "," & QSign(OldName & "<"))
                        Else
                            Call ExecuteQuery("ALTER TABLE" & Field & " DROP COLUMN" & OldField)
                            Call ExecuteQuery("ALTER TABLE" & Field & " DROP COLUMN" & QSign(OldName & "<"))
                        End If
                    End If
                End If
            End With
        Next I
        '
        Call ConnectionClose()

        ' Accepting the changes clears the row states so the same statements are not sent again.
        DTD.AcceptChanges()

        ' In template mode the template form reloads only when its selected row shows this same
        ' category name.
        If NewParameter And mVariable.Template AndAlso fProjectT.gDataC.Row > -1 AndAlso fProjectT.gDataC.Columns("Name").Text = gData.Columns("Name").Text Then fProjectT.GetData()
        '
        gDataD.Select()

    End Sub
    'Returns a text value as a quoted SQL string literal
    Private Function SqlText(ByVal Value As Object) As String
        ' Doubles each single quote inside the text and wraps the result in quotes: it's becomes
        ' 'it''s'. Null and DBNull convert to an empty string, giving ''.
        Return "'" & Replace(Convert.ToString(Value), "'", "''") & "'"
    End Function

End Class
