Option Compare Text

Imports Microsoft.Office.Interop

Public Class fDataI2

    ''' <summary>
    ''' Collects one row per rejected spreadsheet row during Import: tab name, sheet row number,
    ''' column letter and message. fDataI2_Load defines the columns, and bImport_Click clears the
    ''' table before each run.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' Set by the Esc key in fDataI2_KeyPress and read by Import after every sheet row. Enable and
    ''' the start of Import reset it to False. ErrHandler sets it to True, which also suppresses the
    ''' completion message.
    ''' </summary>
    Dim Cancel As Boolean
    Dim I As Integer, I2 As Long, I3 As Integer

    ''' <summary>
    ''' This call only shows the dialog. The chosen path is taken in dFile_FileOk, which runs only
    ''' when the user confirms a file.
    ''' </summary>
    Private Sub bFile_Click(sender As Object, e As EventArgs) Handles bFile.Click
        dFile.ShowDialog()
    End Sub

    ''' <summary>
    ''' The template path and the tab selection are checked before any Excel or database work
    ''' starts. Enable(False) locks the inputs for the whole run, and Enable(True) unlocks them
    ''' again while also resetting Cancel and the progress bar.
    ''' </summary>
    Private Sub bImport_Click(sender As Object, e As EventArgs) Handles bImport.Click
        If Not System.IO.File.Exists(tFile.Text) Then
            MsgBox("Please select an existing template file.", MsgBoxStyle.Exclamation)
            dFile.ShowDialog()
        Else
            If lsTab.CheckedItems.Count = 0 Then
                MsgBox("Please select data to import.", MsgBoxStyle.Exclamation)
                lsTab.Select()
            Else
                Enable(False)
                ' Removing the previous rows leaves only this run's rejections in the error table.
                DT.Clear()
                Import()
                Enable(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The text box and the tab list are refreshed from the path the user confirmed.
    ''' </summary>
    Private Sub dFile_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dFile.FileOk
        tFile.Text = dFile.FileName
        GetTabs()
    End Sub

    ''' <summary>
    ''' Releases the error table and the form itself once the form is closed.
    ''' </summary>
    Private Sub fDataI2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        DT.Dispose()
        Dispose()
    End Sub

    ''' <summary>
    ''' Chr(27) is the Esc key. The flag only takes effect while Import yields through
    ''' My.Application.DoEvents, which lets this handler run in the middle of the loop.
    ''' </summary>
    Private Sub fDataI2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub

    ''' <summary>
    ''' The column order here matches the four values that Import passes to DT.Rows.Add: tab name,
    ''' sheet row, column letter and message.
    ''' </summary>
    Private Sub fDataI2_Load(sender As Object, e As EventArgs) Handles Me.Load
        DT.Columns.Add("Tab", GetType(String))
        DT.Columns.Add("Row", GetType(Long))
        DT.Columns.Add("Column", GetType(String))
        DT.Columns.Add("Error", GetType(String))
        SetGrid(gData, DT, True)
        dFile.InitialDirectory = DBPath
        bFile.Select()
    End Sub

    ''' <summary>
    ''' Chr(13) is Enter, so typing a path and pressing Enter lists its worksheets without opening
    ''' the dialog.
    ''' </summary>
    Private Sub tFile_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tFile.KeyPress
        If e.KeyChar = Chr(13) Then GetTabs()
    End Sub

    ''' <summary>
    ''' With Flag False, the inputs are disabled and the progress controls are shown; with Flag
    ''' True, the reverse happens. In both cases the status text, the progress value and Cancel are
    ''' reset, so a cancelled run does not carry its flag into the next one.
    ''' </summary>
    Public Sub Enable(Flag As Boolean)
        tFile.Enabled = Flag
        bFile.Enabled = Flag
        bImport.Enabled = Flag
        lsTab.Enabled = Flag
        cLimit.Enabled = Flag
        rProgress.Visible = Not Flag
        rProgressL1.Visible = Not Flag
        rProgressL2.Visible = Not Flag
        ' Yielding here lets the enabled and visible changes repaint before a long import blocks
        ' the UI thread.
        My.Application.DoEvents()
        lStatus.Text = ""
        rProgress.Value = 0
        Cancel = False
    End Sub

    ''' <summary>
    ''' Opens the workbook through Excel only to read its worksheet names into lsTab. The list is
    ''' cleared first, so a missing file leaves it empty.
    ''' </summary>
    Public Sub GetTabs()
        lsTab.Items.Clear()
        If Not System.IO.File.Exists(tFile.Text) Then Exit Sub

        ' The thread culture is saved and switched to en-US while Excel is driven through
        ' late-bound calls. The Finally block restores it, so the rest of the application keeps
        ' the user's culture even if opening the workbook throws.
        Dim Cl As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Dim A As Object = New Excel.Application
        Dim WB As Object = Nothing
        Try
            WB = A.Workbooks.Open(tFile.Text)
            ' Excel worksheet collections are 1-based, so the index runs from 1 to Count.
            For I = 1 To WB.Worksheets.Count
                lsTab.Items.Add(WB.Worksheets(I).Name)
            Next
        Finally
            ' The workbook is closed without saving, and Quit runs on every path, so the Excel
            ' instance is released even when Open throws. WB is checked first because it stays
            ' Nothing if Open fails.
            If WB IsNot Nothing Then WB.Close(False)
            A.Quit()
            WB = Nothing
            A = Nothing

            System.Threading.Thread.CurrentThread.CurrentCulture = Cl
        End Try
    End Sub

    ''' <summary>
    ''' Imports each checked worksheet and picks its handling by sheet name. Project, Station,
    ''' Stratification and Vertical Import have fixed layouts; any other name is treated as a
    ''' category table. Every sheet row is validated; a failing row adds one entry to DT and is
    ''' skipped, and valid rows are inserted. Projects and stations are cached in memory and
    ''' extended as rows are inserted, so a later tab in the same run can refer to names added by an
    ''' earlier one.
    ''' </summary>
    Public Sub Import()
        ' Any runtime error jumps to ErrHandler, which shows the message and then runs the same
        ' cleanup as cancellation, so Excel, temporary tables and the connection are released.
        On Error GoTo ErrHandler

        Dim F, F1, F2, F3, LT, VI As Boolean
        Dim Cl As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim Q, Q3, Q4, Q5, QT, CN As String
        Dim DTProject As New DataTable, DTStation As New DataTable, DTCategory As New DataTable, DTTemp As New DataTable
        ' The category branch fills these arrays from index 1 up to LastCol. Each category sheet
        ' resets LastCol to 0, and entries past LastCol left over from an earlier sheet are never
        ' read because every loop stops at LastCol.
        Dim Q2(0), Cols(0) As String
        ' Hold each mapped parameter's upper and lower limit at the same index as its entries in
        ' Q2 and Cols. A limit of 0 or less switches off that side of the check.
        Dim ParamLimitH(0), ParamLimitL(0) As Double
        Dim A, WB, WS As Object
        Dim LastCol, PID, StepR, VT As Integer
        Dim ID, IDMin, IDMax, J, LastRow As Long
        ' Project IDs are held as Byte, so they range from 0 to 255. The category ID read from the
        ' database is also stored in a Byte.
        Dim ProjID, ProjIDMin, ProjIDMax, CatID As Byte
        Dim StatID, StatIDMin, StatIDMax As Integer
        Dim Q9 As Double

        'reading all projects
        GetData(DTProject, "SELECT ID, Name FROM Project ORDER BY ID", True)
        ' New project IDs first fill the gap below the smallest existing ID, then continue above
        ' the largest. For example, existing IDs 3 to 7 give new IDs 2, then 1, then 8, 9 and so
        ' on. An empty table starts at 1. Stations and category tables use the same scheme.
        If DTProject.Rows.Count = 0 Then
            ProjID = 1
        Else
            ProjIDMin = DTProject.Rows(0).Item("ID")
            ProjIDMax = DTProject.Rows(DTProject.Rows.Count - 1).Item("ID")
            If ProjIDMin > 1 Then
                ProjID = ProjIDMin - 1
            Else
                ProjID = ProjIDMax + 1
            End If
        End If

        'reading all stations
        GetData(DTStation, "SELECT ID, ProjectID, Name FROM Station ORDER BY ID", True)
        ' Stations follow the same gap-then-append ID scheme as projects, but with Integer IDs.
        If DTStation.Rows.Count = 0 Then
            StatID = 1
        Else
            StatIDMin = DTStation.Rows(0).Item("ID")
            StatIDMax = DTStation.Rows(DTStation.Rows.Count - 1).Item("ID")
            If StatIDMin > 1 Then
                StatID = StatIDMin - 1
            Else
                StatID = StatIDMax + 1
            End If
        End If

        ' Set before Excel opens and restored at CancelHandler. Under en-US, IsNumeric and the
        ' text conversion of rounded numbers both use a period as the decimal separator. This
        ' matches the comma-to-period replacement applied to cell text throughout the loop.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        A = New Excel.Application
        WB = A.Workbooks.Open(tFile.Text)

        Cancel = False
        ' The connection stays open across all tabs and is closed only at CancelHandler.
        ConnectionOpen()
        ' Tabs are processed in lsTab's order, which is the workbook order from GetTabs. A Station
        ' row can therefore find its project only if the project already exists in the database or
        ' the Project tab came earlier.
        For I = 0 To lsTab.CheckedItems.Count - 1
            WS = WB.Worksheets(lsTab.CheckedItems(I).ToString())
            My.Application.DoEvents()
            lStatus.Text = "Checking tab " & WS.Name & ", please wait..."
            rProgress.Value = 0

            ' Under Option Compare Text, these Case labels match sheet names regardless of letter
            ' case. For example, a tab named "station" still takes the Station branch.
            Select Case WS.Name
                Case "Project"
                    'looking for an empty row
                    LastRow = 2
                    ' Project rows start at row 2, and the scan stops at the first row whose
                    ' column A shows no text. LastRow is then stepped back to the last filled row:
                    ' names in rows 2 to 4 stop the scan at 5 and leave LastRow at 4. An empty row
                    ' 2 leaves LastRow at 1, so the loop below does not run.
                    Do While WS.Cells(LastRow, 1).Text <> ""
                        LastRow += 1
                    Loop
                    LastRow -= 1

                    My.Application.DoEvents()
                    lStatus.Text = "Importing tab Project... (press Esc to cancel)"

                    For J = 2 To LastRow
                        ' Double quotes are stripped because each value is placed between double
                        ' quotes in the SQL text.
                        Q = Trim(Replace(WS.Cells(J, 1).Value, Chr(34), "")) 'project name

                        'check if a project already exists
                        For I2 = 0 To DTProject.Rows.Count - 1 'search all projects
                            ' Option Compare Text makes this name comparison case-insensitive, so
                            ' "Lake" and "LAKE" count as the same project.
                            If DTProject.Rows(I2).Item("Name") = Q Then
                                DT.Rows.Add("Project", J, "A", "Project already exists")
                                GoTo NextIteration
                            End If
                        Next

                        'put a project with a new ID into DTProject
                        DTProject.Rows.Add(ProjID, Q)

                        'insert a new project into the database (fullname, description)
                        ExecuteQuery("INSERT INTO Project VALUES (" & ProjID & QSQL(", """ & Q & """, """ & _
                                     Trim(Replace(WS.Cells(J, 2).Value, Chr(34), "")) & """, """ & _
                                     Trim(Replace(WS.Cells(J, 3).Value, Chr(34), "")) & """)"))

                        'set project counter
                        ProjID = IIf(ProjID = 1 And ProjID < ProjIDMax, ProjIDMax + 1, IIf(ProjID > 1 And ProjID < ProjIDMin, ProjID - 1, ProjID + 1))
' Both inserted and rejected rows reach this label. Just before it, an inserted row moves the
' project counter downward while it is below the smallest original ID, and jumps to one past the
' largest once it has reached 1.
NextIteration:
                        My.Application.DoEvents()
                        If Cancel Then GoTo CancelHandler
                        ' Progress is the current row scaled against LastRow. For example, row 50
                        ' of 200 with a Maximum of 100 gives 25.
                        rProgress.Value = CInt(J / LastRow * rProgress.Maximum)
                    Next

                ' Station rows start at row 3 and end at the first row with an empty column B.
                ' Column A must name a cached project, and the station name must be new within
                ' that project.
                Case "Station"
                    'looking for an empty row
                    LastRow = 3
                    Do While WS.Cells(LastRow, 2).Text <> ""
                        LastRow += 1
                    Loop
                    LastRow -= 1

                    My.Application.DoEvents()
                    lStatus.Text = "Importing tab Station... (press Esc to cancel)"

                    For J = 3 To LastRow
                        F = False 'check if the project exists
                        For I2 = 0 To DTProject.Rows.Count - 1 'search all projects
                            ' The project is matched by its trimmed name. PID then holds the
                            ' project ID, which the duplicate check and the insert below both use.
                            If DTProject.Rows(I2).Item("Name") = Trim(Replace(WS.Cells(J, 1).Value, Chr(34), "")) Then 'project name
                                PID = DTProject.Rows(I2).Item("ID") 'return project ID
                                F = True
                                Exit For
                            End If
                        Next

                        'if project doesn't exist
                        If Not F Then
                            DT.Rows.Add("Station", J, "A", "Project doesn't exist")
                            GoTo NextIteration2
                        End If

                        Q = Trim(Replace(WS.Cells(J, 2).Value, Chr(34), "")) 'station name

                        'check if a station already exists
                        F = False
                        For I2 = 0 To DTStation.Rows.Count - 1 'search all stations
                            ' A station name may repeat across projects; only the same name under
                            ' the same project is rejected.
                            If DTStation.Rows(I2).Item("Name") = Q And DTStation.Rows(I2).Item("ProjectID") = PID Then
                                DT.Rows.Add("Station", J, "B", "Station already exists")
                                GoTo NextIteration2
                            End If
                        Next

                        'insert a new station into the database
                        Q4 = "INSERT INTO Station VALUES (" & StatID & ", " & PID & ", """ & Q & """"
                        ' Columns 3 to 6 follow the station name. Column 5 is inserted as quoted
                        ' text. The other three must be numeric or empty, and column 6 must also
                        ' not be negative. Chr(I2 + 64) turns the index into its column letter, so
                        ' 4 becomes "D".
                        For I2 = 3 To 6
                            If I2 = 5 Then
                                Q4 &= ", """ & Trim(Replace(WS.Cells(J, I2).Value, Chr(34), "")) & """"
                            Else
                                ' Commas become periods before IsNumeric, so values typed with a
                                ' comma decimal separator are accepted; for example, "12,5"
                                ' becomes 12.5.
                                Q5 = Trim(Replace(WS.Cells(J, I2).Value, ",", "."))
                                If Q5 <> "" And Not IsNumeric(Q5) Then
                                    DT.Rows.Add("Station", J, Chr(I2 + 64), "Invalid value")
                                    GoTo NextIteration2
                                ElseIf I2 > 4 And Val(Q5) < 0 Then
                                    DT.Rows.Add("Station", J, Chr(I2 + 64), "Negative value")
                                    GoTo NextIteration2
                                End If

                                ' An empty cell is written as SQL Null instead of being rejected.
                                Q4 &= ", " & IIf(Q5 = "", "Null", Q5) 'value can be empty
                            End If
                        Next

                        'put a station with a new ID into DTStation
                        DTStation.Rows.Add(StatID, PID, Q)

                        ' A trailing Null fills the table's final column, which the sheet does not
                        ' supply.
                        ExecuteQuery(QSQL(Q4) & ", Null)")

                        'set station counter
                        StatID = IIf(StatID = 1 And StatID < StatIDMax, StatIDMax + 1, IIf(StatID > 1 And StatID < StatIDMin, StatID - 1, StatID + 1))
' Rejected rows jump here as well, so progress and cancellation are still handled for them.
NextIteration2:
                        My.Application.DoEvents()
                        If Cancel Then GoTo CancelHandler
                        rProgress.Value = CInt(J / LastRow * rProgress.Maximum)
                    Next

                ' Writes Metalimnion records with the project (A), station (B), date (C) and two
                ' non-negative depths (D, E). A row is rejected if its station already has a
                ' record for that date.
                Case "Stratification"
                    'looking for an empty row
                    LastRow = 3
                    Do While WS.Cells(LastRow, 2).Text <> ""
                        LastRow += 1
                    Loop
                    LastRow -= 1

                    ' StepR is the row interval at which the loop yields to the UI. Cancel is
                    ' checked on every row, but Esc is only noticed after one of these yields.
                    StepR = StepProgress(rProgress, LastRow)

                    My.Application.DoEvents()
                    lStatus.Text = "Importing tab Stratification... (press Esc to cancel)"

                    For J = 3 To LastRow
                        F = False
                        Q4 = "INSERT INTO Metalimnion VALUES("
                        For I2 = 0 To DTProject.Rows.Count - 1
                            If DTProject.Rows(I2).Item("Name") = Trim(Replace(WS.Cells(J, 1).Value, Chr(34), "")) Then
                                PID = DTProject.Rows(I2).Item("ID") 'projectID
                                Q4 &= PID
                                F = True
                                Exit For
                            End If
                        Next

                        If Not F Then
                            DT.Rows.Add("Stratification", J, "A", "Project doesn't exist")
                            GoTo NextIteration3
                        End If

                        F = False
                        ' The station lookup requires both the name and the project found above to
                        ' match.
                        For I2 = 0 To DTStation.Rows.Count - 1
                            If DTStation.Rows(I2).Item("Name") = Trim(Replace(WS.Cells(J, 2).Value, Chr(34), "")) And _
                                DTStation.Rows(I2).Item("ProjectID") = PID Then
                                Q4 &= ", " & DTStation.Rows(I2).Item("ID") 'stationID
                                F = True
                                Exit For
                            End If
                        Next
                        If Not F Then
                            DT.Rows.Add("Stratification", J, "B", "Station doesn't exist")
                            GoTo NextIteration3
                        End If

                        ' Dates are validated as text in the current en-US culture before DateToS
                        ' formats them for the query.
                        If IsDate(Trim(WS.Cells(J, 3).Value)) Then
                            Q4 = Q4 & "," & DateToS(Trim(WS.Cells(J, 3).Value)) 'date
                        Else
                            DT.Rows.Add("Stratification", J, "C", "Invalid / empty date")
                            GoTo NextIteration3
                        End If

                        ' This reads DTStation.Rows(I2) after the lookup loop has ended. It is the
                        ' matched station only because Exit For left I2 on that row.
                        GetData(DTTemp, "SELECT * FROM Metalimnion WHERE StationID = " & DTStation.Rows(I2).Item("ID") & QSQL2(" AND [Date] =") & _
                                DateToS(Trim(WS.Cells(J, 3).Value)), True)
                        If DTTemp.Rows.Count > 0 Then
                            DT.Rows.Add("Stratification", J, "C", "Data already exists")
                            GoTo NextIteration3
                        End If

                        ' Each depth must be present and non-negative. Values are appended to Q4
                        ' in the table's column order: project, station, date, depth from, depth
                        ' to.
                        Q = Trim(Replace(WS.Cells(J, 4).Value, ",", "."))
                        If Not IsNumeric(Q) Then
                            DT.Rows.Add("Stratification", J, "D", "Invalid / empty depth")
                            GoTo NextIteration3
                        ElseIf Val(Q) < 0 Then
                            DT.Rows.Add("Stratification", J, "D", "Negative depth")
                            GoTo NextIteration3
                        Else
                            Q4 = Q4 & "," & Q 'depthF
                        End If

                        Q = Trim(Replace(WS.Cells(J, 5).Value, ",", "."))
                        If Not IsNumeric(Q) Then
                            DT.Rows.Add("Stratification", J, "E", "Invalid / empty depth")
                            GoTo NextIteration3
                        ElseIf Val(Q) < 0 Then
                            DT.Rows.Add("Stratification", J, "E", "Negative depth")
                            GoTo NextIteration3
                        Else
                            Q4 = Q4 & "," & Q 'depthT
                            ' The insert runs only once every field in the row has passed.
                            ExecuteQuery(Q4 & ")")
                        End If
NextIteration3:
                        ' Yielding only every StepR rows keeps the UI responsive without paying
                        ' for DoEvents on each row.
                        If J Mod StepR = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo CancelHandler
                        rProgress.Value = CInt(J / LastRow * rProgress.Maximum)
                    Next

                ' Each row holds one measurement: project (A), station (B), date (C), depths (D,
                ' E), category (F), parameter (G) and value (H). Values are first gathered into
                ' one temporary table per category, merging rows that share the same keys. They
                ' are copied into the real tables only after the whole sheet has been read.
                Case "Vertical Import"
                    ' DTTemp is reset and reshaped to track, for each category, its name, the
                    ' original ID range and the next ID. Row N of DTTemp belongs to the temporary
                    ' table named ~Temp followed by N.
                    DTTemp.Reset()
                    ' VI marks that temporary tables may exist. VT counts the tables already
                    ' copied and dropped, so CancelHandler drops only the remaining ones.
                    VI = True
                    VT = 0

                    DTTemp.Columns.Add("Name", GetType(String))
                    DTTemp.Columns.Add("IDMin", GetType(Long))
                    DTTemp.Columns.Add("IDMax", GetType(Long))
                    DTTemp.Columns.Add("ID", GetType(Long))

                    'looking for an empty row
                    LastRow = 3
                    ' The sheet ends at the first row where both column A and column H are empty.
                    Do Until WS.Cells(LastRow, 1).Text = "" And WS.Cells(LastRow, 8).Text = ""
                        LastRow += 1
                    Loop
                    LastRow -= 1

                    StepR = StepProgress(rProgress, LastRow)

                    My.Application.DoEvents()
                    lStatus.Text = "Processing tab Vertical Import... (press Esc to cancel)"

                    For J = 3 To LastRow
                        Q = Trim(Replace(WS.Cells(J, 8).Value, ",", "."))
                        ' A leading "<" is removed from the number and stored as a separate flag.
                        ' For example, "<0,05" becomes "0.05" with LT True.
                        LT = (Mid(Q, 1, 1) = "<")
                        Q5 = Mid(Q, IIf(LT, 2, 1))

                        If Not IsNumeric(Q5) Then
                            DT.Rows.Add("Vertical Import", J, "H", "Invalid / empty value")
                            GoTo NextIteration4
                        ElseIf Val(Q5) < 0 Then
                            DT.Rows.Add("Vertical Import", J, "H", "Negative value")
                            GoTo NextIteration4
                        Else
                            ' Values are rounded to four decimals, so 1.234567 becomes 1.2346.
                            ' Converting back to text under en-US gives a period separator.
                            Q5 = Trim(Replace(Math.Round(Val(Q5), 4), ",", "."))
                        End If

                        Q4 = Trim(Replace(WS.Cells(J, 6).Value, Chr(34), "")) 'category name
                        ' Looks up the category by name. When DBType is 2, both sides are
                        ' lowercased so the match ignores case; otherwise the comparison is left
                        ' to the database.
                        GetData(DTCategory, QSQL("SELECT * FROM Category WHERE " & IIf(DBType = 2, "Lower(Name) = """ & LCase(Q4), "Name = """ & Q4) & """"), True)
                        If DTCategory.Rows.Count = 0 Then
                            DT.Rows.Add("Vertical Import", J, "F", "Category doesn't exist")
                            GoTo NextIteration4
                        End If

                        CatID = DTCategory.Rows(0).Item("ID") 'categoryID
                        ' The stored spelling replaces the sheet text, so later table and column
                        ' names use the database's form.
                        Q4 = DTCategory.Rows(0).Item("Name") 'categoryName
                        ' Appending "" turns a DBNull mapping into an empty string, so a category
                        ' without a station, date or depth column is not keyed on it. F3 requires
                        ' both depth columns.
                        F1 = (DTCategory.Rows(0).Item("ColumnS") & "" <> "") 'station column
                        F2 = (DTCategory.Rows(0).Item("ColumnD") & "" <> "") 'date column
                        F3 = (DTCategory.Rows(0).Item("ColumnDpF") & "" <> "" And DTCategory.Rows(0).Item("ColumnDpT") & "" <> "") 'depth columns

                        Q3 = Trim(Replace(WS.Cells(J, 7).Value, Chr(34), "")) 'parameter name
                        ' The parameter must belong to the category found above and is matched
                        ' with the same case rule.
                        GetData(DTCategory, QSQL("SELECT * FROM CategoryD WHERE " & IIf(DBType = 2, "Lower(Name) = """ & LCase(Q3), "Name = """ & Q3) & """ AND CategoryID = " & CatID), True)
                        If DTCategory.Rows.Count = 0 Then
                            DT.Rows.Add("Vertical Import", J, "G", "Parameter doesn't exist")
                            GoTo NextIteration4
                        End If
                        Q3 = DTCategory.Rows(0).Item("Name") 'paramName

                        If cLimit.Checked Then
                            ' A "<" value is halved before the limit check, so "<0.4" is tested as
                            ' 0.2. Only positive limits are applied.
                            Q9 = IIf(LT, Val(Q5) / 2, Val(Q5))
                            If (DTCategory.Rows(0).Item("LimitL") > 0 And Q9 < DTCategory.Rows(0).Item("LimitL")) Or _
                                (DTCategory.Rows(0).Item("LimitH") > 0 And Q9 > DTCategory.Rows(0).Item("LimitH")) Then
                                DT.Rows.Add("Vertical Import", J, "H", "Value outside limit")
                                GoTo NextIteration4
                            End If
                        End If

                        'looking for projectID
                        F = False
                        For I2 = 0 To DTProject.Rows.Count - 1
                            If DTProject.Rows(I2).Item("Name") = Trim(Replace(WS.Cells(J, 1).Value, Chr(34), "")) Then
                                PID = DTProject.Rows(I2).Item("ID")
                                F = True
                                Exit For
                            End If
                        Next

                        If Not F Then
                            DT.Rows.Add("Vertical Import", J, "A", "Project doesn't exist")
                            GoTo NextIteration4
                        End If

                        'looking for stationID
                        If F1 Then
                            F = False
                            For I2 = 0 To DTStation.Rows.Count - 1
                                If DTStation.Rows(I2).Item("Name") = Trim(Replace(WS.Cells(J, 2).Value, Chr(34), "")) _
                                    And DTStation.Rows(I2).Item("ProjectID") = PID Then
                                    ' PID is reused from here on: it now holds the station ID. The
                                    ' temporary-table lookup and insert write PID into StationID
                                    ' when F1 is set, and into ProjectID otherwise.
                                    PID = DTStation.Rows(I2).Item("ID")
                                    F = True
                                    Exit For
                                End If
                            Next
                            If Not F Then
                                DT.Rows.Add("Vertical Import", J, "B", "Station doesn't exist")
                                GoTo NextIteration4
                            End If
                        End If

                        ' The date and depths are checked only when the category maps those
                        ' columns, and only then are they written into the record.
                        If F2 And Not IsDate(Trim(WS.Cells(J, 3).Value)) Then
                            DT.Rows.Add("Vertical Import", J, "C", "Invalid / empty date")
                            GoTo NextIteration4
                        End If

                        If F3 Then
                            Q = Trim(Replace(WS.Cells(J, 4).Value, ",", ".")) 'depthF
                            If Not IsNumeric(Q) Then
                                DT.Rows.Add("Vertical Import", J, "D", "Invalid / empty depth")
                                GoTo NextIteration4
                            ElseIf Val(Q) < 0 Then
                                DT.Rows.Add("Vertical Import", J, "D", "Negative depth")
                                GoTo NextIteration4
                            End If
                            Q = Trim(Replace(WS.Cells(J, 5).Value, ",", ".")) 'depthT
                            If Not IsNumeric(Q) Then
                                DT.Rows.Add("Vertical Import", J, "E", "Invalid / empty depth")
                                GoTo NextIteration4
                            ElseIf Val(Q) < 0 Then
                                DT.Rows.Add("Vertical Import", J, "E", "Negative depth")
                                GoTo NextIteration4
                            End If
                        End If

                        ' F starts as True, meaning no temporary table exists yet for this
                        ' category. LastCol is reused as the index into DTTemp and as the suffix
                        ' of the matching ~Temp table.
                        F = True
                        For LastCol = 0 To DTTemp.Rows.Count - 1 'looking for the category's temp table
                            If DTTemp.Rows(LastCol).Item("Name") = Q4 Then
                                F = False
                                Exit For
                            End If
                        Next

                        ' This is the first value for this category in the run. Its next ID is
                        ' computed from the real table with the same gap-then-append scheme as
                        ' projects, and an empty temporary table is created.
                        If F Then
                            LastCol = DTTemp.Rows.Count
                            IDMin = 0
                            IDMax = 0
                            GetData(DTCategory, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" & QSign(Q4), True)
                            If IsDBNull(DTCategory.Rows(0).Item("IDMax")) Then
                                ID = 1
                            Else
                                IDMin = DTCategory.Rows(0).Item("IDMin")
                                IDMax = DTCategory.Rows(0).Item("IDMax")
                                If IDMin > 1 Then
                                    ID = IDMin - 1
                                Else
                                    ID = IDMax + 1
                                End If
                            End If
                            ' When DBType is 0, the structure is copied with SELECT INTO and an
                            ' always-false filter. Otherwise the CREATE TABLE statement is built
                            ' by hand, with column types chosen by DBType.
                            If DBType = 0 Then
                                ExecuteQuery("SELECT * INTO [~Temp" & LastCol & "] FROM [" & Q4 & "] WHERE False")  '~Temp is tempTable
                            Else
                                QT = "CREATE TABLE [~Temp" & LastCol & "] (" & IIf(DBType = 1, "ID int, ProjectID tinyint, StationID smallint", "ID number, ProjectID number(3), StationID number(5)") & ", [Date] date, DepthF real, DepthT real"
                                GetData(DTCategory, QSQL2("SELECT * FROM [" & Q4 & "] WHERE 1 = 2"), True)
                                ' Real-table columns from index 6 onward are read in pairs, a
                                ' value followed by its "<" flag. The first six columns are taken
                                ' to be the fixed ones written above. For example, a table with 10
                                ' columns yields the pairs at 6 and 8.
                                For I3 = 6 To DTCategory.Columns.Count - 2 Step 2
                                    CN = DTCategory.Columns(I3).ColumnName
                                    ' Each flag column defaults to 0 and cannot be null, so a
                                    ' record that only received other parameters still has a false
                                    ' flag.
                                    QT &= IIf(DBType = 1, ", [" & CN & "] float, [" & CN & "<] bit NOT Null CONSTRAINT [DF_VI_~Temp" & LastCol & "_" & CN & "] DEFAULT 0", _
                                              ", """ & CN & """ float, """ & CN & "<"" number(1) DEFAULT 0 NOT Null")
                                Next
                                ExecuteQuery(QSQL2(QT) & ")")
                            End If
                            ' The row is added at index LastCol, which equals the temporary
                            ' table's suffix.
                            DTTemp.Rows.Add(Q4, IDMin, IDMax, ID)
                        Else 'if exists then find the row to fill
                            ' For a category already in use, the code looks for the newest
                            ' temporary record with the same station or project, date and depths
                            ' whose column for this parameter is still Null, and fills it in
                            ' place. So two different parameters on separate sheet rows for the
                            ' same key end up in one record, while a repeated parameter starts a
                            ' new record.
                            GetData(DTCategory, QSQL2("SELECT * FROM [~Temp" & LastCol & "] WHERE " & IIf(F1, "StationID = ", "ProjectID = ") & PID & _
                                    IIf(F2, " AND [Date] =" & DateToS(Trim(WS.Cells(J, 3).Value)), "") & _
                                    IIf(F3, " AND DepthF = " & Trim(Replace(WS.Cells(J, 4).Value, ",", ".")) & " AND DepthT = " & Trim(Replace(WS.Cells(J, 5).Value, ",", ".")), "") & _
                                    " AND [" & Q3 & "] IS Null ORDER BY ID DESC"), True)
                            If DTCategory.Rows.Count > 0 Then
                                ExecuteQuery(QSQL2("UPDATE [~Temp" & LastCol & "] SET [" & Q3 & "] = " & Q5 & ", [" & Q3 & "<] = ") & IIf(DBType = 0, LT, IIf(LT, 1, 0)) & " WHERE ID = " & DTCategory.Rows(0).Item("ID"))
                                GoTo NextIteration4
                            End If
                        End If
                        ' Otherwise a new record is inserted with the category's next ID and only
                        ' the key columns this category uses. The flag is written as a Boolean
                        ' literal when DBType is 0, and as 1 or 0 otherwise.
                        ExecuteQuery(QSQL2("INSERT INTO [~Temp" & LastCol & "] (ID, " & IIf(F1, "StationID", "ProjectID") & IIf(F2, ", [Date]", "") & IIf(F3, ", DepthF, DepthT", "") & ", [" & Q3 & "], [" & Q3 & "<]) VALUES (") & _
                                     DTTemp.Rows(LastCol).Item("ID") & ", " & PID & _
                                     IIf(F2, "," & DateToS(Trim(WS.Cells(J, 3).Value)), "") & _
                                     IIf(F3, ", " & Trim(Replace(WS.Cells(J, 4).Value, ",", ".")) & ", " & Trim(Replace(WS.Cells(J, 5).Value, ",", ".")), "") & _
                                     ", " & Q5 & ", " & IIf(DBType = 0, LT, IIf(LT, 1, 0)) & ")")
                        With DTTemp.Rows(LastCol)
                            ' Advances this category's ID with the same rule as projects, using
                            ' the range stored in the DTTemp row.
                            .Item("ID") = IIf(.Item("ID") = 1 And .Item("ID") < .Item("IDMax"), .Item("IDMax") + 1, IIf(.Item("ID") > 1 And .Item("ID") < .Item("IDMin"), .Item("ID") - 1, .Item("ID") + 1))
                        End With
NextIteration4:
                        If J Mod StepR = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo CancelHandler
                        rProgress.Value = CInt(J / LastRow * rProgress.Maximum)
                    Next

                    My.Application.DoEvents()
                    lStatus.Text = "Importing tab Vertical Import... (press Esc to cancel)"
                    rProgress.Value = 0

                    ' Second pass: each temporary table is appended to its real table and then
                    ' dropped. INSERT ... SELECT * depends on the temporary columns being in the
                    ' real table's order. VT is advanced after each drop, so a cancel here leaves
                    ' only unprocessed tables for CancelHandler.
                    For J = 0 To DTTemp.Rows.Count - 1 'from tempTable
                        ExecuteQuery(QSQL2("INSERT INTO [" & DTTemp.Rows(J).Item("Name") & "] SELECT * FROM [~Temp" & J & "]")) 'from tempTable to mainTable
                        ExecuteQuery("DROP TABLE" & QSign("~Temp" & J))
                        VT = J + 1
                        My.Application.DoEvents()
                        If Cancel Then GoTo CancelHandler
                        rProgress.Value = CInt((J + 1) / DTTemp.Rows.Count * rProgress.Maximum)
                    Next
                    ' Every temporary table has been dropped, so CancelHandler has nothing left to
                    ' drop for this tab.
                    VI = False

                ' Any other tab name is looked up as a category. A tab without a matching
                ' category, or whose category maps no sheet columns, is skipped without adding an
                ' error row.
                Case Else 'param
                    LastCol = 0
                    GetData(DTCategory, QSQL("SELECT ID, * FROM Category WHERE Name = """ & Replace(WS.Name, Chr(34), "") & """"), True)
                    If DTCategory.Rows.Count = 0 Then Continue For

                    With DTCategory.Rows(0)
                        ' PID holds the category ID only until the CategoryD query; inside the row
                        ' loop it is reused for the project ID.
                        PID = .Item("ID")
                        F1 = (.Item("ColumnS") & "" <> "")
                        F2 = (.Item("ColumnD") & "" <> "")
                        F3 = (.Item("ColumnDpF") & "" <> "" And .Item("ColumnDpT") & "" <> "")

                        ' Q2 receives the database column name and Cols the sheet column letter at
                        ' the same index. The order is station, date, depth from, depth to, then
                        ' parameters.
                        If F1 Then
                            LastCol += 1
                            ReDim Preserve Q2(LastCol), Cols(LastCol)
                            Q2(LastCol) = "StationID"
                            Cols(LastCol) = .Item("ColumnS")
                        End If

                        If F2 Then
                            LastCol += 1
                            ReDim Preserve Q2(LastCol), Cols(LastCol)
                            Q2(LastCol) = "Date"
                            Cols(LastCol) = .Item("ColumnD")
                        End If

                        If F3 Then
                            LastCol += 1
                            ReDim Preserve Q2(LastCol), Cols(LastCol)
                            Q2(LastCol) = "DepthF"
                            Cols(LastCol) = .Item("ColumnDpF")
                            LastCol += 1
                            ReDim Preserve Q2(LastCol), Cols(LastCol)
                            Q2(LastCol) = "DepthT"
                            Cols(LastCol) = .Item("ColumnDpT")
                        End If
                    End With

                    GetData(DTCategory, QSQL2("SELECT Name, [Column], LimitH, LimitL FROM CategoryD WHERE CategoryID = " & PID), True)
                    For I2 = 0 To DTCategory.Rows.Count - 1
                        With DTCategory.Rows(I2)
                            If .Item("Column") <> "" Then
                                LastCol += 1
                                ' The limit arrays are resized only here. ReDim Preserve sizes
                                ' them to LastCol, so they also cover the lower indexes used by
                                ' key columns.
                                ReDim Preserve Q2(LastCol), Cols(LastCol), ParamLimitH(LastCol), ParamLimitL(LastCol)
                                Q2(LastCol) = .Item("Name")
                                Cols(LastCol) = .Item("Column")
                                ParamLimitH(LastCol) = .Item("LimitH")
                                ParamLimitL(LastCol) = .Item("LimitL")
                            End If
                        End With
                    Next

                    If LastCol = 0 Then Continue For

                    ' The starting ID uses the same gap-then-append scheme as projects, computed
                    ' over the category's own table.
                    GetData(DTCategory, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" & QSign(WS.Name), True)

                    With DTCategory.Rows(0)
                        If IsDBNull(.Item("IDMax")) Then
                            ID = 1
                        Else
                            IDMin = .Item("IDMin")
                            IDMax = .Item("IDMax")
                            If IDMin > 1 Then
                                ID = IDMin - 1
                            Else
                                ID = IDMax + 1
                            End If
                        End If
                    End With

                    'looking for an empty row
                    LastRow = 3
                    ' A row counts as filled if any mapped column has text. LastRow advances past
                    ' every row it checks, so after the first empty row it sits two beyond the
                    ' last filled one. For example, rows 3 to 5 filled end with LastRow 7, which
                    ' is then reduced to 5.
                    Do
                        F = False
                        For I2 = 1 To LastCol
                            If WS.Range(Cols(I2) & LastRow).Text <> "" Then
                                F = True
                                Exit For
                            End If
                        Next
                        LastRow += 1
                    Loop While F
                    LastRow -= 2

                    ' The column list starts with ID, then StationID or ProjectID, then the mapped
                    ' columns in Q2 order, with each parameter expanding to its value and "<" flag
                    ' columns. With a station column the loop starts at 2, because Q2(1) is
                    ' StationID and is already written.
                    Q4 = "INSERT INTO [" & WS.Name & "] (ID, " & IIf(F1, "StationID", "ProjectID")
                    For I2 = IIf(F1, 2, 1) To LastCol
                        Q4 &= ", " & IIf(Q2(I2) = "Date", "[Date]", IIf(Q2(I2) = "DepthF" Or Q2(I2) = "DepthT", Q2(I2), "[" & Q2(I2) & "], [" & Q2(I2) & "<]"))
                    Next
                    Q4 = QSQL2(Q4)

                    My.Application.DoEvents()
                    lStatus.Text = "Importing tab " & WS.Name & "... (press Esc to cancel)"
                    StepR = StepProgress(rProgress, LastRow)
                    For J = 3 To LastRow
                        F = False
                        For I2 = 0 To DTProject.Rows.Count - 1
                            If DTProject.Rows(I2).Item("Name") = Trim(Replace(WS.Cells(J, 1).Value, Chr(34), "")) Then
                                PID = DTProject.Rows(I2).Item("ID")
                                F = True
                                Exit For
                            End If
                        Next
                        If Not F Then
                            DT.Rows.Add(WS.Name, J, "A", "Project doesn't exist")
                            GoTo NextIteration5
                        End If

                        ' The values start with ID and, for categories without a station column,
                        ' the project ID, in the same order as the column list in Q4.
                        Q3 = ID & IIf(F1, "", ", " & PID)
                        For I2 = 1 To LastCol
                            Select Case Q2(I2)
                                Case "StationID"
                                    F = False
                                    For I3 = 0 To DTStation.Rows.Count - 1
                                        ' Stations are matched by name within the project found
                                        ' for this row.
                                        If DTStation.Rows(I3).Item("Name") = Trim(Replace(WS.Range(Cols(I2) & J).Value, Chr(34), "")) _
                                            And DTStation.Rows(I3).Item("ProjectID") = PID Then
                                            Q3 &= ", " & DTStation.Rows(I3).Item("ID")
                                            F = True
                                            Exit For
                                        End If
                                    Next
                                    If Not F Then
                                        DT.Rows.Add(WS.Name, J, Cols(I2), "Station doesn't exist")
                                        GoTo NextIteration5
                                    End If
                                Case "Date"
                                    If Not IsDate(Trim(WS.Range(Cols(I2) & J).Value)) Then
                                        DT.Rows.Add(WS.Name, J, Cols(I2), "Invalid / empty date")
                                        GoTo NextIteration5
                                    End If
                                    Q3 = Q3 & "," & DateToS(Trim(WS.Range(Cols(I2) & J).Value))
                                Case "DepthF", "DepthT"
                                    Q = Trim(Replace(WS.Range(Cols(I2) & J).Value, ",", "."))
                                    If Not IsNumeric(Q) Then
                                        DT.Rows.Add(WS.Name, J, Cols(I2), "Invalid / empty depth")
                                        GoTo NextIteration5
                                    ElseIf Val(Q) < 0 Then
                                        DT.Rows.Add(WS.Name, J, Cols(I2), "Negative depth")
                                        GoTo NextIteration5
                                    End If
                                    Q3 = Q3 & ", " & Q
                                Case Else
                                    Q = Trim(Replace(WS.Range(Cols(I2) & J).Value, ",", "."))
                                    LT = (Mid(Q, 1, 1) = "<")
                                    Q5 = Mid(Q, IIf(LT, 2, 1))
                                    ' An empty parameter cell is allowed and stored as Null with a
                                    ' 0 flag. Val of empty text is 0, so an empty cell never
                                    ' counts as negative.
                                    If Q <> "" And Not IsNumeric(Q5) Then
                                        DT.Rows.Add(WS.Name, J, Cols(I2), "Invalid value")
                                        GoTo NextIteration5
                                    ElseIf Val(Q5) < 0 Then
                                        DT.Rows.Add(WS.Name, J, Cols(I2), "Negative value")
                                        GoTo NextIteration5
                                    End If

                                    Q5 = Replace(Math.Round(Val(Q5), 4), ",", ".")
                                    ' Limits apply only to non-empty values, with a "<" value
                                    ' halved first, as in Vertical Import.
                                    If Q <> "" And cLimit.Checked Then
                                        Q9 = IIf(LT, Val(Q5) / 2, Val(Q5))
                                        If (ParamLimitL(I2) > 0 And Q9 < ParamLimitL(I2)) Or _
                                            (ParamLimitH(I2) > 0 And Q9 > ParamLimitH(I2)) Then
                                            DT.Rows.Add(WS.Name, J, Cols(I2), "Value outside limit")
                                            GoTo NextIteration5
                                        End If
                                    End If

                                    Q3 &= ", " & IIf(Q = "", "Null, 0", Q5 & ", " & IIf(DBType = 0, LT, IIf(LT, 1, 0)))
                            End Select
                        Next
                        ' One insert per sheet row. The ID advances only after a successful
                        ' insert, so rejected rows use up no ID.
                        ExecuteQuery(Q4 & ") VALUES (" & Q3 & ")")
                        ID = IIf(ID = 1 And ID < IDMax, IDMax + 1, IIf(ID > 1 And ID < IDMin, ID - 1, ID + 1))
NextIteration5:
                        If J Mod StepR = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo CancelHandler
                        rProgress.Value = CInt(J / LastRow * rProgress.Maximum)
                    Next
            End Select
        Next

' Reached on normal completion as well as after cancellation and errors. Everything below releases
' the run's resources in all three cases.
CancelHandler:
        If VI Then
            ' Drops only the temporary tables not yet copied, from index VT upward.
            For J = VT To DTTemp.Rows.Count - 1
                ExecuteQuery("DROP TABLE" & QSign("~Temp" & J))
            Next
        End If
        ' Closes the connection opened before the tab loop.
        ConnectionClose()
        DTTemp.Dispose()
        DTCategory.Dispose()
        DTStation.Dispose()
        DTProject.Dispose()

        ' The workbook is closed without saving and Excel is quit on every exit path, so no Excel
        ' instance is left running.
        If WB IsNot Nothing Then WB.Close(False)
        If A IsNot Nothing Then A.Quit()
        WS = Nothing
        WB = Nothing
        A = Nothing

        ' Restores the culture saved at the start of the method.
        System.Threading.Thread.CurrentThread.CurrentCulture = Cl
        ' No completion message appears after Esc or an error, because both leave Cancel True.
        If Not Cancel Then
            MsgBox("Import data finished.", MsgBoxStyle.Information)
        End If
        Exit Sub
ErrHandler:
        ' Shows the error text, then sets Cancel so the cleanup runs without the completion
        ' message.
        MsgBox(Err.Description)
        Cancel = True
        GoTo CancelHandler
    End Sub
End Class
