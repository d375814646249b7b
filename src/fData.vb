' Loads the category table named by the form's Tag into an editable grid, filters it by checked
' tree nodes, a group or a date range, and writes added, modified and deleted rows back as SQL.
' Load builds two SELECT texts: CT merges each measurement with its "<" flag in SQL and is used on
' Access, while CT2 returns them separately and GetData merges them in code on other servers.
' GetData composes the WHERE and ORDER BY clauses, fills DT and calls ShowData to bind it. bSave
' replays DT's row states, then AcceptChanges resets them. Option Compare Text makes string tests
' such as _Field = "StationID" case-insensitive.
Option Compare Text

Public Class fData
    ''' <summary>
    ''' Rows shown in the grid; on non-Access servers GetData replaces it with a copy of the merged
    ''' query result.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' After load this holds the CategoryD rows, one per measurement column, whose Name values
    ''' drive the save loops and the column locking in ShowData.
    ''' </summary>
    Private DTC As New DataTable 'Data Column
    Private DTP As New DataTable 'Data Project
    Private DTS As New DataTable 'Data Station
    ''' <summary>
    ''' Smallest and largest IDs in the table at load; they steer how ID advances for new rows.
    ''' </summary>
    Private IDMin As Integer
    Private IDMax As Integer
    ''' <summary>
    ''' Next ID to stamp on a new grid row.
    ''' </summary>
    Private ID As Integer
    Private Table As String
    ''' <summary>
    ''' Column 0 is ID, 1 ProjectID, 2 StationID, 3 Date, 4 DepthF and 5 DepthT; measurements start
    ''' at 6, and the grid code relies on these positions.
    ''' </summary>
    Private CT As String 'Query Text
    Private CT2 As String 'Costum Query Text
    ''' <summary>
    ''' Set from the Category row: each flag is true when the matching Column setting is non-empty.
    ''' </summary>
    Private HasS As Boolean 'Has Station
    Private HasD As Boolean 'Has Date
    Private HasDpF As Boolean
    Private HasDpT As Boolean
    ''' <summary>
    ''' CI is the last clicked header, Sort cycles 0 (default order), 1 (ascending), 2 (descending),
    ''' and Field is the ORDER BY expression for that header.
    ''' </summary>
    Private CI As Integer
    Private Sort As Byte
    Private Field As String
    ''' <summary>
    ''' Shared scratch counters reused by every handler, so their value carries nothing between
    ''' calls.
    ''' </summary>
    Private I As Integer
    Private I2 As Integer

    Private Sub bClose_Click(sender As Object, e As EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    ''' <summary>
    ''' With nothing selected only the current row is deleted; otherwise the loop runs from the last
    ''' index down so removing a row does not shift the ones still to be deleted.
    ''' </summary>
    Private Sub bDelete_Click(sender As Object, e As EventArgs) Handles bDelete.Click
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

    Private Sub bRefresh_Click(sender As Object, e As EventArgs) Handles bRefresh.Click
        GetData()
        gData.Select()
    End Sub

    ''' <summary>
    ''' Only sends SQL for rows whose RowState is Added, Modified or Deleted; unchanged rows are
    ''' skipped.
    ''' </summary>
    Private Sub bSave_Click(sender As Object, e As EventArgs) Handles bSave.Click
        Dim _Q As String
        Dim _V As String
        Dim _IsLess As Boolean
        Dim _Value As String

        ConnectionOpen()
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Added Then
                ' INSERT gives no column list, so the values must follow table order: ID,
                ' ProjectID, StationID, Date, DepthF, DepthT, then a value and flag pair per
                ' measurement. Table starts with a space, which keeps "INTO" apart from the name.
                ' In station mode ProjectID is Null and StationID is stored; otherwise the
                ' reverse.
                _Q = "INSERT INTO" & Table & " VALUES (" & DT.Rows(I)!ID & ", " _
                    & IIf(HasS, "Null, " & DT.Rows(I)!StationID, DT.Rows(I)!ProjectID & ", Null")
                ' The Date branch supplies both surrounding commas and the DepthF branch its
                ' trailing one, so the list stays well formed whether each part is present or
                ' Null.
                If HasD And Not IsDBNull(DT.Rows(I)!Date) Then _Q &= "," & DateToS(DT.Rows(I)!Date) & ", " Else _Q &= ", Null, "
                If HasDpF And Not IsDBNull(DT.Rows(I)!DepthF) Then _Q &= Replace(DT.Rows(I)!DepthF, ",", ".") & ", " Else _Q &= "Null, "
                If HasDpT And Not IsDBNull(DT.Rows(I)!DepthT) Then _Q &= Replace(DT.Rows(I)!DepthT, ",", ".") Else _Q &= "Null"
                For I2 = 0 To DTC.Rows.Count - 1
                    ' A cell like "<0,5" becomes "<0.5"; the leading "<" sets the flag and the
                    ' rest goes through Val, formatted with "R" in the invariant culture so the
                    ' decimal separator is always a dot. So "<0,5" adds ", 0.5, True" on Access
                    ' and ", 0.5, 1" elsewhere, and an empty cell adds ", Null, 0". Val stops at
                    ' the first non-numeric character, so "1.5x" stores 1.5.
                    _V = Replace(DT.Rows(I)(DTC.Rows(I2)!Name) & "", ",", ".")
                    _IsLess = Mid(_V, 1, 1) = "<"
                    _Value = Mid(_V, IIf(_IsLess, 2, 1))
                    If _Value <> "" Then _Value = Val(_Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
                    _Q &= ", " & IIf(_Value = "", "Null, 0", _Value & ", " & IIf(DBType = SvrType.MSAccess, _IsLess, IIf(_IsLess, 1, 0)))
                Next
                ExecuteQuery(_Q & ")")
            ElseIf DT.Rows(I).RowState = DataRowState.Modified Then
                ' Date is always written, as Null when blank or unused, while depths are only set
                ' when present.
                _Q = "UPDATE" & Table & " SET " & IIf(HasS, "StationID = " & DT.Rows(I)!StationID, "ProjectID = " & DT.Rows(I)!ProjectID)
                If HasD And Not IsDBNull(DT.Rows(I)!Date) Then _Q &= ", [Date] =" & DateToS(DT.Rows(I)!Date) Else _Q &= ", [Date] = Null"
                If HasDpF And Not IsDBNull(DT.Rows(I)!DepthF) Then _Q &= ", DepthF = " & Replace(DT.Rows(I)!DepthF, ",", ".")
                If HasDpT And Not IsDBNull(DT.Rows(I)!DepthT) Then _Q &= ", DepthT = " & Replace(DT.Rows(I)!DepthT, ",", ".")
                For I2 = 0 To DTC.Rows.Count - 1
                    _V = Replace(DT.Rows(I)(DTC.Rows(I2)!Name) & "", ",", ".")
                    _IsLess = Mid(_V, 1, 1) = "<"
                    _Value = Mid(_V, IIf(_IsLess, 2, 1))
                    If _Value <> "" Then _Value = Val(_Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
                    _Q &= ", [" & DTC.Rows(I2)!Name & "] = " & IIf(_Value = "", "Null", _Value) & ", [" & DTC.Rows(I2)!Name & "<] = " & IIf(DBType = SvrType.MSAccess, _IsLess, IIf(_IsLess, 1, 0))
                Next
                ' The Original version of ID is used so the WHERE clause targets the row as it was
                ' loaded.
                ExecuteQuery(QSQL2(_Q) & " WHERE ID = " & DT.Rows(I)("ID", DataRowVersion.Original))
            ElseIf DT.Rows(I).RowState = DataRowState.Deleted Then
                ' A deleted DataRow only exposes its Original values; reading the current version
                ' would throw.
                ExecuteQuery("DELETE * FROM" & Table & " WHERE ID = " & DT.Rows(I)("ID", DataRowVersion.Original))
            End If
        Next
        ConnectionClose()
        ' Runs after all statements so every row returns to Unchanged and deleted rows leave DT;
        ' without it the next save would resend the same changes.
        DT.AcceptChanges()
        gData.Select()
    End Sub

    Private Sub bSetPS_Click(sender As Object, e As EventArgs) Handles bSetPS.Click
        Dim _Node As TreeNode
        Dim _DR As DataRow
        Dim _P As String

        ' Bulk assignment needs at least two selected rows; the text after the first four
        ' characters of the button, "Station" or "Project", names the target.
        If gData.SelectedRows.Count < 2 Then
            MsgBox("Use this button to set " & LCase(Mid(bSetPS.Text, 5)) & " many rows at once." & vbCrLf & "To set a single row, you can do it directly in the row.", MsgBoxStyle.Information)
            gData.Select()
        Else
            fSet.Text = Mid(bSetPS.Text, 5)
            If fSet.Text = "Station" Then
                ' DTS is ordered by project name, so a new project node is added each time the
                ' name changes and each station goes under the most recent one.
                For I = 0 To DTS.Rows.Count - 1
                    _DR = DTS.Rows(I)
                    If _P <> _DR!ProjectN Then
                        _P = _DR!ProjectN
                        _Node = fSet.TV.Nodes.Add(_DR!ProjectID, _DR!ProjectN, 0, 0)
                    End If
                    _Node.Nodes.Add(_DR!ID, _DR!Name, 1, 1)
                    _DR = Nothing
                Next
                _Node = Nothing
            Else
                For I = 0 To DTP.Rows.Count - 1
                    fSet.TV.Nodes.Add(DTP.Rows(I)!ID, DTP.Rows(I)!Name, 0, 0)
                Next
            End If
            ' Hands this grid to fSet, which applies the choice while shown modally.
            gSet = gData
            fSet.ShowDialog()
        End If
    End Sub

    Private Sub bView_Click(sender As Object, e As EventArgs) Handles bView.Click
        GetData()
    End Sub

    Private Sub cGroup_CheckedChanged(sender As Object, e As EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup, Table, True)
        GetData()
    End Sub

    Private Sub cRangeD_CheckedChanged(sender As Object, e As EventArgs) Handles cRangeD.CheckedChanged
        GetData()
    End Sub

    Private Sub fData_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        DTS.Dispose()
        DTP.Dispose()
        DTC.Dispose()
        DT.Dispose()
        Dispose()
    End Sub

    Private Sub fData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _DR As DataRow
        Dim _S As String
        Dim _Box As Microsoft.VisualBasic.PowerPacks.RectangleShape

        ' The leading space lets later code write "FROM" & Table without its own separator.
        Table = " [" & Tag & "]"

        mFunction.GetData(DTP, "SELECT ID, Name FROM Project ORDER BY Name", True)
        mFunction.GetData(DTS, "SELECT Station.ID, ProjectID, Project.Name AS ProjectN, Station.Name FROM Station LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name", True)
        mFunction.GetData(DTC, QSQL2("SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" & Table), True)
        ' New IDs count down when there is room below the smallest ID, otherwise up: IDs 5..20
        ' give a first new ID of 4, IDs 1..20 give 21, and an empty table gives 1.
        If IsDBNull(DTC.Rows(0)!IDMax) Then
            ID = 1
        Else
            IDMin = DTC.Rows(0)!IDMin
            IDMax = DTC.Rows(0)!IDMax
            If IDMin > 1 Then ID = IDMin - 1 Else ID = IDMax + 1
        End If
        DTC.Reset()
        mFunction.GetData(DTC, QSQL("SELECT * FROM Category WHERE Name = """ & Tag & """"), True)
        _DR = DTC.Rows(I)
        I = _DR!ID
        ' Appending "" turns DBNull into an empty string, so a missing setting reads as false.
        HasS = _DR!ColumnS & "" <> ""
        HasD = _DR!ColumnD & "" <> ""
        HasDpF = _DR!ColumnDpF & "" <> ""
        HasDpT = _DR!ColumnDpT & "" <> ""
        _DR = Nothing

        DTC.Reset()
        mFunction.GetData(DTC, "SELECT * FROM CategoryD WHERE CategoryID = " & I, True)
        ' In station mode ProjectID comes from Station, since the category table stores only
        ' StationID there.
        CT = "SELECT" & Table & ".ID, " & IIf(HasS, "Station.", "") & QSQL2("ProjectID, StationID, [Date], DepthF, DepthT")
        CT2 = CT
        If DTC.Rows.Count > 0 Then
            For I = 0 To DTC.Rows.Count - 1
                _S = DTC.Rows(I)!Name
                ' On Access each measurement becomes a single text column: a value of 0.5 with its
                ' flag set reads "<0.5", and a Null reads ''.
                CT &= ", IIf(IsNull([" & _S & "]), '', IIf([" & _S & "<], '<', '') & [" & _S & "]) AS [" & _S & "]"
                ' Other servers get three columns per measurement, the value, its flag and an
                ' empty placeholder, which GetData fills and renames.
                CT2 &= ", [" & _S & "], [" & _S & "<], ''"
            Next
        End If
        CT2 = QSQL2(CT2)
        ' Station-linked data reaches Project through Station; otherwise Project joins directly.
        ' Project.Name is needed for the default sort.
        CT &= " FROM" & IIf(HasS, "(" & Table & " LEFT JOIN Station ON" & Table & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID ", Table & " LEFT JOIN Project ON" & Table & ".ProjectID = Project.ID")
        CT2 &= " FROM" & IIf(HasS, "(" & Table & " LEFT JOIN Station ON" & Table & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID ", Table & " LEFT JOIN Project ON" & Table & ".ProjectID = Project.ID")

        If DBType = SvrType.MSAccess Then
            ' On Access the grid first gets its columns from a query filtered on a key of -1, the
            ' same placeholder GetData uses when nothing is checked.
            mFunction.GetData(DT, CT & " WHERE " & IIf(HasS, "StationID = -1", "ProjectID = -1"), True)
            ShowData()
        Else
            GetData()
        End If

        ' Station mode shows the group controls, so the tree is moved down to make room.
        If HasS Then
            bSetPS.Text = "Set Station"
            cGroup.Visible = True
            lsGroup.Visible = True
            sTV.Top = 38
            TV.Top = 40
            AddGroup(lsGroup)
            ViewTree(TV, cGroup, lsGroup, Table, True)
        Else
            gData.Columns(1).DropDown = gDataP
            ViewTree(TV, Table)
        End If

        ' Sizes the grid frame to the form, then lines the tree, filter panel and buttons up
        ' against it.
        _Box = sData
        _Box.Width = Me.Width - _Box.Left - 15
        _Box.Height = Me.Height - _Box.Top - 44
        gData.Width = _Box.Width - 1
        gData.Height = _Box.Height - 1
        sTV.Height = _Box.Height - pFilter.Height - sTV.Top + 4
        TV.Height = sTV.Height - 3
        pFilter.Top = _Box.Top + _Box.Height - pFilter.Height + 1
        bClose.Left = _Box.Left + _Box.Width - bClose.Width + 1
        _Box = Nothing
        bView.Top = Me.Height - bView.Height - 9
        bSave.Top = bView.Top
        bRefresh.Top = bView.Top
        bDelete.Top = bSave.Top
        bSetPS.Top = bView.Top
        bClose.Top = bView.Top
    End Sub

    Private Sub gData_AfterColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gData.AfterColUpdate
        Dim _Field As String = e.Column.DataColumn.DataField
        I = e.ColIndex
        Dim _Value As String = Replace(gData.Columns(I).Text, ",", ".")
        Dim _IsLess As Boolean
        Dim _Text As String

        ' Picking a station copies its ProjectID from the station drop-down's column 1 into grid
        ' column 1, so the project follows the station.
        If _Field = "StationID" Then
            gData.Columns(1).Value = gDataS.Columns(1).Text
        ElseIf _Field = "DepthF" Or _Field = "DepthT" Then
            ' Val normalises depth text, so "1,5" becomes 1.5 and unreadable text becomes 0.
            gData.Columns(I).Text = Val(_Value)
        ElseIf (_Field <> "ProjectID") And (_Field <> "Date") Then
            _IsLess = Mid(_Value, 1, 1) = "<"
            _Text = Mid(_Value, IIf(_IsLess, 2, 1))
            ' Measurements keep a leading "<" and normalise the number: "<0,50" becomes "<0.5",
            ' and an empty cell stays empty.
            gData.Columns(I).Text = IIf(_Text = "", "", IIf(_IsLess, "<", "") & Val(_Text))
        End If
    End Sub

    Private Sub gData_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        ' Only a new row, one whose ID cell is blank or 0, receives an ID, and only on its first
        ' edited cell.
        If Val(gData.Columns(0).Text) > 0 Then Exit Sub
        gData.Columns(0).Text = ID
        ' With IDMin 5 and IDMax 20 the sequence is 4, 3, 2, 1, then 21, 22 and upward; from an
        ' empty table it is 1, 2, 3.
        ID = IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1))
    End Sub

    Private Sub gData_BeforeUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' A row cannot be committed without a project, or a station in station mode; the cursor is
        ' moved to that column.
        If Not IsDBNull(gData.Columns(IIf(HasS, 2, 1)).Value) Then Exit Sub
        MsgBox("Please select " & IIf(HasS, "station.", "project."))
        gData.Col = IIf(HasS, 2, 1)
        e.Cancel = True
    End Sub

    Private Sub gData_ColResize(sender As Object, e As C1.Win.C1TrueDBGrid.ColResizeEventArgs) Handles gData.ColResize
        If e.ColIndex = 1 Then
            ' The project list is never narrower than 175.
            gDataP.DisplayColumns(1).Width = IIf(e.Column.Width > 175, e.Column.Width, 175)
        ElseIf (HasS) And e.ColIndex = 2 Then
            ' Above 300 the station list splits the width 7:12 and 5:12, so a 360 column gives 210
            ' and 150.
            gDataS.DisplayColumns(2).Width = IIf(e.Column.Width > 300, 7 * e.Column.Width / 12, 175)
            gDataS.DisplayColumns(3).Width = IIf(e.Column.Width > 300, 5 * e.Column.Width / 12, 125)
            gDataS.Width = IIf(e.Column.Width > 300, e.Column.Width, 300)
        End If
    End Sub

    Private Sub gData_HeadClick(sender As Object, e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gData.HeadClick
        ' Clicking the same header again cycles 1, 2, 0, 1; a different header starts at 1.
        Sort = IIf(e.ColIndex = CI, IIf(Sort = 2, 0, Sort + 1), 1)
        CI = e.ColIndex
        Field = gData.Columns(CI).DataField
        ' Column 1 sorts by project name rather than ID and column 3 by date; measurement columns
        ' sort on an IIfQ expression built from the value and its "<" flag column.
        Field = IIf(CI = 1, "Project.Name", IIf(CI = 3, QSQL2("[Date]"), IIf(CI > 5, QSQL2(IIfQ("[" & Field & "<] <> 0", "[" & Field & "] / 2", "[" & Field & "]", "")), Field)))
        GetData()
    End Sub

    Private Sub gData_KeyPress(sender As Object, e As KeyPressEventArgs) Handles gData.KeyPress
        Dim _Field As String = gData.Columns(gData.Col).DataField
        ' Key columns accept no typing. Other columns accept digits, "." and ",", backspace, and
        ' "<" outside the depth columns; And binds tighter than Or here. Setting KeyChar to
        ' Nothing discards the key.
        If _Field = "ProjectID" Or _Field = "StationID" Or Not (InStr("0123456789.,", e.KeyChar) > 0 Or e.KeyChar = "<" And InStr(_Field, "Depth") = 0 Or e.KeyChar = ChrW(8)) Then e.KeyChar = Nothing
    End Sub

    Private Sub gData_KeyUp(sender As Object, e As KeyEventArgs) Handles gData.KeyUp
        ' Acts only on Delete while no cell is being edited.
        If Not (e.KeyCode = Keys.Delete) Or gData.EditActive Then Exit Sub
        If Not gData.SelRange Then 'Hapus 1 cell
            I = gData.Col
            ' Only columns past Date are cleared: depths become 0 and measurements empty.
            If I > 3 Then gData(gData.Row, I) = IIf(I = 4 Or I = 5, 0, Nothing)
        Else 'Hapus banyak cell dengan memblok
            Dim _DC As C1.Win.C1TrueDBGrid.C1DataColumn
            For Each _DC In gData.SelectedCols
                ' The key and date columns are skipped so a block delete cannot orphan a row.
                If (_DC.DataField <> "ProjectID") And (_DC.DataField <> "StationID") And (_DC.DataField <> "Date") Then
                    For I = gData.SelectedRows.Count - 1 To 0 Step -1
                        gData.Item(gData.SelectedRows(I), _DC.Caption) = IIf(_DC.DataField = "DepthF" Or _DC.DataField = "DepthT", 0, Nothing)
                    Next
                End If
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Private Sub lsDate1_Validated(sender As Object, e As EventArgs) Handles lsDate1.Validated
        ' Date edits reload only while the range filter is on.
        If cRangeD.Checked Then GetData()
    End Sub

    Private Sub lsDate2_Validated(sender As Object, e As EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then GetData()
    End Sub

    Private Sub lsGroup_Change(sender As Object, e As EventArgs) Handles lsGroup.Change
        ' Group changes matter only in group mode.
        If Not cGroup.Checked Then Exit Sub
        ViewTree(TV, cGroup, lsGroup, Table, True)
        GetData()
    End Sub

    Private Sub TV_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles TV.BeforeCheck
    End Sub

    Public Sub GetData()
        Dim _S As String = ""
        Dim _DW As String
        Dim _S2 As String = ""
        Dim _S3 As String
        Dim _N As String
        Dim _Temp As DataTable
        Dim I3 As Integer

        ' A checked project node selects the whole project. Otherwise, in station mode each
        ' checked station is added, and an unchecked station with checked date children adds
        ' "StationID = x AND (date list)" to _S2. Node IDs are read from the second character of
        ' the node name.
        For I = 0 To TV.Nodes.Count - 1
            If TV.Nodes(I).Checked Then
                _S &= " OR " & IIf(HasS, "Station.", "") & "ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            ElseIf HasS Then
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        _S &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    ElseIf HasD Then
                        _DW = " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2) & " AND ("
                        _S3 = ""
                        For I3 = 0 To TV.Nodes(I).Nodes(I2).Nodes.Count - 1
                            If TV.Nodes(I).Nodes(I2).Nodes(I3).Checked Then _S3 &= " OR [Date] =" & DateToS(CDate(TV.Nodes(I).Nodes(I2).Nodes(I3).Text))
                        Next I3
                        If _S3 <> "" Then _S2 &= _DW & Mid(_S3, 5) & ")"
                    End If
                Next I2
            ElseIf HasD Then
                _DW = " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2) & " AND ("
                _S3 = ""
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then _S3 &= " OR [Date] =" & DateToS(CDate(TV.Nodes(I).Nodes(I2).Text))
                Next
                If _S3 <> "" Then _S2 &= _DW & Mid(_S3, 5) & ")"
            End If
        Next I
        ' Group mode ignores the tree and filters on the group name, doubling any quote. Mid(_S,
        ' 5) drops the leading " OR ".
        _S = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & Replace(lsGroup.Text, """", """""") & """"), "(" & Mid(_S, 5) & ")")
        ' With nothing checked the filter becomes a -1 key, matching no rows instead of all.
        If _S = "()" Then _S = IIf(HasS, "StationID = -1", "ProjectID = -1")

        ' The date range replaces the per-date selections; otherwise those clauses are OR-ed on.
        ' AND binds before OR, so each station's date list stays tied to it.
        If cRangeD.Checked Then
            _DW = DateRange(lsDate1.Value, lsDate2.Value)
            If _DW <> "" Then _S &= " AND" & _DW
        Else
            _S &= IIf(_S = "", Mid(_S2, 5), _S2)
        End If

        If DBType = SvrType.MSAccess Then
            ' The default order is project, then station, then newest date first; ID is always the
            ' last key so equal rows keep a stable order.
            mFunction.GetData(DT, CT & " WHERE " & _S & " ORDER BY " & IIf(Sort = 0, "Project.Name" & IIf(HasS, ", Station.Name", "") & ", [Date] DESC", Field & IIf(Sort = 1, "", " DESC")) & "," & Table & ".ID", False)
        Else
            _Temp = New DataTable
            mFunction.GetData(_Temp, QSQL2(CT2 & " WHERE " & _S & " ORDER BY " & IIf(Sort = 0, "Project.Name" & IIf(HasS, ", Station.Name", "") & ", [Date] DESC", Field & IIf(Sort = 1, "", " DESC")) & "," & Table & ".ID"), True)
            If DBType = SvrType.MSOracle Then
                For I = 0 To _Temp.Rows.Count - 1
                    For I2 = 6 To _Temp.Columns.Count - 1 Step 3
                        If Not IsDBNull(_Temp.Rows(I).Item(I2)) Then _Temp.Rows(I).Item(I2 + 2) = IIf(CBool(_Temp.Rows(I).Item(I2 + 1)), "<", "") & _Temp.Rows(I).Item(I2)
                    Next
                Next
            Else
                For I = 0 To _Temp.Rows.Count - 1
                    For I2 = 6 To _Temp.Columns.Count - 1 Step 3
                        If Not IsDBNull(_Temp.Rows(I).Item(I2)) Then _Temp.Rows(I).Item(I2 + 2) = IIf(CBool(_Temp.Rows(I).Item(I2 + 1)), "<", "") & Convert.ToDouble(_Temp.Rows(I).Item(I2))
                    Next
                Next
            End If
            ' Works from the last triple back so removals do not shift the triples still to be
            ' handled: Cd, Cd< and the placeholder collapse into one column named Cd, matching the
            ' shape CT gives on Access.
            For I = _Temp.Columns.Count - 3 To 6 Step -3
                _N = _Temp.Columns(I).ColumnName
                _Temp.Columns.Remove(_N)
                _Temp.Columns.Remove(_N & "<")
                _Temp.Columns(I).ColumnName = _N
            Next
            DT = _Temp.Copy()
            ' Without this, the merged writes above would look like edits to bSave.
            DT.AcceptChanges()
            _Temp.Dispose()
        End If
        ShowData()
    End Sub

    Public Sub ShowData()
        gData.DataSource = DT
        gData.Columns(1).Caption = "Project Name"
        gData.Columns(2).Caption = "Station Name"
        ' Both depths present give "From Depth" and "To Depth"; a single depth is just "Depth".
        gData.Columns(4).Caption = IIf(HasDpT, "From ", "") & "Depth"
        gData.Columns(5).Caption = IIf(HasDpF, "To ", "") & "Depth"
        With gData.Splits(0)
            .DisplayColumns(0).Visible = False
            .DisplayColumns(1).Width = 150
            .DisplayColumns(1).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
            .DisplayColumns(1).Locked = HasS
            .DisplayColumns(2).Width = 100
            .DisplayColumns(2).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
            .DisplayColumns(2).Visible = HasS
            .DisplayColumns(3).Width = 80
            .DisplayColumns(3).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
            .DisplayColumns(3).Visible = HasD
            .DisplayColumns(4).Width = 40
            .DisplayColumns(4).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
            .DisplayColumns(4).Visible = HasDpF
            .DisplayColumns(5).Width = 40
            .DisplayColumns(5).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
            .DisplayColumns(5).Visible = HasDpT
            For I = 6 To .DisplayColumns.Count - 1
                .DisplayColumns(I).Width = 75
                .DisplayColumns(I).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.General
            Next
        End With
        For I = 0 To gData.Columns.Count - 1
            gData.Splits(0).DisplayColumns(I).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
            gData.Splits(0).DisplayColumns(I).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
            gData.Splits(0).DisplayColumns(I).AllowSizing = gData.Splits(0).DisplayColumns(I).Visible
            ' Columns past the measurements are locked, as is the project column in station mode,
            ' where it follows the chosen station.
            gData.Splits(0).DisplayColumns(I).Locked = I > DTC.Rows.Count + 5 OrElse (I = 1 And HasS)
        Next
        ' In station mode the station drop-down shows only its two name columns, and project IDs
        ' in column 1 display as names through ValueItems.
        If HasS Then
            gDataS.DataSource = DTS
            gDataS.DisplayColumns(0).Visible = False
            gDataS.DisplayColumns(1).Visible = False
            gDataS.DisplayColumns(2).Width = 175
            gDataS.DisplayColumns(2).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
            gDataS.DisplayColumns(3).Width = 125
            gData.Columns(2).DropDown = gDataS
            gData.Columns(1).ValueItems.Translate = True
            For I = 0 To DTP.Rows.Count - 1
                gData.Columns(1).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(DTP.Rows(I)!ID, DTP.Rows(I)!Name))
            Next
        Else
            gDataP.DataSource = DTP
            gDataP.DisplayColumns(0).Visible = False
            gDataP.DisplayColumns(1).Width = 175
            gData.Columns(1).DropDown = gDataP
        End If
    End Sub
End Class
