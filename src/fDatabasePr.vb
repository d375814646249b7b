Option Compare Text
Imports C1.Win.C1TrueDBGrid
Imports System.Globalization
Imports System.Threading.Thread
Imports System.Threading
Partial Public Class fDatabasePr
  ''' <summary>
  ''' DT backs the category grid gData. Its columns are ID, Lock, Commit and Name, defined in the
  ''' Load handler and filled by GetData.
  ''' </summary>
  Private DT As New DataTable
  ''' <summary>
  ''' DTD holds the detail rows of one category. GetDataD fills it for the category in IDD, and
  ''' SaveD writes its pending row states back to CategoryD. Save reuses it as scratch space for its
  ''' per-category queries.
  ''' </summary>
  Private DTD As New DataTable
  ''' <summary>
  ''' DTZ and DTP hold the detail names of categories 10 and 12. Save checks them so it does not add
  ''' a table column for those names in categories 10/11 and 12/13.
  ''' </summary>
  Private DTZ As New DataTable
  Private DTP As New DataTable
  ''' <summary>
  ''' DTU1 to DTU3 list the units of types 1 to 3. They are bound to the unit dropdown grids gDataU1
  ''' to gDataU3.
  ''' </summary>
  Private DTU1 As New DataTable
  Private DTU2 As New DataTable
  Private DTU3 As New DataTable
  Private Table As String
  ''' <summary>
  ''' CheckName is set when a column-level name check fails. The following row-level BeforeUpdate
  ''' then cancels without checking again, and clears the flag.
  ''' </summary>
  Private CheckName As Boolean
  ''' <summary>
  ''' ID is passed to NameExists for category names and is overwritten with each category ID inside
  ''' Save. ID2 is the value passed for detail names and equals the detail count plus one. IDD is
  ''' the ID of the current category row.
  ''' </summary>
  Private ID, ID2, IDD As Byte
  ''' <summary>
  ''' These counters are form-level and shared by several handlers, including SaveD and Save, so a
  ''' loop must not call another method that also uses them.
  ''' </summary>
  Private I, I2, I3 As Integer
  ''' <summary>
  ''' IU is the gDataD column index holding the unit ID for the current category: 0 for category 1,
  ''' 3 for 2, 4 for 3 and 5 for any higher ID.
  ''' </summary>
  Private IU As Byte
  Private Sub bClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bClose.Click
    ' Saving runs before closing, so the FormClosed handler refreshes fMain from already written
    ' data.
    Save()
    Me.Close()
  End Sub
  Private Sub bDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bDelete.Click
    ' With no row selection only the current row is deleted, and only when Lock is False.
    If gData.SelectedRows.Count = 0 Then
      If Not gData.Columns("Lock").Value Then gData.Delete()
    Else
      ' Rows are visited from the last selection index down, so deleting one does not shift the
      ' indexes still to be visited. Column 1 is Lock, so locked rows are kept.
      For I = gData.SelectedRows.Count - 1 To 0 Step -1
        If Not gData.Item(gData.SelectedRows(I), 1) Then gData.Delete(gData.SelectedRows(I))
      Next
      gData.SelectedRows.Clear()
      gData.SelectedCols.Clear()
    End If
  End Sub
  Private Sub bDeleteD_Click(sender As System.Object, e As System.EventArgs) Handles bDeleteD.Click
    If gDataD.SelectedRows.Count = 0 Then
      If Not gDataD.Columns("Lock").Value Then gDataD.Delete()
    Else
      For I = gDataD.SelectedRows.Count - 1 To 0 Step -1
        If Not gDataD.Item(gDataD.SelectedRows(I), 1) Then gDataD.Delete(gDataD.SelectedRows(I))
      Next
      gDataD.SelectedRows.Clear()
      gDataD.SelectedCols.Clear()
    End If
  End Sub
  Private Sub bSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSave.Click
    Save()
    Me.Hide()
    ' Save runs first, then this form stays hidden while fDatabaseF is shown modally. It closes
    ' only after that dialog returns.
    fDatabaseF.ShowDialog()
    Me.Close()
  End Sub
  Private Sub fDatabasePr_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' fMain reloads its data before the tables bound to this form's grids are disposed.
    fMain.GetData()
    DTU3.Dispose()
    DTU2.Dispose()
    DTU1.Dispose()
    DTP.Dispose()
    DTZ.Dispose()
    DTD.Dispose()
    DT.Dispose()
    Me.Dispose()
  End Sub
  Private Sub fDatabasePr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    mFunction.GetData(DTZ, "SELECT Name FROM CategoryD WHERE CategoryID = 10", True)
    mFunction.GetData(DTP, "SELECT Name FROM CategoryD WHERE CategoryID = 12", True)

    ' The UNION adds one extra row with ID 0, a blank name and the description '(Other)'. Picking
    ' it leaves free-text entry open in the Unit column. DTU2 has no such row, and GetDataD hides
    ' that column for category 3.
    mFunction.GetData(DTU1, "SELECT ID, Name, Description FROM Unit WHERE Type = 1 UNION SELECT 0, ' ', '(Other)' FROM Unit", True)
    mFunction.GetData(DTU2, "SELECT ID, Name, Description FROM Unit WHERE Type = 2", True)
    mFunction.GetData(DTU3, "SELECT ID, Name, Description FROM Unit WHERE Type = 3 UNION SELECT 0, ' ', '(Other)' FROM Unit", True)

    gDataU1.DataSource = DTU1
    ' The ID column is hidden, so the dropdown shows only the unit name and its description.
    gDataU1.DisplayColumns(0).Visible = False
    gDataU1.DisplayColumns(1).Width = 40
    gDataU1.DisplayColumns(1).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
    gDataU1.DisplayColumns(2).Width = 135

    gDataU2.DataSource = DTU2
    gDataU2.DisplayColumns(0).Visible = False
    gDataU2.DisplayColumns(1).Width = 40
    gDataU2.DisplayColumns(1).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
    gDataU2.DisplayColumns(2).Width = 135

    gDataU3.DataSource = DTU3
    gDataU3.DisplayColumns(0).Visible = False
    gDataU3.DisplayColumns(1).Width = 40
    gDataU3.DisplayColumns(1).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
    gDataU3.DisplayColumns(2).Width = 135

    ' Reset clears any previous schema before the category columns are defined. DTD is used as a
    ' fresh table and just gets its columns added.
    DT.Reset()
    DT.Columns.Add("ID", GetType(Byte))
    DT.Columns.Add("Lock", GetType(Boolean))
    DT.Columns.Add("Commit", GetType(Byte))
    DT.Columns.Add("Name", GetType(String))

    DTD.Columns.Add("ID", GetType(Byte))
    DTD.Columns.Add("Lock", GetType(Boolean))
    DTD.Columns.Add("Name", GetType(String))
    DTD.Columns.Add("UnitID", GetType(Byte))
    DTD.Columns.Add("Unit", GetType(String))
    DTD.Columns.Add("LimitH", GetType(Double))
    DTD.Columns.Add("LimitL", GetType(Double))
    DTD.Columns.Add("LimitD", GetType(Double))

    ' Order matters. GetDataD reads the ID of gData's current row, so gData must be filled and
    ' bound before the detail grid is loaded.
    GetData()
    SetGrid(gData, DT, True)
    GetDataD()
    SetGrid(gDataD, DTD, True)

    gData.Columns(0).DefaultValue = 0
    gData.Columns(1).DefaultValue = False
    gDataD.Columns(0).DefaultValue = 0
    gDataD.Columns(1).DefaultValue = False
    ' Grid columns 3 to 5 are the per-type unit-ID columns, so a new row starts with no unit
    ' chosen.
    gDataD.Columns(3).DefaultValue = 0
    gDataD.Columns(4).DefaultValue = 0
    gDataD.Columns(5).DefaultValue = 0

    ' The name checks on gData pass this value to NameExists until Save overwrites ID.
    ID = 14
  End Sub
  Private Sub gData_AfterUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles gData.AfterUpdate
    ' After a category row is committed, the detail list is reloaded for the category now current.
    GetDataD()
  End Sub
  Private Sub gData_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles gData.BeforeColEdit
    Table = gData.Columns(2).Text
    ' Locked categories cannot be edited in any column.
    e.Cancel = gData.Columns("Lock").Value
  End Sub
  Private Sub gData_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
    If NameExists(gData, DT, ID, 0, 0) Then
      e.Cancel = True
      CheckName = True
    End If
  End Sub
  Private Sub gData_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeInsert
    ' Loading DTD with a filter on CategoryID -1 replaces the previous category's details before
    ' the new row is entered. ID2 is then 1, the same value GetDataD gives for an empty list (0
    ' rows + 1).
    mFunction.GetData(DTD, QSQL2("SELECT 0 AS ID, [Lock], Name, UnitID, Unit, LimitH, LimitL FROM CategoryD WHERE CategoryID = -1"), False)
    ID2 = 1
  End Sub
  Private Sub gData_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeRowColChange
    ' Pending detail edits are flushed here, while IDD still names the category they belong to.
    ' RowColChange then calls GetDataD, which changes IDD and reloads DTD.
    SaveD()
  End Sub
  Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
    e.Cancel = CheckName OrElse NameExists(gData, DT, ID, 0, 0)
    CheckName = False
  End Sub
  Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
    ' Category names become table and sheet names in Save. These characters are suppressed by
    ' replacing the key with a null character.
    If e.KeyChar = """" Or e.KeyChar = "." Or e.KeyChar = "!" Or _
      e.KeyChar = "[" Or e.KeyChar = "]" Then e.KeyChar = ""
  End Sub
  Private Sub gData_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gData.RowColChange
    GetDataD()
  End Sub

  Private Sub gDataD_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles gDataD.BeforeColEdit
    ' On locked detail rows only the Name column (2) is read-only. Units and limits stay editable.
    If gDataD.Col = 2 Then e.Cancel = gDataD.Columns("Lock").Value
  End Sub
  Private Sub gDataD_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gDataD.BeforeColUpdate
    If gDataD.Col = 2 AndAlso NameExists(gDataD, DTD, ID2, 0, 0) Then
      e.Cancel = True
      CheckName = True
    End If
  End Sub
  Private Sub gDataD_BeforeDelete(sender As System.Object, e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gDataD.BeforeDelete
    ' Column 1 is Lock, so locked detail rows cannot be deleted.
    e.Cancel = gDataD.Columns(1).Value
  End Sub
  Private Sub gDataD_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gDataD.BeforeUpdate
    e.Cancel = CheckName OrElse NameExists(gDataD, DTD, ID2, 0, 0)
    CheckName = False

    If Not e.Cancel Then
      ' When a unit other than '(Other)' (ID 0) is picked from the dropdown, the free-text unit in
      ' column 6 is cleared.
      If IDD > 1 And gDataD.Columns(IU).Value > 0 Then gDataD.Columns(6).Value = "" 'drop option
      ' Limits are normalised by turning commas into dots before Val, which always reads a dot as
      ' the decimal point. For example, "1,5" becomes "1.5" and then 1.5. Text with no leading
      ' number gives 0.
      gDataD.Columns(7).Value = Val(Replace(gDataD.Columns(7).Text, ",", "."))
      gDataD.Columns(8).Value = Val(Replace(gDataD.Columns(8).Text, ",", "."))
      gDataD.Columns(9).Value = Val(Replace(gDataD.Columns(9).Text, ",", "."))
    End If
  End Sub
  Private Sub gDataD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gDataD.KeyPress
    I = gDataD.Col
    ' The unit-ID columns 3 to 5 can be set only through their dropdown. Column 6 takes typing
    ' only for category 1 or when the unit ID is not above 0. Names block the same characters as
    ' categories. The limit columns above 6 accept only digits, dot, comma and backspace.
    If (I > 2 And I < 6) Or _
      I = 6 And Not IDD = 1 And gData.Row > 0 AndAlso gDataD.Columns(IU).Value > 0 Or _
      I = 2 And (e.KeyChar = """" Or e.KeyChar = "." Or e.KeyChar = "!" Or e.KeyChar = "[" Or e.KeyChar = "]") Or _
      I > 6 And Not (InStr(".,0123456789", e.KeyChar) > 0 Or e.KeyChar = Chr(8)) Then e.KeyChar = ""
  End Sub
  Private Sub gDataD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gDataD.KeyUp
    ' This branch does nothing unless Delete was pressed while gData is not in edit mode.
    If Not e.KeyCode = Keys.Delete Or gData.EditActive Then
    ElseIf Not gDataD.SelRange Then
      ' For a single cell, any column after Name is reset: the text unit (6) to an empty string
      ' and the others to 0.
      If gDataD.Col > 2 Then gDataD.Item(gDataD.Row, gDataD.Col) = IIf(gDataD.Col = 6, "", 0)
    Else
      For Each Column As C1.Win.C1TrueDBGrid.C1DataColumn In gDataD.SelectedCols
        If Not Column.DataField = "Name" Then
          For I = gDataD.SelectedRows.Count - 1 To 0 Step -1
            ' Clearing a column captioned Unit resets all three unit-ID columns and the text unit
            ' together, so no stale unit ID remains.
            If Column.Caption = "Unit" Then
              gDataD.Item(gDataD.SelectedRows(I), 3) = 0
              gDataD.Item(gDataD.SelectedRows(I), 4) = 0
              gDataD.Item(gDataD.SelectedRows(I), 5) = 0
              gDataD.Item(gDataD.SelectedRows(I), 6) = ""
            Else
              gDataD.Item(gDataD.SelectedRows(I), Column.Caption) = ""
            End If
          Next
        End If
      Next
      gDataD.SelectedRows.Clear()
      gDataD.SelectedCols.Clear()
    End If
  End Sub
  Sub GetData()
    ' Commit is a constant 1 for every loaded category.
    mFunction.GetData(DT, QSQL2("SELECT ID, [Lock], 1 AS [Commit], Name FROM Category"), False)
  End Sub
  Sub GetDataD()
    ' The ID text is converted with Val, which gives 0 for text with no leading number.
    IDD = Val(gData.Columns("ID").Text)
    ' For example, IDD 3 gives IU 4. GetDataD then shows only column 4, attaches the gDataU2
    ' dropdown to it and hides the text unit column 6.
    IU = IIf(IDD = 1, 0, IIf(IDD = 2, 3, IIf(IDD = 3, 4, 5)))
    gDataD.Columns(6).Caption = IIf(IDD = 1, "Unit", "Unit (Other)")
    gDataD.Splits(0).DisplayColumns(3).Visible = IDD = 2
    gDataD.Splits(0).DisplayColumns(4).Visible = IDD = 3
    gDataD.Splits(0).DisplayColumns(5).Visible = IDD > 3
    ' Category 1 has no unit-ID column, only the text column captioned Unit. Categories other than
    ' 3 keep column 6 for an '(Other)' unit.
    gDataD.Splits(0).DisplayColumns(6).Visible = Not IDD = 3

    If IDD > 1 Then gDataD.Columns(IU).DropDown = IIf(IDD = 2, gDataU1, IIf(IDD = 3, gDataU2, gDataU3))
    ' The query returns 0 as every ID. The loop below numbers the rows 1 to n, so 3 rows get IDs
    ' 1, 2 and 3, and ID2 becomes 4.
    mFunction.GetData(DTD, QSQL2("SELECT 0 AS ID, [Lock], Name, UnitID, Unit, LimitH, LimitL, LimitD FROM CategoryD WHERE CategoryID = ") & IDD, False)

    ID2 = DTD.Rows.Count + 1
    For I2 = 0 To ID2 - 2
      DTD.Rows(I2)("ID") = I2 + 1
    Next
    ' AcceptChanges keeps the renumbering from marking rows as Modified. SaveD writes only Added,
    ' Modified and Deleted rows.
    DTD.AcceptChanges()
  End Sub
  Sub Save()
    Dim CK1 As Byte
    ' Any runtime error jumps to ErrHandler, which shows the error description and leaves the
    ' method.
    On Error GoTo ErrHandler
    Dim DBName, DBField, TableName, CT1 As String
    ' The current culture is kept here and restored after the workbook is saved. en-US is in force
    ' while the Excel workbook is processed.
    Dim NCulture As CultureInfo = CurrentThread.CurrentCulture
    ' Pending detail edits reach CategoryD before the loop below rereads details per category.
    SaveD()
    CurrentThread.CurrentCulture = New CultureInfo("en-US")
    Dim ApplX As Object = New Microsoft.Office.Interop.Excel.Application()
    ' With DBType 0 the template sits beside the database file, its name made by replacing ".MDB"
    ' with " Template File.XLSX". Otherwise it is taken from the desktop path and DBName.
    Dim Workbook As Object = ApplX.Workbooks.Open(IIf(DBType = 0, Replace(DBFile, ".MDB", " Template File.XLSX"), DesktopPath & mVariable.DBName & " Template File.XLSX"))
    Dim Sheet2 As Object
    ConnectionOpen()
    ' Only Unchanged and Added category rows are handled. Existing categories gain columns and
    ' headers; new ones get a row, a table and a sheet.
    For I = 0 To DT.Rows.Count - 1
      ID = DT.Rows(I).Item("ID")
      TableName = DT.Rows(I).Item("Name")
      DBName = QSign(TableName)
      If DT.Rows(I).RowState = DataRowState.Unchanged Then
        Sheet2 = Nothing
        For I2 = 1 To Workbook.Worksheets.Count
          If Workbook.Worksheets(I2).Name = DT.Rows(I).Item("Name") Then
            Sheet2 = Workbook.Worksheets(I2)
            CK1 = 1                   'find CK1
            ' CK1 ends at the first empty header cell in row 1. For example, headers in A to H
            ' give CK1 = 9.
            While Not Sheet2.Cells(1, CK1).Value = ""
              CK1 += 1
            End While
            ' For categories 10 to 13, every header column from F onward is deleted. Their detail
            ' columns are then rewritten starting again at column 6.
            If ID > 9 And ID < 14 Then
              Sheet2.Range(Sheet2.Cells(1, 6), Sheet2.Cells(1, CK1)).EntireColumn.Delete()
              CK1 = 6
            End If
            Exit For
          End If
        Next
        ' Only unlocked details are loaded, sorted by name. The Unit column joins in the Unit
        ' table's name.
        mFunction.GetData(DTD, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & QSQL2("FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = " & ID & " AND [Lock] = 0 ORDER BY CategoryD.Name"), False)
        For I2 = 0 To DTD.Rows.Count - 1
          CT1 = DTD.Rows(I2).Item("Name")
          DBField = QSign(CT1)
          Dim FName As Boolean = True
          ' For categories 10/11 and 12/13, names already listed under category 10 or 12 get no
          ' new table column.
          If ID = 10 Or ID = 11 Then
            For I3 = 0 To DTZ.Rows.Count - 1
              If DTZ.Rows(I3).Item("Name") = CT1 Then
                FName = False
                Exit For
              End If
            Next
          ElseIf ID = 12 Or ID = 13 Then
            For I3 = 0 To DTP.Rows.Count - 1
              If DTP.Rows(I3).Item("Name") = CT1 Then
                FName = False
                Exit For
              End If
            Next
          End If
          If FName Then
            ' The table gains a Double/float value column and a flag column named with a trailing
            ' "<". The DDL is picked from the array by DBType 0, 1 or 2.
            ExecuteQuery("ALTER TABLE" & DBName & " ADD " & (New String() {"COLUMN" & DBField & _
            " Double, [" & CT1 & "<] YesNo", DBField & " float, [" & _
            CT1 & "<] bit NOT Null CONSTRAINT [DF_" & TableName & "_" & CT1 & "] DEFAULT 0", _
            "(" & DBField & " float, " & Chr(34) & CT1 & "<" & Chr(34) & " number(1) DEFAULT 0 NOT Null)"})(DBType))
          End If
          ' With a relative column and absolute row, Address gives text such as "AB$1". The part
          ' before "$" ("AB") is stored as the detail's sheet column.
          ExecuteQuery(QSQL2("UPDATE CategoryD SET [Column] = '") & Mid(Sheet2.Cells(1, CK1 + I2).Address(, False), 1, InStr(Sheet2.Cells(1, CK1 + I2).Address(, False), "$") - 1) & "' WHERE CategoryID = " & ID & QSQL(" AND Name = " & Chr(34) & CT1 & Chr(34)))
          If Not IsNothing(Sheet2) Then  'excel
            Sheet2.Cells(1, CK1 + I2) = CT1
            Sheet2.Cells(2, CK1 + I2) = DTD.Rows(I2).Item("Unit")
            Sheet2.Cells(1, CK1 + I2).EntireColumn.AutoFit()
            ' Widths are auto-fitted, then set to at least 10, or to the fitted width plus 2. For
            ' example, 8 becomes 10 and 12 becomes 14.
            Sheet2.Cells(1, CK1 + I2).EntireColumn.ColumnWidth = IIf(Sheet2.Cells(1, CK1 + I2).EntireColumn.ColumnWidth < 10, 10, Sheet2.Cells(1, CK1 + I2).EntireColumn.ColumnWidth + 2)
          End If
        Next
        If Not IsNothing(Sheet2) And DTD.Rows.Count > 0 Then  'excel
          ' The header block, rows 1 and 2, of the written detail columns is coloured.
          Dim Range As Object = Sheet2.Range(Sheet2.Cells(1, CK1), Sheet2.Cells(2, CK1 + DTD.Rows.Count - 1))
          Range.Interior.Color = RGB(194, 214, 154)
        End If
      ElseIf DT.Rows(I).RowState = DataRowState.Added Then
        ExecuteQuery("INSERT INTO Category VALUES (" & ID & QSQL(", 0, " & Chr(34) & TableName & Chr(34)) & ", 'B', 'C', 'D', 'E')")

        ' Each new table starts with the key, project, station, date and depth columns, in the
        ' dialect picked by DBType.
        ExecuteQuery("CREATE TABLE" & DBName & " (" & (New String() { _
         "ID Long PRIMARY KEY, ProjectID byte, StationID integer, [Date] date, DepthF single, DepthT single)", _
         "ID Int CONSTRAINT [PK_" & TableName & "] PRIMARY KEY, ProjectID tinyint, StationID smallint, [Date] date, DepthF real, DepthT real)", _
         "ID number, ProjectID number(3), StationID number(5), ""Date"" date, DepthF real, DepthT real)"})(DBType))
        Dim ShName As String = "Vertical Import"
        ' The new sheet is inserted before the "Vertical Import" sheet. Columns A to E mirror the
        ' fixed table columns, and details start at column F (6).
        Sheet2 = Workbook.Worksheets.Add(Workbook.Worksheets(ShName))               'excel
        Sheet2.Cells.Select()                  'excel
        Sheet2.Name = DT.Rows(I).Item("Name")
        Sheet2.Cells.Font.Name = "Calibri"
        Sheet2.Cells.Font.Size = 10
        Sheet2.Cells.RowHeight = 14.25
        Sheet2.Cells.Columns.ColumnWidth = 6.43
        Sheet2.Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        Sheet2.Rows("1:2").Font.Bold = True
        Sheet2.Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        Sheet2.Cells(1, 1) = "Project Name"
        Sheet2.Cells(1, 2) = "Station Name"
        Sheet2.Cells(1, 3) = "Date"
        Sheet2.Cells(1, 4) = "From Depth"
        Sheet2.Cells(2, 4) = "m"
        Sheet2.Cells(1, 5) = "To Depth"
        Sheet2.Cells(2, 5) = "m"
        Sheet2.Range("A1:E2").Interior.Color = RGB(149, 179, 215)
        Sheet2.Columns("A:B").ColumnWidth = 20.71
        Sheet2.Columns("C:E").ColumnWidth = 10
        Sheet2.Columns("C").NumberFormat = "m/d/yyyy"
        ' Unlike the Unchanged branch, all details of a new category are loaded, including locked
        ' ones.
        mFunction.GetData(DTD, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & QSQL2("FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = " & ID & " ORDER BY CategoryD.Name"), False)
        For I2 = 0 To DTD.Rows.Count - 1
          CT1 = DTD.Rows(I2).Item("Name")
          DBField = QSign(CT1)
          ExecuteQuery("ALTER TABLE" & DBName & " ADD " & (New String() {"COLUMN" & DBField & _
          " Double, [" & CT1 & "<] YesNo", DBField & " float, [" & _
          CT1 & "<] bit NOT Null CONSTRAINT [DF_" & TableName & "_" & CT1 & "] DEFAULT 0", _
          "(" & DBField & "float, " & Chr(34) & CT1 & "<" & Chr(34) & " number(1) DEFAULT 0 NOT Null)"})(DBType))
          ' The column letter is taken the same way as above. For example, I2 = 0 gives column 6
          ' and the letter "F".
          ExecuteQuery(QSQL2("UPDATE CategoryD SET [Column] = '") & Mid(Sheet2.Cells(1, I2 + 6).Address(, False), 1, InStr(Sheet2.Cells(1, I2 + 6).Address(, False), "$") - 1) & "' WHERE CategoryID = " & ID & QSQL(" AND Name = " & Chr(34) & CT1 & Chr(34)))

          Sheet2.Cells(1, I2 + 6) = CT1             'cells write data
          Sheet2.Cells(2, I2 + 6) = DTD.Rows(I2).Item("Unit")
          Sheet2.Cells(1, I2 + 6).EntireColumn.AutoFit()
          Sheet2.Cells(1, I2 + 6).EntireColumn.ColumnWidth = IIf(Sheet2.Cells(1, I2 + 6).EntireColumn.ColumnWidth < 10, 10, Sheet2.Cells(1, I2 + 6).EntireColumn.ColumnWidth + 2)
        Next
        If DTD.Rows.Count > 0 Then              'excel 
          ' For 3 details this colours F1 to H2: columns 6 to 3 + 5.
          Dim Range As Object = Sheet2.Range(Sheet2.Cells(1, 6), Sheet2.Cells(2, DTD.Rows.Count() + 5))
          Range.Interior.Color = RGB(194, 214, 154)
        End If
        Sheet2.Cells(3, 1).Select()
      End If
    Next
    ConnectionClose()

    ' The first sheet is selected before saving, so the workbook saves with that sheet active.
    ' Close(True) saves the changes.
    Workbook.Worksheets(1).Select()
    Workbook.Close(True)
    ApplX.Quit()
    Sheet2 = Nothing
    Workbook = Nothing
    ApplX = Nothing
    DTD.Dispose()
    ' The culture saved at the start is restored here.
    CurrentThread.CurrentCulture = NCulture
    Exit Sub
ErrHandler:
    MsgBox(Err.Description)
  End Sub
  ''' <summary>
  ''' Pending DTD changes are written to CategoryD under IDD. SaveD must run before IDD changes,
  ''' which is why gData's BeforeRowColChange calls it.
  ''' </summary>
  Sub SaveD()
    ConnectionOpen()

    For I = 0 To DTD.Rows.Count - 1
      If DTD.Rows(I).RowState = DataRowState.Added Then
        ' Limits are turned into text with the current culture, and commas are replaced by dots.
        ' For example, 1.5 formatted as "1,5" is written as 1.5.
        ExecuteQuery("INSERT INTO CategoryD VALUES (" & IDD & ", 0" & QSQL(", " & Chr(34) & DTD.Rows(I).Item("Name") & Chr(34) & _
        ", " & DTD.Rows(I).Item("UnitID") & ", " & Chr(34) & DTD.Rows(I).Item("Unit") & Chr(34) & ", ") & Replace(DTD.Rows(I).Item("LimitH"), _
        ",", ".") & ", " & Replace(DTD.Rows(I).Item("LimitL"), ",", ".") & ", " & Replace(DTD.Rows(I).Item("LimitD"), ",", ".") & ", '', Null)")
      ElseIf DTD.Rows(I).RowState = DataRowState.Modified Then
        ' The row is matched on its original name, so a renamed detail still updates its stored
        ' record.
        ExecuteQuery(QSQL("UPDATE CategoryD SET Name = " & Chr(34) & DTD.Rows(I).Item("Name") & Chr(34) & ", UnitID = " & DTD.Rows(I).Item("UnitID") & _
                     ", Unit = " & Chr(34) & DTD.Rows(I).Item("Unit") & Chr(34) & ", LimitH = " & Replace(DTD.Rows(I).Item("LimitH"), ",", ".") & ", LimitL = " & _
                     Replace(DTD.Rows(I).Item("LimitL"), ",", ".") & ", LimitD = " & Replace(DTD.Rows(I).Item("LimitD"), ",", ".") & " WHERE CategoryID = " & _
                     IDD & " AND Name = " & Chr(34) & DTD.Rows(I).Item("Name", DataRowVersion.Original) & Chr(34)))
      ElseIf DTD.Rows(I).RowState = DataRowState.Deleted Then
        ' A deleted DataRow's current values cannot be read, so its original name identifies the
        ' row to delete.
        ExecuteQuery("DELETE * FROM CategoryD WHERE CategoryID = " & IDD & QSQL(" AND Name = " & Chr(34) & DTD.Rows(I).Item("Name", DataRowVersion.Original) & Chr(34)))
      End If
    Next
    ConnectionClose()
    ' Accepting changes afterwards stops the same rows from being written again on the next call.
    DTD.AcceptChanges()
  End Sub
End Class
