Option Compare Text

Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Imports C1.Win.C1Command

''' <summary>
''' Edits the sample tables of each data category on its own tab of one shared grid. A tree of
''' projects, stations and dates picks which rows are loaded. Edits stay in memory until Save writes
''' them back with generated SQL.
''' </summary>
Public Class fDataA

    ''' <summary>
    ''' One DataTable per category tab, indexed like the tabs and like every other per-category
    ''' array below; GetData and SortData replace these, and Save writes back their row changes.
    ''' </summary>
    Dim DT() As DataTable
    ''' <summary>
    ''' Holds the Category list while the form loads, then is reloaded with the project ID and Name
    ''' list used by the project drop-down, the project name translation and the Set Project tree.
    ''' </summary>
    Dim DTP As New DataTable
    ''' <summary>
    ''' Scratch table for the count and Min/Max queries during load, then reloaded with the station
    ''' list (ID, ProjectID, project name, station name) that backs the station drop-down.
    ''' </summary>
    Dim DTS As New DataTable
    ''' <summary>
    ''' Per category, the names of its value columns in [Column] order; these decide the SELECT
    ''' lists, the INSERT/UPDATE column pairs and how many grid columns stay editable.
    ''' </summary>
    Dim DTC() As DataTable

    ''' <summary>
    ''' Bracketed table name with a leading space, so it can be appended straight after FROM, INTO
    ''' or UPDATE.
    ''' </summary>
    Dim Table() As String
    ''' <summary>
    ''' True when the category's rows are tied to a station (ColumnS set) rather than directly to a
    ''' project; this chooses the joins, the filter (IDS or IDP) and the drop-down.
    ''' </summary>
    Dim HasS() As Boolean
    Dim HasD() As Boolean
    Dim HasDp() As Boolean

    Dim IDMin() As Integer
    Dim IDMax() As Integer
    ''' <summary>
    ''' Next ID handed to a new row of each category; IDMin and IDMax are the range found at load
    ''' and steer how ID advances.
    ''' </summary>
    Dim ID() As Integer

    ''' <summary>
    ''' CT merges each value and its "&lt;" flag into one text column in SQL; CT2 selects value,
    ''' flag and an empty placeholder so GetData can merge them in code.
    ''' </summary>
    Dim CT() As String
    Dim CT2() As String
    ''' <summary>
    ''' WHERE conditions built by GetData, IDS for station-based tables and IDP for project-based
    ''' ones; SortData reuses them so a re-sort keeps the same filter.
    ''' </summary>
    Dim IDS As String
    Dim IDP As String

    ''' <summary>
    ''' Per tab: last clicked header index, sort state (0 default order, 1 ascending, 2 descending)
    ''' and the ORDER BY expression for that column.
    ''' </summary>
    Dim CI() As Integer
    Dim Sort() As Byte
    Dim Field() As String

    ''' <summary>
    ''' IT is the selected tab; TT is the index of the last tab, -1 while no category has rows.
    ''' </summary>
    Dim IT As Integer
    Dim TT As Integer = -1
    Dim I As Integer
    Dim I2 As Integer
    Dim I3 As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click

        fMain.Text = "Surface Water Manager"

        Me.Close()

    End Sub

    ''' <summary>
    ''' With no selected rows only the current row is deleted; selected rows are deleted from the
    ''' last back so earlier row indices stay valid.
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

        GetData()

        gData.Select()

    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click

        ' A True result from MainProgress stops the save before anything is written.
        If MainProgress(True) Then Exit Sub

        ' Controls stay disabled during the save so the user cannot edit rows or switch tabs while
        ' Save walks the tables.
        Enable(False)

        Save()

        Enable(True)

    End Sub

    Private Sub bSetPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSetPS.Click

        Dim PP As String
        Dim NP As TreeNode
        Dim NR As DataRow

        If gData.SelectedRows.Count < 2 Then
            MsgBox("Use this button to set many rows at once." & vbNewLine & "To set a single row, you can do it directly in the row.", MsgBoxStyle.Information)
            gData.Select()
        Else
            ' The button text is "Set Station" or "Set Project" (see ShowData), so skipping the
            ' first four characters gives the dialog's title and mode.
            fSet.Text = Mid(bSetPS.Text, 5)
            If fSet.Text = "Station" Then
                ' DTS is ordered by project name, so a new project node starts whenever the name
                ' changes and the following stations are added beneath it.
                For I = 0 To DTS.Rows.Count - 1
                    NR = DTS.Rows(I)
                    If PP <> NR("ProjectN") Then
                        PP = NR("ProjectN")
                        NP = fSet.TV.Nodes.Add(NR("ProjectID"), NR("ProjectN"), 0, 0)
                    End If
                    NP.Nodes.Add(NR("ID"), NR("Name"), 1, 1)
                    NR = Nothing
                Next
                NP = Nothing
            Else
                For I = 0 To DTP.Rows.Count - 1
                    fSet.TV.Nodes.Add(DTP.Rows(I)("ID"), DTP.Rows(I)("Name"), 0, 0)
                Next
            End If

            ' The dialog works on the grid through gSet to apply the chosen project or station to
            ' the selected rows.
            gSet = gData

            fSet.ShowDialog()

        End If

    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click

        GetData()

    End Sub

    ''' <summary>
    ''' Grouping switches the tree between checkboxes and a group filter, so the tree is rebuilt
    ''' before the rows are fetched again.
    ''' </summary>
    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged

        ViewTree()
        GetData()

    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged

        GetData()

    End Sub

    Private Sub fDataA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        DTS.Dispose()
        DTP.Dispose()

        ' Only indexes 0..TT were created in Load; with TT = -1 the loop does not run.
        For I = 0 To TT
            If Not IsNothing(DTC(I)) Then DTC(I).Dispose()
            If Not IsNothing(DT(I)) Then DT(I).Dispose()
        Next

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Builds one tab per category that has at least one row, then loads the project and station
    ''' lists and lays out the controls.
    ''' </summary>
    Private Sub fDataA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Str As String
        Dim J As Integer

        mFunction.GetData(DTP, "SELECT * FROM Category", True)

        For J = 0 To DTP.Rows.Count - 1

            mFunction.GetData(DTS, QSQL2("SELECT Count(ID) FROM [" & DTP.Rows(J)("Name") & "]"), True)

            ' Categories whose table is empty get no tab, so TT counts only tabs that are shown.
            If DTS.Rows(0)(0) <= 0 Then Continue For

            TT += 1

            ' All per-category arrays grow together so index TT means the same tab in each.
            ReDim Preserve DT(TT)
            ReDim Preserve DTC(TT)
            ReDim Preserve Table(TT)
            ReDim Preserve HasS(TT)
            ReDim Preserve HasD(TT)
            ReDim Preserve HasDp(TT)
            ReDim Preserve IDMin(TT)
            ReDim Preserve IDMax(TT)
            ReDim Preserve ID(TT)
            ReDim Preserve CT(TT)
            ReDim Preserve CT2(TT)
            ReDim Preserve CI(TT)
            ReDim Preserve Sort(TT)
            ReDim Preserve Field(TT)

            DT(TT) = New DataTable
            DTC(TT) = New DataTable

            Table(TT) = " [" & DTP.Rows(J)("Name") & "]"

            HasS(TT) = DTP.Rows(J)("ColumnS") & "" <> ""
            HasD(TT) = DTP.Rows(J)("ColumnD") & "" <> ""
            HasDp(TT) = DTP.Rows(J)("ColumnDpF") & "" <> "" And DTP.Rows(J)("ColumnDpT") & "" <> ""
            mFunction.GetData(DTS, QSQL2("SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" & Table(TT)), True)
            ' Seeds the next ID. With IDMin 5 new IDs count down from 4; with IDMin 1 and IDMax 20
            ' they start at 21. If the query finds no ID, the first new ID is 1.
            If IsDBNull(DTS.Rows(0)("IDMax")) Then
                ID(TT) = 1
            Else
                IDMin(TT) = DTS.Rows(0)("IDMin")
                IDMax(TT) = DTS.Rows(0)("IDMax")
                If IDMin(TT) > 1 Then
                    ID(TT) = IDMin(TT) - 1
                Else
                    ID(TT) = IDMax(TT) + 1
                End If
            End If
            mFunction.GetData(DTC(TT), QSQL2("SELECT Name FROM CategoryD WHERE CategoryID = " & DTP.Rows(J)("ID") & " ORDER BY [Column]"), True)

            ' Fixed grid layout: 0 ID, 1 ProjectID, 2 StationID, 3 Date, 4 DepthF, 5 DepthT, value
            ' columns from 6. For station tables ProjectID comes from the Station join.
            CT(TT) = "SELECT" & Table(TT) & ".ID, " & IIf(HasS(TT), "Station.", "") & "ProjectID, StationID, [Date], DepthF, DepthT"
            CT2(TT) = CT(TT)
            For I2 = 0 To DTC(TT).Rows.Count - 1
                Str = DTC(TT).Rows(I2)("Name")
                ' Each value column X becomes one text column showing "<" plus the value when [X<]
                ' is set, and empty text when X is null.
                CT(TT) &= ", IIf(IsNull([" & Str & "]), '', IIf([" & Str & "<], '<', '') & [" & Str & "]) AS [" & Str & "]"
                ' Value, flag and an empty placeholder in threes; GetData later fills the
                ' placeholder and drops the other two.
                CT2(TT) &= ", [" & Str & "], [" & Str & "<], ''"
            Next
            CT2(TT) = QSQL2(CT2(TT))
            CT(TT) &= " FROM" & IIf(HasS(TT), "(" & Table(TT) & " LEFT JOIN Station ON" & Table(TT) & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID ", Table(TT) & " LEFT JOIN Project ON" & Table(TT) & ".ProjectID = Project.ID")
            CT2(TT) &= " FROM" & IIf(HasS(TT), "(" & Table(TT) & " LEFT JOIN Station ON" & Table(TT) & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID ", Table(TT) & " LEFT JOIN Project ON" & Table(TT) & ".ProjectID = Project.ID")

            ' The new tab is added at index TT, matching the arrays.
            tData.TabPages.Add(New C1DockingTabPage)
            tData.TabPages(TT).Text = DTP.Rows(J)("Name")
            tData.TabPages(TT).TabForeColor = Me.ForeColor
            tData.TabPages(TT).TabForeColorSelected = Me.ForeColor

            ' With DBType 0, a filter that matches nothing loads only the column layout; otherwise
            ' GetData fills every tab created so far.
            If DBType = 0 Then
                mFunction.GetData(DT(TT), CT(TT) & " WHERE " & IIf(HasS(TT), "StationID = -1", "ProjectID = -1"), True)
                ShowData()
            Else
                GetData()
            End If

        Next

        ' The Category rows are no longer needed, so DTP and DTS now hold the project and station
        ' lists for the drop-downs and ShowData.
        mFunction.GetData(DTP, "SELECT ID, Name FROM Project ORDER BY Name", True)
        mFunction.GetData(DTS, "SELECT Station.ID, ProjectID, Project.Name AS ProjectN, Station.Name FROM Station LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name", True)

        gDataP.DataSource = DTP
        gDataP.DisplayColumns(0).Visible = False
        gDataP.DisplayColumns(1).Width = 175

        gDataS.DataSource = DTS
        ' The station drop-down hides ID and ProjectID and shows project and station names;
        ' gData_AfterColUpdate reads its ProjectID column.
        gDataS.DisplayColumns(0).Visible = False
        gDataS.DisplayColumns(1).Visible = False
        gDataS.DisplayColumns(2).Width = 175
        gDataS.DisplayColumns(2).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
        gDataS.DisplayColumns(3).Width = 125

        sTV.Top = 38
        TV.Top = 40

        AddGroup(lsGroup)

        ViewTree()

        'resize

        With pData
            ' Sizes the panels, grid and tree to the form and lines up the buttons along the
            ' bottom edge.
            .Width = Width - .Left - 15
            .Height = Height - .Top - 45
            tData.Width = .Width + 2
            tData.Height = Height - tData.Top - 44
            gData.Width = .Width
            gData.Height = .Height
            pFilter.Top = .Top + .Height - pFilter.Height + 1
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With
        sTV.Height = tData.Height - pFilter.Height - sTV.Top + 4
        TV.Height = sTV.Height - 3
        bView.Top = Me.Height - bView.Height - 9
        bSave.Top = bView.Top
        bRefresh.Top = bView.Top
        bDelete.Top = bSave.Top
        bSetPS.Top = bView.Top
        bClose.Top = bView.Top

    End Sub

    ''' <summary>
    ''' Cleans a cell after editing: decimal commas become dots, depths become plain numbers, and
    ''' values keep an optional leading "&lt;".
    ''' </summary>
    Private Sub gData_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gData.AfterColUpdate

        Dim CN As String = e.Column.DataColumn.DataField
        Dim Neg As Boolean
        Dim Str As String

        I = e.ColIndex

        Dim St As String = Replace(gData.Columns(I).Text, ",", ".")

        If CN = "StationID" Then
            ' Choosing a station copies that station's ProjectID from the drop-down into column 1,
            ' so the project always follows the station.
            gData.Columns(1).Value = gDataS.Columns(1).Text
        ElseIf CN = "DepthF" Or CN = "DepthT" Then
            gData.Columns(I).Text = Val(St)
        ElseIf CN <> "ProjectID" And CN <> "Date" Then
            ' For example "<0,20" becomes "<0.2" and "3,50" becomes "3.5"; an empty cell stays
            ' empty and is later saved as Null.
            Neg = Mid(St, 1, 1) = "<"
            Str = Mid(St, IIf(Neg, 2, 1))
            gData.Columns(I).Text = IIf(Str = "", "", IIf(Neg, "<", "") & Val(Str))
        End If

    End Sub

    ''' <summary>
    ''' Runs before the first edit of a new row, whose ID cell is still blank, and gives it the next
    ''' ID.
    ''' </summary>
    Private Sub gData_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate

        If Val(gData.Columns(0).Text) > 0 Then Exit Sub

        gData.Columns(0).Text = ID(IT)
        ' With IDMin 5 the IDs run 4, 3, 2, 1. At 1 the next is IDMax + 1 (say 21), and from then
        ' on they go 22, 23 and so on.
        ID(IT) = IIf(ID(IT) = 1 And ID(IT) < IDMax(IT), IDMax(IT) + 1, IIf(ID(IT) > 1 And ID(IT) < IDMin(IT), ID(IT) - 1, ID(IT) + 1))

    End Sub

    Private Sub gData_ColResize(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColResizeEventArgs) Handles gData.ColResize

        If e.ColIndex = 1 Then
            ' Keeps the drop-down widths in step with the grid column, never narrower than 175. A
            ' 360-wide station column gives the drop-down columns 210 and 150.
            gDataP.DisplayColumns(1).Width = IIf(e.Column.Width > 175, e.Column.Width, 175)
        ElseIf HasS(IT) And e.ColIndex = 2 Then
            gDataS.DisplayColumns(2).Width = IIf(e.Column.Width > 300, e.Column.Width * 7 / 12, 175)
            gDataS.DisplayColumns(3).Width = IIf(e.Column.Width > 300, e.Column.Width * 5 / 12, 125)
            gDataS.Width = IIf(e.Column.Width > 300, e.Column.Width, 300)
        End If

    End Sub

    Private Sub gData_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gData.HeadClick

        ' Clicking the same header cycles ascending, descending, then default order. A different
        ' header starts at ascending.
        Sort(IT) = IIf(e.ColIndex = CI(IT), IIf(Sort(IT) = 2, 0, Sort(IT) + 1), 1)

        CI(IT) = e.ColIndex

        Field(IT) = gData.Columns(CI(IT)).DataField

        ' Column 1 sorts by project name and column 3 by date. In value columns a "<" value sorts
        ' as half its number, so "<4" counts as 2 and comes before a plain 3.
        Field(IT) = IIf(CI(IT) = 1, "Project.Name", IIf(CI(IT) = 3, QSQL2("[Date]"), IIf(CI(IT) > 5, QSQL2(IIfQ("[" & Field(IT) & "<] <> 0", "[" & Field(IT) & "] / 2", "[" & Field(IT) & "]", "")), Field(IT))))

        SortData()

    End Sub

    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress

        Dim CN As String = gData.Columns(gData.Col).DataField

        ' Project and station cells take no typing and are set through the drop-downs. Other cells
        ' accept digits, "." and "," and backspace, and "<" except in depth columns.
        If CN = "ProjectID" Or CN = "StationID" Or Not (InStr("0123456789.,", e.KeyChar) > 0 Or e.KeyChar = "<" And InStr(CN, "Depth") = 0 Or e.KeyChar = ChrW(8)) Then
            e.KeyChar = Nothing
        End If

    End Sub

    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gData.KeyUp

        Dim C As C1DataColumn

        ' Delete only clears cells when no cell is being edited, so a Delete inside the editor
        ' still works normally.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then Exit Sub

        If gData.SelRange = False Then
            I = gData.Col
            ' ID, project, station and date cannot be cleared this way. Depth columns reset to 0
            ' and value columns to empty.
            If I <= 3 Then Exit Sub
            gData.Item(gData.Row, I) = IIf(I = 4 Or I = 5, 0, Nothing)
        Else
            For Each C In gData.SelectedCols
                If C.DataField = "ProjectID" Or C.DataField = "StationID" Or C.DataField = "Date" Then Continue For
                For I = gData.SelectedRows.Count - 1 To 0 Step -1
                    gData.Item(gData.SelectedRows(I), C.Caption) = IIf(C.DataField = "DepthF" Or C.DataField = "DepthT", 0, Nothing)
                Next
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If

    End Sub

    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated

        If cRangeD.Checked Then GetData()

    End Sub

    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated

        If cRangeD.Checked Then GetData()

    End Sub

    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change

        If Not cGroup.Checked Then Exit Sub

        ViewTree()
        GetData()

    End Sub

    Private Sub tData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tData.SelectedIndexChanged

        ' Commits any pending cell edit to the current table before IT moves to the new tab.
        gData.UpdateData()

        IT = tData.SelectedIndex
        ShowData()

    End Sub

    Private Sub TV_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TV.BeforeCheck

        Exit Sub

    End Sub

    Sub Enable(ByVal Flag As Boolean)

        cGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        tData.Enabled = Flag
        bView.Enabled = Flag
        bSave.Enabled = Flag
        bRefresh.Enabled = Flag
        bDelete.Enabled = Flag
        bSetPS.Enabled = Flag
        bClose.Enabled = Flag

        ' Also enables or disables the main window's controls along with this form's.
        mProcedure.Enable(Flag, "")

    End Sub

    ''' <summary>
    ''' Turns the tree checks into the IDS and IDP filters, then reloads every tab's table and shows
    ''' the selected one.
    ''' </summary>
    Sub GetData()

        Dim DateC As String = " [Date]"
        Dim DID As String
        Dim PID As String
        Dim SID As String
        Dim Str As String
        Dim ColN As String

        IDP = ""
        IDS = ""
        ' Node names carry a one-letter prefix (P project, S station, D date; see ViewTree), so
        ' Mid(name, 2) gives the ID or date.
        For I = 0 To TV.Nodes.Count - 1
            ' A checked project, or group mode, takes the whole project; otherwise checked
            ' stations, dates and station dates are added one by one.
            If TV.Nodes(I).Checked Or cGroup.Checked Then
                IDP &= " OR ProjectID = " + Mid(TV.Nodes(I).Name, 2)
                IDS &= " OR Station.ProjectID = " + Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        If Mid(TV.Nodes(I).Nodes(I2).Name, 1, 1) = "S" Then
                            IDP &= " OR ProjectID = " + Mid(TV.Nodes(I).Name, 2)
                            IDS &= " OR StationID = " + Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                        Else
                            ' A date node directly under a project comes from a row without a
                            ' station, so the filter pairs the project with that date.
                            IDP &= " OR ProjectID = " + Mid(TV.Nodes(I).Name, 2) & " AND" & DateC & " =" & DateToS(TV.Nodes(I).Nodes(I2).Text)
                            IDS &= " OR Station.ProjectID = " + Mid(TV.Nodes(I).Name, 2) & " AND" & DateC & " =" & DateToS(TV.Nodes(I).Nodes(I2).Text)
                        End If
                    Else
                        ' Checked dates of an unchecked station are OR-ed inside brackets. Dates
                        ' d1 and d2 under station 7 add " OR StationID = 7 AND ( [Date] = d1 OR
                        ' [Date] = d2)".
                        PID = " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2) & " AND ("
                        SID = " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2) & " AND ("
                        DID = ""
                        For I3 = 0 To TV.Nodes(I).Nodes(I2).Nodes.Count - 1
                            If TV.Nodes(I).Nodes(I2).Nodes(I3).Checked Then
                                DID &= " OR" & DateC & " =" & DateToS(TV.Nodes(I).Nodes(I2).Nodes(I3).Text)
                            End If
                        Next
                        If DID <> "" Then
                            ' Mid(DID, 5) drops the leading " OR ".
                            IDP &= PID + Mid(DID, 5) + ")"
                            IDS &= SID + Mid(DID, 5) + ")"
                        End If
                    End If
                Next
            End If
        Next

        ' In group mode station tables filter on the group name instead of the checked nodes.
        ' Project tables still get every project.
        IDS = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & lsGroup.Text & """"), "(" & Mid(IDS, 5) & ")")

        IDP = "(" & Mid(IDP, 5) & ")"

        ' When nothing is checked the filter matches no row, so tabs still get their columns but
        ' no rows.
        If IDS = "()" Then IDS = "StationID = -1"
        If IDP = "()" Then IDP = "ProjectID = -1"

        If cRangeD.Checked Then
            Str = DateRange(lsDate1.Value, lsDate2.Value)
            If Str <> "" Then
                ' IDS and IDP are already in brackets, so the date range applies to the whole OR
                ' list.
                IDS &= " AND" & Str
                IDP &= " AND" & Str
            End If
        End If

        If DBType = 0 Then
            For I = 0 To TT
                ' The default order is project, station (for station tables), then newest date
                ' first. Otherwise it uses the clicked column's expression. The table ID always
                ' comes last as a tie-breaker.
                mFunction.GetData(DT(I), CT(I) & " WHERE " & IIf(HasS(I), IDS, IDP) & " ORDER BY " & IIf(Sort(I) = 0, "Project.Name" & IIf(HasS(I), ", Station.Name", "") & "," & DateC & " DESC", Field(I) & IIf(Sort(I) = 1, "", " DESC")) & "," & Table(I) & ".ID", False)
            Next
        Else
            Dim DTX As New DataTable
            For I = 0 To TT
                mFunction.GetData(DTX, QSQL2(CT2(I) & " WHERE " & IIf(HasS(I), IDS, IDP) & " ORDER BY " & IIf(Sort(I) = 0, "Project.Name" & IIf(HasS(I), ", Station.Name", "") & "," & DateC & " DESC", Field(I) & IIf(Sort(I) = 1, "", " DESC")) & "," & Table(I) & ".ID"), True)
                If DBType = 1 Then
                    For I2 = 0 To DTX.Rows.Count - 1
                        ' From column 6 the columns come in threes (value, flag, placeholder); the
                        ' placeholder gets "<" plus the value when the flag is set.
                        For I3 = 6 To DTX.Columns.Count - 1 Step 3
                            If Not IsDBNull(DTX.Rows(I2)(I3)) Then DTX.Rows(I2)(I3 + 2) = IIf(DTX.Rows(I2)(I3 + 1), "<", "") & DTX.Rows(I2)(I3)
                        Next
                    Next
                Else
                    For I2 = 0 To DTX.Rows.Count - 1
                        For I3 = 6 To DTX.Columns.Count - 1 Step 3
                            If Not IsDBNull(DTX.Rows(I2)(I3)) Then DTX.Rows(I2)(I3 + 2) = IIf(DTX.Rows(I2)(I3 + 1), "<", "") & Convert.ToDouble(DTX.Rows(I2)(I3))
                        Next
                    Next
                End If
                ' Walks the threes from the last one back so earlier indexes stay valid. With 12
                ' columns the first pass removes 9 and 10, and the placeholder that was at 11
                ' moves to 9 and takes the value's name.
                For I2 = DTX.Columns.Count - 3 To 6 Step -3
                    ColN = DTX.Columns(I2).ColumnName
                    DTX.Columns.Remove(ColN)
                    DTX.Columns.Remove(ColN & "<")
                    DTX.Columns(I2).ColumnName = ColN
                Next
                DT(I) = DTX.Copy
                ' Filling the placeholders marked rows as Modified; accepting the changes makes
                ' Save see only the user's edits.
                DT(I).AcceptChanges()
            Next
            DTX.Dispose()
        End If

        ShowData()

    End Sub

    ''' <summary>
    ''' Writes each tab's Added, Modified and Deleted rows as SQL, one statement per row, and can be
    ''' stopped with Esc.
    ''' </summary>
    Sub Save()

        ConnectionOpen()

        Dim Str As String
        Dim VC As Long
        Dim VC2 As Long
        Dim VS As Integer
        Dim Str2 As String
        Dim Neg As Boolean
        Dim Str3 As String
        For I = 0 To TT
            VC = DT(I).Rows.Count
            ' VS sets how often DoEvents runs, which lets the Esc key set Cancel during the loop.
            VS = StepProgress(fMain.rProgress, VC)
            My.Application.DoEvents()
            fMain.lStatus.Text = "Saving " & tData.TabPages(I).Text & "... (press Esc to cancel)"
            fMain.rProgress.Value = 0
            For VC2 = 0 To VC - 1
                If DT(I).Rows(VC2).RowState = DataRowState.Added Then
                    ' The INSERT lists values by position: ID, ProjectID, StationID, Date, DepthF,
                    ' DepthT, then a value and flag pair per category column. Station tables store
                    ' Null for ProjectID.
                    Str = "INSERT INTO" & Table(I) & " VALUES (" & DT(I).Rows(VC2)("ID") & ", " & IIf(HasS(I), "Null, " & DT(I).Rows(VC2)("StationID"), DT(I).Rows(VC2)("ProjectID") & ", Null")
                    If HasD(I) And Not IsDBNull(DT(I).Rows(VC2)("Date")) Then
                        Str = Str & "," & DateToS(DT(I).Rows(VC2)("Date")) & ", "
                    Else
                        Str &= ", Null, "
                    End If
                    If HasDp(I) And Not IsDBNull(DT(I).Rows(VC2)("DepthF")) Then
                        Str = Str & Replace(DT(I).Rows(VC2)("DepthF"), ",", ".") & ", "
                    Else
                        Str &= "Null, "
                    End If
                    If HasDp(I) And Not IsDBNull(DT(I).Rows(VC2)("DepthT")) Then
                        Str &= Replace(DT(I).Rows(VC2)("DepthT"), ",", ".")
                    Else
                        Str &= "Null"
                    End If
                    For I3 = 0 To DTC(I).Rows.Count - 1
                        Str2 = Replace(DT(I).Rows(VC2).Item(DTC(I).Rows(I3)("Name")) & "", ",", ".")
                        Neg = Mid(Str2, 1, 1) = "<"
                        Str3 = Mid(Str2, IIf(Neg, 2, 1))
                        ' A blank cell is saved as Null, and the flag is True when the text began
                        ' with "<".
                        Str &= ", " & IIf(Str3 = "", "Null", Str3) & ", " & Neg
                    Next
                    ExecuteQuery(Str & ")")
                ElseIf DT(I).Rows(VC2).RowState = DataRowState.Modified Then
                    Str = "UPDATE" & Table(I) & " SET " & IIf(HasS(I), "StationID = " & DT(I).Rows(VC2)("StationID"), "ProjectID = " & DT(I).Rows(VC2)("ProjectID"))
                    If HasD(I) And Not IsDBNull(DT(I).Rows(VC2)("Date")) Then
                        Str = Str & ", [Date] =" & DateToS(DT(I).Rows(VC2)("Date"))
                    Else
                        Str &= ", [Date] = Null"
                    End If
                    If HasDp(I) And Not IsDBNull(DT(I).Rows(VC2)("DepthF")) Then Str = Str & ", DepthF = " & Replace(DT(I).Rows(VC2)("DepthF"), ",", ".")
                    If HasDp(I) And Not IsDBNull(DT(I).Rows(VC2)("DepthT")) Then Str = Str & ", DepthT = " & Replace(DT(I).Rows(VC2)("DepthT"), ",", ".")
                    For I3 = 0 To DTC(I).Rows.Count - 1
                        Str2 = Replace(DT(I).Rows(VC2).Item(DTC(I).Rows(I3)("Name")) & "", ",", ".")
                        Neg = Mid(Str2, 1, 1) = "<"
                        Str3 = Mid(Str2, IIf(Neg, 2, 1))
                        ' The flag is written as True or False when DBType is 0, otherwise as 1 or
                        ' 0.
                        Str &= ", [" & DTC(I).Rows(I3)("Name") & "] = " & IIf(Str3 = "", "Null", Str3) & ", [" & DTC(I).Rows(I3)("Name") & "<] = " & IIf(DBType = 0, Neg, IIf(Neg, 1, 0))
                    Next
                    ' The row is matched by its original ID, so a changed ID cell still updates
                    ' the stored row.
                    ExecuteQuery(QSQL2(Str) & " WHERE ID = " & DT(I).Rows(VC2)("ID", DataRowVersion.Original))
                ElseIf DT(I).Rows(VC2).RowState = DataRowState.Deleted Then
                    ' Deleted rows only have their original values, so the ID is read from that
                    ' version.
                    ExecuteQuery("DELETE * FROM" & Table(I) & " WHERE ID = " & DT(I).Rows(VC2)("ID", DataRowVersion.Original))
                End If
                If VC2 Mod VS = 0 Then My.Application.DoEvents()
                If Cancel Then Exit For
                ' Progress as a share of the tab: with 200 rows, row 50 sets a quarter of Maximum.
                fMain.rProgress.Value = ((VC2 + 1) / VC) * fMain.rProgress.Maximum
            Next
            ' After Esc only the rows written so far are marked saved, from the last one back, as
            ' accepting a deleted row removes it.
            If Cancel Then
                For VC2 = VC2 To 0 Step -1 : DT(I).Rows(VC2).AcceptChanges() : Next
                Exit For
            End If
            ' Once the whole tab is written its rows are marked unchanged, so the next save does
            ' not send them again.
            DT(I).AcceptChanges()
        Next

        ConnectionClose()

        gData.Select()

    End Sub

    ''' <summary>
    ''' Reloads only the selected tab in its new order, using the filter from the last GetData.
    ''' </summary>
    Sub SortData()

        mFunction.GetData(DT(IT), QSQL2(CT(IT) & " WHERE " & IIf(HasS(IT), IDS, IDP) & " ORDER BY " & IIf(Sort(IT) = 0, "Project.Name" & IIf(HasS(IT), ", Station.Name", "") & QSQL2(", [Date] DESC"), Field(IT) & IIf(Sort(IT) = 1, "", " DESC") & "," & Table(IT) & ".ID")), False)

        ShowData()

    End Sub

    Sub ShowData()

        ' Nothing to show while no category has rows or the current table has not been loaded yet.
        If TT = -1 Then Exit Sub

        If DT(IT).Columns.Count = 0 Then Exit Sub

        gData.DataSource = DT(IT)

        gData.Columns(1).Caption = "Project Name"
        gData.Columns(2).Caption = "Station Name"
        ' Tables with a depth range show "From Depth" and "To Depth", others a single "Depth" in
        ' column 4.
        gData.Columns(4).Caption = IIf(HasDp(IT), "From ", "") & "Depth"
        gData.Columns(5).Caption = IIf(HasDp(IT), "To ", "") & "Depth"

        With gData.Splits(0)

            .DisplayColumns(0).Visible = False

            .DisplayColumns(1).Width = 150
            .DisplayColumns(1).Style.HorizontalAlignment = AlignHorzEnum.Near
            .DisplayColumns(1).Locked = HasS(IT)

            .DisplayColumns(2).Width = 100
            .DisplayColumns(2).Style.HorizontalAlignment = AlignHorzEnum.Near
            .DisplayColumns(2).Visible = HasS(IT)

            .DisplayColumns(3).Width = 80
            .DisplayColumns(3).Style.HorizontalAlignment = AlignHorzEnum.Near
            .DisplayColumns(3).Visible = HasD(IT)

            .DisplayColumns(4).Width = 40
            .DisplayColumns(4).Style.HorizontalAlignment = AlignHorzEnum.Far
            .DisplayColumns(4).Visible = HasDp(IT)

            .DisplayColumns(5).Width = 40
            .DisplayColumns(5).Style.HorizontalAlignment = AlignHorzEnum.Far
            .DisplayColumns(5).Visible = HasDp(IT)

            For I = 6 To .DisplayColumns.Count - 1
                .DisplayColumns(I).Width = 75
                .DisplayColumns(I).Style.HorizontalAlignment = AlignHorzEnum.General
            Next

        End With

        For I = 0 To gData.Columns.Count - 1
            gData.Splits(0).DisplayColumns(I).HeadingStyle.HorizontalAlignment = AlignHorzEnum.Far
            gData.Splits(0).DisplayColumns(I).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
            gData.Splits(0).DisplayColumns(I).AllowSizing = gData.Splits(0).DisplayColumns(I).Visible
            ' Columns after the last value column (index count + 5) are locked, and so is the
            ' project column of station tables, since it follows the station.
            gData.Splits(0).DisplayColumns(I).Locked = I > DTC(IT).Rows.Count + 5 OrElse (I = 1 And HasS(IT))
        Next

        If HasS(IT) Then
            gData.Columns(2).DropDown = gDataS
            ' For station tables the project column shows project names from the DTP list in place
            ' of their IDs.
            gData.Columns(1).ValueItems.Translate = True
            For I = 0 To DTP.Rows.Count - 1
                gData.Columns(1).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(DTP.Rows(I)("ID"), DTP.Rows(I)("Name")))
            Next
        Else
            gData.Columns(1).DropDown = gDataP
        End If

        bSetPS.Text = "Set " & IIf(HasS(IT), "Station", "Project")

    End Sub

    ''' <summary>
    ''' Rebuilds the tree of projects, stations and dates found across all category tables, limited
    ''' to one station group in group mode.
    ''' </summary>
    Sub ViewTree()

        Dim Str As String
        Dim PP As String
        Dim SP As String

        ' This local table hides the DT field inside this method.
        Dim DT As New DataTable

        TV.Nodes.Clear()

        TV.CheckBoxes = Not cGroup.Checked

        If TT = -1 Then Exit Sub

        For I = 0 To TT
            ' Project tables join every station of the project, so their dates appear under
            ' stations too. Rows without a station become dates directly under the project.
            Str &= " UNION SELECT DISTINCT" & IIf(HasS(I), " Project.ID AS ProjectID", Table(I) & ".ProjectID") & ", Project.Name AS ProjectN, " & IIf(HasS(I), "StationID", "Station.ID AS StationID") & ", Station.Name AS StationN, [Date] FROM (" & Table(I) & IIf(HasS(I), " LEFT JOIN Station ON" & Table(I) & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID", " LEFT JOIN Project ON" & Table(I) & ".ProjectID = Project.ID) LEFT JOIN Station ON Project.ID = Station.ProjectID") & IIf(cGroup.Checked, QSQL(" WHERE Station.[Group] = """ & lsGroup.Text & """"), "")
        Next

        ' Mid(Str, 8) drops the leading " UNION ". A single SELECT sorts by table.column names,
        ' and a UNION sorts by its aliases.
        mFunction.GetData(DT, QSQL2(Mid(Str, 8) & " ORDER BY " & IIf(TT = 0, "Project.Name, Station.Name", "ProjectN, StationN") & ", [Date]"), True)

        Dim NP As TreeNode
        Dim NS As TreeNode
        Dim NR As DataRow

        For I = 0 To DT.Rows.Count - 1
            NR = DT.Rows(I)
            ' Rows arrive sorted by project then station, so a new node starts whenever the name
            ' changes. Resetting SP lets a station name that appears again under another project
            ' get its own node.
            If PP <> NR("ProjectN") & "" Then
                PP = NR("ProjectN") & ""
                SP = ""
                NP = TV.Nodes.Add("P" & NR("ProjectID"), NR("ProjectN") & "", 0, 0)
            End If
            If IsDBNull(NR("StationN")) Then
                NP.Nodes.Add("D" & NR("Date"), NR("Date"), 2, 2)
            Else
                If SP <> NR("StationN") & "" Then
                    SP = NR("StationN") & ""
                    NS = NP.Nodes.Add("S" & NR("StationID"), NR("StationN"), 1, 1)
                End If
                NS.Nodes.Add("D" & NR("Date"), NR("Date"), 2, 2)
            End If
            NR = Nothing
        Next

        DT.Dispose()

    End Sub

End Class
