Option Compare Text

Public Class fProjectT
    Dim DT As New DataTable
    Dim DTC As New DataTable
    Dim IDD As Integer

    Dim Cancel As Boolean

    Dim I, I2 As Integer

    ''' <summary>
    ''' Only the main window's caption is restored here; the form's tables are released in
    ''' FormClosed.
    ''' </summary>
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        fMain.Text = "Surface Water Manager"
        Close()
    End Sub

    ''' <summary>
    ''' Generation is blocked while any parameter row holds an unsaved edit. The user is asked
    ''' whether to save, and the handler returns either way, so Generate must be clicked again. The
    ''' scan stops at the first modified row.
    ''' </summary>
    Private Sub bGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bGenerate.Click
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Modified Then
                If MsgBox("You have made modification to parameters column." & vbCrLf & "Do you want to save them?", vbYesNo + vbQuestion) = vbYes Then
                    Save()
                End If
                Exit Sub
            End If
        Next
        ' The default name depends on DBType. When it is 0, ".MDB" in DBFile is replaced
        ' case-insensitively with " Template File". Otherwise the name is DBName plus " Template
        ' File" on the desktop.
        dFile.FileName = IIf(DBType = 0, Replace(DBFile, ".MDB", " Template File", , , CompareMethod.Text), DesktopPath & DBName & " Template File")
        ' FileName is set only by dFile_FileOk when the user confirms. If it is still empty after
        ' the dialog, the dialog was cancelled or overwrite was declined.
        FileName = ""
        dFile.ShowDialog()
        If FileName = "" Then Exit Sub
        Try
            ' Deleting the old file first means Export's final save writes a new file. If the file
            ' is locked, the user sees the message and nothing is exported.
            If IO.File.Exists(FileName) = True Then IO.File.Delete(FileName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' Grids and buttons stay disabled while Export drives Excel, so the grids cannot change
        ' during the run.
        Enable(False)
        Export()
        Enable(True)
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        ' Reloading the categories also resets the constant Template column to 1, which reselects
        ' every category for the template.
        mFunction.GetData(DTC, "SELECT 1 AS Template, Category.* FROM Category", False)
        gData.Select()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        Save()
    End Sub

    Private Sub dFile_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dFile.FileOk
        ' Replacing an existing file needs an explicit Yes. Answering No cancels the dialog, which
        ' leaves FileName empty.
        If IO.File.Exists(dFile.FileName) = True Then e.Cancel = (MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", vbYesNo + vbQuestion) = vbNo)
        If e.Cancel = False Then FileName = dFile.FileName
    End Sub

    Private Sub fProjectT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Template = False
        DTC.Dispose()
        DT.Dispose()
        Dispose()
    End Sub

    Private Sub fProjectT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The constant "1 AS Template" column marks every category for export by default. Export
        ' reads this column to choose which category tabs to create.
        mFunction.GetData(DTC, "SELECT 1 AS Template, Category.* FROM Category", True)
        SetGrid(gDataC, DTC, True)
        ' The parameter rows must be loaded after the category grid is bound, because GetData
        ' reads the current category's ID from gDataC.
        GetData()
        SetGrid(gData, DT, True)

        dFile.InitialDirectory = DesktopPath

        ' Splitter, grid and button positions are all derived from the form height, so a change to
        ' one offset shifts the whole layout.
        sDataC.Height = Me.Height - 55
        sData.Height = sDataC.Height

        gDataC.Height = sDataC.Height - 1
        gData.Height = sDataC.Height - 1

        bGenerate.Top = Me.Height - bSave.Height - 9
        bSave.Top = bGenerate.Top
        bRefresh.Top = bGenerate.Top
        bClose.Top = bGenerate.Top

        sForm.Height = Me.Height + 1
    End Sub

    Private Sub gData_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles gData.BeforeColEdit
        ' A row whose Lock value is true cannot be edited in any column.
        e.Cancel = gData.Columns("Lock").Value
    End Sub

    Private Sub gData_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        Dim S As String
        ' Only grid column index 3 is validated. That is the Column field, given the select order
        ' ID, Lock, Name, Column in GetData.
        If gData.Col <> 3 Then Exit Sub
        ' The letter is stored trimmed and upper-cased. An empty value is accepted, which lets the
        ' user unassign a parameter's column.
        S = Trim(UCase(gData.Columns("Column").Text))
        gData.Columns("Column").Text = S
        If S = "" Then Exit Sub

        ' A parameter may not reuse a letter that the current category already reserves for
        ' station, date, from-depth or to-depth. Export writes those headers into the same sheet
        ' columns.
        If gDataC.Columns("ColumnS").Text = S Or gDataC.Columns("ColumnD").Text = S Or gDataC.Columns("ColumnDpF").Text = S Or gDataC.Columns("ColumnDpT").Text = S Then
            MsgBox("Column '" & S & "' is already used.", vbInformation)
            e.Cancel = True
            Exit Sub
        End If

        For I = 0 To DT.Rows.Count - 1
            ' Duplicates are checked against the other rows of the same category, with the row
            ' itself excluded by the synthetic ID. Under Option Compare Text this comparison
            ' ignores case.
            If DT.Rows(I).Item("Column") = S And DT.Rows(I).Item("ID") <> gData.Columns("ID").Value Then
                MsgBox("Column '" & S & "' is already used.", vbInformation)
                e.Cancel = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        Dim DC As C1.Win.C1TrueDBGrid.C1DataColumn

        ' Delete only clears values when no cell editor is open.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then Exit Sub
        If gData.SelRange = False Then
            ' With no range selected, only the current cell is cleared, and only in columns after
            ' index 1.
            If gData.Col > 1 Then
                gData.Item(gData.Row, gData.Col) = ""
            End If
        Else
            For Each DC In gData.SelectedCols
                ' In a range selection, every selected column except Name is blanked for each
                ' selected row. The selection is then cleared.
                If DC.DataField <> "Name" Then
                    For I = 0 To gData.SelectedRows.Count - 1
                        gData.Item(gData.SelectedRows(I), DC.Caption) = ""
                    Next
                End If
            Next
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub

    Private Sub gDataC_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gDataC.BeforeRowColChange
        ' Before the user leaves the current category, any unsaved parameter edit triggers a save
        ' prompt. The move is never cancelled, so declining the prompt lets RowColChange reload DT
        ' and discard the edits.
        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState = DataRowState.Modified Then
                If MsgBox("You have made modification to parameters column." & vbCrLf & "Do you want to save them?", vbYesNo + vbQuestion) = vbYes Then
                    Save()
                End If
                Exit Sub
            End If
        Next
    End Sub

    Private Sub gDataC_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gDataC.RowColChange
        GetData()
    End Sub

    ''' <summary>
    ''' mProcedure.Enable is called with the same flag as the local controls, so they are switched
    ''' together.
    ''' </summary>
    Sub Enable(ByVal Flag As Boolean)
        mProcedure.Enable(Flag, "")
        gDataC.Enabled = Flag
        gData.Enabled = Flag

        bGenerate.Enabled = Flag
        bSave.Enabled = Flag
        bRefresh.Enabled = Flag
        bClose.Enabled = Flag
    End Sub

    Sub Export()
        On Error GoTo L1
        Dim S As String
        Dim Culture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim DT2 As New DataTable
        Dim app, book, sheet
        ' IT counts the tabs created so far. TC is the total number of progress steps: the three
        ' fixed tabs after Project, plus one per selected category. With two categories selected,
        ' TC = 5, so the fixed tabs report 0, 1/5, 2/5 and 3/5, and the category tabs report 4/5
        ' and 5/5.
        Dim IT As Integer = 3, TC As Integer = 3

        For I = 0 To DTC.Rows.Count - 1
            If DTC.Rows(I).Item("Template") Then TC = TC + 1
        Next
        ' The thread culture is switched to en-US for all the Excel interop calls below. It is
        ' restored at L0 on every exit path.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        app = New Microsoft.Office.Interop.Excel.Application
        book = app.Workbooks.Add
        ' The loop counts down because each deletion shifts the index of the later sheets. Sheet 1
        ' is kept, since a workbook must contain at least one sheet. That leftover sheet is
        ' deleted once all the real tabs exist.
        For I = book.Worksheets.Count To 2 Step -1
            book.Worksheets(I).Delete()
        Next
        My.Application.DoEvents()
        ' DoEvents lets pending UI messages run between steps. Cancel is then checked so the
        ' export can stop at L0 with whatever has been built so far.
        If Cancel Then GoTo L0

        fMain.lStatus.Text = "Creating Tab Project... (press Esc to cancel)"
        fMain.rProgress.Value = 0
        sheet = book.Worksheets.Add(, book.Worksheets(1))
        sheet.Name = "Project"
        sheet.Select()
        sheet.Cells.Select()
        sheet.Cells.Font.Name = "Calibri"
        sheet.Cells.Font.Size = 10
        sheet.Cells.RowHeight = 14.25
        sheet.Cells.Columns.ColumnWidth = 6.43
        sheet.Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        sheet.Rows("1").Font.Bold = True
        sheet.Rows("1").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        sheet.Cells(1, 1) = "Project Name"
        sheet.Cells(1, 2) = "Surface Water Name"
        sheet.Cells(1, 3) = "Project Description"
        sheet.Range("A1:C1").Interior.Color = RGB(149, 179, 215)
        sheet.Columns("A:B").ColumnWidth = 27.86
        sheet.Columns("C").ColumnWidth = 56.43
        sheet.Cells(2, 1).Select()
        '---------------------------------------------------------------------------------------------------------------------------------------
        My.Application.DoEvents()
        If Cancel Then GoTo L0

        fMain.lStatus.Text = "Creating Tab Station... (press Esc to cancel)"
        fMain.rProgress.Value = 1 / TC * fMain.rProgress.Maximum
        ' Each fixed tab is added after the one before it. The resulting order is leftover sheet,
        ' Project, Station, Stratification, Vertical Import.
        sheet = book.Worksheets.Add(, book.Worksheets(2))
        SetWorksheet(sheet, "Station")
        sheet.Cells(1, 1) = "Project Name"
        sheet.Cells(1, 2) = "Station Name"
        sheet.Cells(1, 3) = "X Coordinate"
        sheet.Cells(1, 4) = "Y Coordinate"
        sheet.Cells(1, 5) = "Group"
        sheet.Cells(1, 6) = "Distance"
        sheet.Cells(2, 6) = "miles"
        sheet.Range("A1:F2").Interior.Color = RGB(149, 179, 215)
        sheet.Columns("A:B").ColumnWidth = 20.71
        sheet.Columns("C:D").ColumnWidth = 13.57
        sheet.Columns("E:F").ColumnWidth = 10
        '---------------------------------------------------------------------------------------------------------------------------------------
        My.Application.DoEvents()
        If Cancel Then GoTo L0

        fMain.lStatus.Text = "Creating Tab Stratification... (press Esc to cancel)"
        fMain.rProgress.Value = 2 / TC * fMain.rProgress.Maximum
        sheet = book.Worksheets.Add(, book.Worksheets(3))
        SetWorksheet(sheet, "Stratification")
        sheet.Cells(1, 1) = "Project Name"
        sheet.Cells(1, 2) = "Station Name"
        sheet.Cells(1, 3) = "Date"
        sheet.Cells(1, 4) = "Metalimnion Depth"
        sheet.Cells(2, 4) = "From (m)"
        sheet.Cells(2, 5) = "To (m)"
        sheet.Range("D1:E1").Merge()
        sheet.Range("A1:E2").Interior.Color = RGB(149, 179, 215)
        sheet.Columns("A:B").ColumnWidth = 20.71
        sheet.Columns("C:E").ColumnWidth = 10
        sheet.Columns("C").NumberFormat = "m/d/yyyy"
        '---------------------------------------------------------------------------------------------------------------------------------------
        My.Application.DoEvents()
        If Cancel Then GoTo L0

        fMain.lStatus.Text = "Creating Tab Vertical Import... (press Esc to cancel)"
        fMain.rProgress.Value = 3 / TC * fMain.rProgress.Maximum
        sheet = book.Worksheets.Add(, book.Worksheets(4))
        SetWorksheet(sheet, "Vertical Import")
        sheet.Cells(1, 1) = "Project Name"
        sheet.Cells(1, 2) = "Station Name"
        sheet.Cells(1, 3) = "Date"
        sheet.Cells(1, 4) = "From Depth"
        sheet.Cells(2, 4) = "m"
        sheet.Cells(1, 5) = "To Depth"
        sheet.Cells(2, 5) = "m"
        sheet.Cells(1, 6) = "Category"
        sheet.Cells(2, 6) = "Tab Name"
        sheet.Cells(1, 7) = "Parameter"
        sheet.Cells(1, 8) = "Value"
        sheet.Range("A1:E2").Interior.Color = RGB(149, 179, 215)
        sheet.Range("F1:H2").Interior.Color = RGB(194, 214, 154)
        sheet.Columns("A:B").ColumnWidth = 20.71
        sheet.Columns("C:E").ColumnWidth = 10
        sheet.Columns("F:G").ColumnWidth = 13.57
        sheet.Columns("H").ColumnWidth = 10
        sheet.Columns("C").NumberFormat = "m/d/yyyy"
        '---------------------------------------------------------------------------------------------------------------------------------------
        For I = 0 To DTC.Rows.Count - 1
            If DTC.Rows(I).Item("Template") Then
                IT = IT + 1
                Dim DR As DataRow = DTC.Rows(I)
                My.Application.DoEvents()
                If Cancel Then GoTo L0

                fMain.lStatus.Text = "Creating Tab " & DR.Item("Name") & "... (press Esc to cancel)"
                fMain.rProgress.Value = IT / TC * fMain.rProgress.Maximum
                ' Category tabs are inserted before "Vertical Import", so they appear in the order
                ' the selected categories are read from DTC.
                sheet = book.Worksheets.Add(book.Worksheets("Vertical Import"))
                SetWorksheet(sheet, DR.Item("Name"))
                sheet.Cells(1, 1) = "Project Name"
                sheet.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
                sheet.Columns("A").ColumnWidth = 20.71
                '-----------------------------------------------------------------------------------------------------------------------------------
                S = DR.Item("ColumnS") & ""
                If S <> "" Then
                    sheet.Range(S & 1).Value = "Station Name"
                    sheet.Range(S & 1 & ":" & S & 2).Interior.Color = RGB(149, 179, 215)
                    sheet.Columns(S).ColumnWidth = 20.71
                End If
                '-----------------------------------------------------------------------------------------------------------------------------------
                S = DR.Item("ColumnD") & ""
                If S <> "" Then
                    sheet.Range(S & 1).Value = "Date"
                    sheet.Range(S & 1 & ":" & S & 2).Interior.Color = RGB(149, 179, 215)
                    sheet.Columns(S).ColumnWidth = 10
                    sheet.Columns(S).NumberFormat = "m/d/yyyy"
                End If
                '-----------------------------------------------------------------------------------------------------------------------------------
                S = DR.Item("ColumnDpF") & ""
                If S <> "" Then
                    ' When both depth columns are set, the headers read "From Depth" and "To
                    ' Depth". When only one is set, it is labelled plain "Depth".
                    sheet.Range(S & 1).Value = IIf(DR.Item("ColumnDpT") & "" = "", "", "From ") & "Depth"
                    sheet.Range(S & 2).Value = "m"
                    sheet.Range(S & 1 & ":" & S & 2).Interior.Color = RGB(149, 179, 215)
                    sheet.Columns(S).ColumnWidth = 10
                End If
                '-----------------------------------------------------------------------------------------------------------------------------------
                S = DR.Item("ColumnDpT") & ""
                If S <> "" Then
                    sheet.Range(S & 1).Value = IIf(DR.Item("ColumnDpF") & "" = "", "", "To ") & "Depth"
                    sheet.Range(S & 2).Value = "m"
                    sheet.Range(S & 1 & ":" & S & 2).Interior.Color = RGB(149, 179, 215)
                    sheet.Columns(S).ColumnWidth = 10
                End If
                '-----------------------------------------------------------------------------------------------------------------------------------
                mFunction.GetData(DT2, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & QSQL2(", [Column] FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = " & DR.Item("ID") & " AND Len([Column]) > 0 ORDER BY CategoryD.Name"), False)
                For I2 = 0 To DT2.Rows.Count - 1
                    S = DT2.Rows(I2).Item("Column")
                    ' Each parameter gets its name in row 1 and its unit in row 2, in its assigned
                    ' column, with the green parameter colour.
                    sheet.Range(S & 1).Value = DT2.Rows(I2).Item("Name")
                    sheet.Range(S & 2).Value = DT2.Rows(I2).Item("Unit")
                    sheet.Range(S & 1 & ":" & S & 2).Interior.Color = RGB(194, 214, 154)
                    sheet.Columns(S).AutoFit()
                    ' The width is auto-fitted to its content, then raised to at least 10, or
                    ' padded by 2 if wider. An autofit of 7 gives 10; an autofit of 15 gives 17.
                    sheet.Columns(S).ColumnWidth = IIf(sheet.Columns(S).ColumnWidth < 10, 10, sheet.Columns(S).ColumnWidth + 2)
                    My.Application.DoEvents()
                    If Cancel Then GoTo L0
                Next
                DR = Nothing
            End If
        Next
        My.Application.DoEvents()
        fMain.rProgress.Value = fMain.rProgress.Maximum
        ' The blank leftover sheet from the initial workbook is removed, so Project becomes the
        ' first and selected tab.
        book.Worksheets(1).Delete()
        book.Worksheets(1).Select()
' Every exit path reaches here, including cancellation and errors. The workbook is saved to the
' chosen file even when it is partial, then Excel is quit and the culture is restored.
L0:
        DT2.Dispose()
        If book IsNot Nothing Then book.Close(True, dFile.FileName)
        If app IsNot Nothing Then app.Quit()
        System.Threading.Thread.CurrentThread.CurrentCulture = Culture
        If Cancel = False Then MsgBox("Generating template finished.", vbInformation)
        Exit Sub
L1:
        ' On any error the description is shown and Cancel is set. This routes cleanup through L0
        ' and suppresses the "finished" message.
        MsgBox(Err.Description)
        Cancel = True
        GoTo L0
    End Sub

    Sub GetData()
        ' IDD records which category the loaded rows belong to. Save uses it in its WHERE clause,
        ' so it must match the category whose rows are in DT.
        IDD = Val(gDataC.Columns("ID").Text)
        mFunction.GetData(DT, QSQL2("SELECT 0 AS ID, [Lock], Name, [Column] FROM CategoryD WHERE CategoryID = " & IDD & " ORDER BY [Column]"), False)
        For I = 0 To DT.Rows.Count - 1
            ' ID is a synthetic row index, not a database key. BeforeColUpdate uses it to tell a
            ' row apart from the other rows of the same category.
            DT.Rows(I).Item("ID") = I
        Next
        ' AcceptChanges clears the Modified state that the ID assignments just caused. After this,
        ' only user edits mark rows as modified for the save prompts.
        DT.AcceptChanges()
    End Sub

    Sub Save()
        ConnectionOpen()
        For I As Integer = 0 To DT.Rows.Count - 1
            ' Rows are matched by CategoryID and Name because the grid's ID column does not exist
            ' in the database. Only the Column value of rows edited since the last load or save is
            ' written.
            If DT.Rows(I).RowState = DataRowState.Modified Then ExecuteQuery(QSQL(QSQL2("UPDATE CategoryD SET [Column] = """) & DT.Rows(I).Item("Column") & """ WHERE CategoryID = " & IDD & " AND Name = """ & DT.Rows(I).Item("Name") & """"))
        Next
        ConnectionClose()
        ' After the updates, all rows are marked unchanged, so the save prompts stop firing until
        ' the next edit.
        DT.AcceptChanges()
        gData.Select()
    End Sub

End Class
