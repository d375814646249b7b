' Exports chosen data from the project database into an Excel workbook. On load, the form fills a
' checked list with three fixed entries plus the name of every Category row, and a tree with
' projects and their stations. The export button checks the target file, locks the inputs through
' Enable, and runs Export. Export builds one worksheet per checked item, in list order, through
' Excel automation, and filters Stratification and category rows by the checked tree nodes and an
' optional date range. Option Compare Text makes the string comparisons here case-insensitive,
' including the Select Case on list item names.
Option Compare Text
Public Class fDataE
    ''' <summary>
    ''' DT is reused by Load and by every section of Export, so each GetData call replaces what the
    ''' previous one left in it.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' Cancel is set by the Esc key handler and polled by Export after DoEvents; I, I2 and I3 are
    ''' form-level loop counters used by Export's nested loops.
    ''' </summary>
    Dim Cancel As Boolean, I, I2, I3 As Integer

    Private Sub bFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFile.Click
        ' Suggests a file name built from DBName by replacing ".MDB" case-insensitively, so
        ' "Lake.mdb" becomes "Lake Export File".
        Me.dFile.FileName = Replace(DBName, ".MDB", " Export File", , , CompareMethod.Text)
        Me.dFile.ShowDialog()
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If Me.tFile.Text = "" Then
            ' With no target file chosen, the dialog opens and the sub exits; dFile_FileOk fills
            ' tFile, so the user must press Export again.
            MsgBox("Please select export file.", MsgBoxStyle.Exclamation) : Me.dFile.FileName = Replace(DBName, ".MDB", " Export File", , , CompareMethod.Text) : Me.dFile.ShowDialog() : Exit Sub
        ElseIf Me.lsTab.CheckedItems.Count = 0 Then
            MsgBox("Please select data to export.", MsgBoxStyle.Exclamation) : Me.lsTab.Select() : Exit Sub
        ElseIf IO.File.Exists(Me.tFile.Text) Then
            If MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Me.dFile.FileName = Replace(DBName, ".MDB", " Export File", , , CompareMethod.Text) : Me.dFile.ShowDialog() : Exit Sub
            Else : IO.File.Delete(Me.tFile.Text)
            End If
        End If
        ' Export runs on the UI thread and stays responsive only through DoEvents; Enable(False)
        ' locks the inputs and shows the progress controls meanwhile, and Enable(True) restores
        ' them.
        Enable(False)
        Export()
        Enable(True)
    End Sub

    Private Sub dFile_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dFile.FileOk
        If IO.File.Exists(Me.dFile.FileName) Then
            ' Answering No sets e.Cancel, which keeps the dialog open so another name can be
            ' picked; answering Yes deletes the file right away, before any export starts.
            If MsgBox("File already exists." & vbCrLf & "Do you want to replace existing file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                e.Cancel = True : Exit Sub
            Else : IO.File.Delete(Me.dFile.FileName)
            End If
        End If
        Me.tFile.Text = Me.dFile.FileName
    End Sub

    Private Sub fDataE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.DT.Dispose() : Me.Dispose()
    End Sub

    Private Sub fDataE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is Esc; the flag only takes effect when Export next checks Cancel after a
        ' DoEvents call.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub

    Private Sub fDataE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim N As TreeNode, S As String
        '
        GetData(Me.DT, "SELECT * FROM Category", True)
        ' The three fixed entries come first, and each category name follows; Export treats any
        ' checked item other than these three as a category name.
        Me.lsTab.Items.Add("Project") : Me.lsTab.Items.Add("Station") : Me.lsTab.Items.Add("Stratification")
        For I As Integer = 0 To Me.DT.Rows.Count - 1 : Me.lsTab.Items.Add(Me.DT.Rows(I).Item("Name")) : Next
        '
        GetData(Me.DT, "SELECT Project.ID, Project.Name, Station.ID AS StationID, Station.Name AS StationN, X, Y FROM Project LEFT JOIN Station ON Project.ID = Station.ProjectID ORDER BY Project.Name, Station.Name", True)
        For I As Integer = 0 To Me.DT.Rows.Count - 1
            With Me.DT.Rows(I)
                ' A new project node is created only when the name differs from the previous
                ' row's. Node keys are "P" plus the ID and "S" plus the station ID, and Export
                ' strips the first character with Mid to recover the ID.
                If S <> .Item("Name") Then : S = .Item("Name") : N = Me.TV.Nodes.Add("P" & .Item("ID"), .Item("Name"), 0, 0) : End If
                ' Rows with a null StationID add no child, so a project without stations appears
                ' as an empty node.
                If Not IsDBNull(.Item("StationID")) Then : N.Nodes.Add("S" & .Item("StationID"), .Item("StationN"), 1, 1) : End If
            End With
        Next
        '
        N = Nothing
        '
        Me.bFile.Select()
    End Sub

    ''' <summary>
    ''' Flag True enables the inputs and hides the progress display, and False does the reverse.
    ''' Both directions clear the status text, zero the progress bar and reset Cancel.
    ''' </summary>
    Public Sub Enable(ByVal Flag As Boolean)
        Me.tFile.Enabled = Flag
        Me.bFile.Enabled = Flag
        Me.bExport.Enabled = Flag
        Me.lsTab.Enabled = Flag
        Me.pFilter.Enabled = Flag
        Me.rProgressL1.Visible = Not Flag
        Me.rProgressL2.Visible = Not Flag
        Me.rProgress.Visible = Not Flag
        Me.lStatus.Text = ""
        Me.rProgress.Value = 0
        Cancel = False
    End Sub

    Public Sub Export()
        Dim O, OWB, ORG As Object
        Dim C1 As String, Columns() As String, Alphabets() As String
        Dim CI As System.Globalization.CultureInfo
        Dim OJP As Boolean, OJS As Boolean, OJDpF As Boolean, OJDpT As Boolean
        Dim CatT As Byte, C2 As String, Table1 As String
        Dim DTC As New DataTable
        Dim BD As Integer
        Dim Total, RowCount As Integer

        ' Any runtime error jumps to L1, which shows the message, sets Cancel and continues at L0.
        ' Normal completion, Esc and errors therefore all share the cleanup at L0.
        On Error GoTo L1
        '
        CI = System.Threading.Thread.CurrentThread.CurrentCulture
        ReDim Columns(0) : ReDim Alphabets(0)
        '
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        '
        O = New Microsoft.Office.Interop.Excel.Application
        '
        OWB = O.Workbooks.Add
        Me.I = OWB.Worksheets.Count
        '
        While Me.I >= 2 : OWB.Worksheets(Me.I).Delete : Me.I -= 1 : End While
        '
        Cancel = False
        ' Each new sheet is added after sheet I+1. With I = 0 it lands at position 2, with I = 1
        ' at position 3, so sheet order follows the order of the checked items.
        For Me.I = 0 To Me.lsTab.CheckedItems.Count - 1
            C1 = Me.lsTab.CheckedItems(Me.I)
            Select Case C1
                Case "Project"
                    My.Application.DoEvents()
                    Me.lStatus.Text = "Exporting Project... (press Esc to cancel)"
                    Me.rProgress.Value = 0
                    '
                    ORG = OWB.Worksheets.Add(, OWB.Worksheets(Me.I + 1))
                    SetWorksheet(ORG, "Project")
                    '
                    ORG.Rows(2).Font.Bold = False : ORG.Rows(2).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignGeneral
                    ORG.Cells(1, 1) = "Project Name" : ORG.Cells(1, 2) = "Surface Water Name" : ORG.Cells(1, 3) = "Project Description"
                    ORG.Range("A1:C1").Interior.Color = RGB(149, 179, 215) : ORG.Columns("A:B").ColumnWidth = 27.86 : ORG.Columns("C").ColumnWidth = 56.43
                    ORG.Cells(2, 1).Select()
                    ' Total is one more than GetData's return value, and the loop runs I2 from 0
                    ' up to that return value.
                    Total = GetData(Me.DT, "SELECT * FROM Project ORDER BY Name", True) + 1
                    RowCount = 2
                    For Me.I2 = 0 To Total - 1
                        ORG.Cells(RowCount, 1) = Me.DT.Rows(Me.I2).Item("Name")
                        ORG.Cells(RowCount, 2) = Me.DT.Rows(Me.I2).Item("SurfaceName")
                        ORG.Cells(RowCount, 3) = Me.DT.Rows(Me.I2).Item("Description")
                        My.Application.DoEvents()
                        If Cancel Then GoTo L0
                        ' Progress is (I2+1)/Total of the bar's maximum, so the last pass sets it
                        ' to the maximum. For example, with Total 4 and maximum 100, the passes
                        ' set 25, 50, 75 and 100.
                        Me.rProgress.Value = (Me.I2 + 1) / Total * Me.rProgress.Maximum : RowCount = RowCount + 1
                    Next
                Case "Station"
                    My.Application.DoEvents()
                    Me.lStatus.Text = "Exporting Station... (press Esc to cancel)"
                    Me.rProgress.Value = 0
                    '
                    ORG = OWB.Worksheets.Add(, OWB.Worksheets(Me.I + 1))
                    SetWorksheet(ORG, "Station")
                    '
                    ORG.Cells(1, 1) = "Project Name" : ORG.Cells(1, 2) = "Station Name" : ORG.Cells(1, 3) = "X Coordinate"
                    ORG.Cells(1, 4) = "Y Coordinate" : ORG.Cells(1, 5) = "Group" : ORG.Cells(1, 6) = "Distance"
                    ' Row 2 holds units, such as "miles" under Distance, so Station data starts at
                    ' row 3.
                    ORG.Cells(2, 6) = "miles" : ORG.Range("A1:F2").Interior.Color = RGB(149, 179, 215)
                    ORG.Columns("A:B").ColumnWidth = 20.71 : ORG.Columns("C:D").ColumnWidth = 13.57 : ORG.Columns("E:F").ColumnWidth = 10
                    Total = GetData(Me.DT, "SELECT Station.*, Project.Name AS ProjectN FROM Station LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name", True) + 1
                    RowCount = 3
                    For Me.I2 = 0 To Total - 1
                        ORG.Cells(RowCount, 1).Value = Me.DT.Rows(Me.I2).Item("ProjectN")
                        ORG.Cells(RowCount, 2).Value = Me.DT.Rows(Me.I2).Item("Name")
                        ' Concatenating "" turns a null into an empty string, and commas become
                        ' dots, so "12,5" is written as "12.5".
                        ORG.Cells(RowCount, 3).Value = Replace(Me.DT.Rows(Me.I2).Item("X") & "", ",", ".")
                        ORG.Cells(RowCount, 4).Value = Replace(Me.DT.Rows(Me.I2).Item("Y") & "", ",", ".")
                        ORG.Cells(RowCount, 5).Value = Me.DT.Rows(Me.I2).Item("Group")
                        ORG.Cells(RowCount, 6).Value = Replace(Me.DT.Rows(Me.I2).Item("Distance") & "", ",", ".")
                        My.Application.DoEvents()
                        If Cancel Then GoTo L0
                        Me.rProgress.Value = (Me.I2 + 1) / Total * Me.rProgress.Maximum : RowCount = RowCount + 1
                    Next
                Case "Stratification"
                    My.Application.DoEvents()
                    Me.lStatus.Text = "Exporting Stratification... (press Esc to cancel)"
                    Me.rProgress.Value = 0
                    '
                    ORG = OWB.Worksheets.Add(, OWB.Worksheets(Me.I + 1))
                    SetWorksheet(ORG, "Stratification")
                    '
                    ORG.Cells(1, 1) = "Project Name" : ORG.Cells(1, 2) = "Station Name" : ORG.Cells(1, 3) = "Date"
                    ORG.Cells(1, 4) = "Metalimnion Depth" : ORG.Cells(2, 4) = "From (m)" : ORG.Cells(2, 5) = "To (m)"
                    ORG.Range("D1:E1").Merge() : ORG.Range("A1:E2").Interior.Color = RGB(149, 179, 215)
                    ORG.Columns("A:B").ColumnWidth = 20.71 : ORG.Columns("C:E").ColumnWidth = 10
                    ORG.Columns("C").NumberFormat = "m/d/yyyy"
                    ' The WHERE clause opens with "StationID = -1" so each selection can be
                    ' appended as " OR ..." and the clause stays valid when nothing in the tree is
                    ' checked.
                    Table1 = "SELECT Station.Name, Project.Name AS ProjectN, [Date], DepthF, DepthT FROM (Metalimnion LEFT JOIN Station ON Metalimnion.StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID WHERE (StationID = -1"
                    For Me.I2 = 0 To Me.TV.Nodes.Count - 1
                        ' A checked project adds all its stations by ProjectID; otherwise each
                        ' checked station is added singly. For example, checked project P3 plus
                        ' station S7 under an unchecked project gives "(StationID = -1 OR
                        ' Station.ProjectID = 3 OR StationID = 7)".
                        If Me.TV.Nodes(Me.I2).Checked Then : Table1 = Table1 & " OR Station.ProjectID = " & Mid(Me.TV.Nodes(Me.I2).Name, 2)
                        Else
                            For Me.I3 = 0 To Me.TV.Nodes(Me.I2).Nodes.Count - 1
                                If Me.TV.Nodes(Me.I2).Nodes(Me.I3).Checked Then : Table1 = Table1 & " OR StationID = " & Mid(Me.TV.Nodes(Me.I2).Nodes(Me.I3).Name, 2)
                                End If
                            Next
                        End If
                    Next
                    '
                    Table1 = Table1 & ")"
                    ' The date bounds are ANDed outside the parenthesised OR list. Either bound
                    ' may be left empty, which leaves that side open.
                    If Me.cRangeD.Checked Then
                        If Not Me.lsDate1.ValueIsDbNull Then
                            Table1 = Table1 & " AND [Date] >=" & DateToS(Me.lsDate1.Value)
                        End If
                        If Not Me.lsDate2.ValueIsDbNull Then
                            Table1 = Table1 & " AND [Date] <=" & DateToS(Me.lsDate2.Value)
                        End If
                    End If
                    Total = GetData(Me.DT, QSQL2(Table1) & " ORDER BY Project.Name, Station.Name", True) + 1
                    ' BD is the stride for DoEvents below: the UI is pumped only when I2 is a
                    ' multiple of BD, so Esc is noticed only at those rows.
                    BD = StepProgress(Me.rProgress, Total)
                    RowCount = 3
                    For Me.I2 = 0 To Total - 1
                        ORG.Cells(RowCount, 1).Value = Me.DT.Rows(Me.I2).Item("ProjectN")
                        ORG.Cells(RowCount, 2).Value = Me.DT.Rows(Me.I2).Item("Name")
                        ORG.Cells(RowCount, 3).Value = Me.DT.Rows(Me.I2).Item("Date")
                        ORG.Cells(RowCount, 4).Value = Replace(Me.DT.Rows(Me.I2).Item("DepthF") & "", ",", ".")
                        ORG.Cells(RowCount, 5).Value = Replace(Me.DT.Rows(Me.I2).Item("DepthT") & "", ",", ".")
                        If Me.I2 Mod BD = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo L0
                        Me.rProgress.Value = (Me.I2 + 1) / Total * Me.rProgress.Maximum : RowCount = RowCount + 1
                    Next
                Case Else
                    ' Columns and Alphabets are parallel arrays, holding a DataTable field name
                    ' and its sheet column letter, and CatT is the last index filled. Entry 0 is
                    ' always ProjectN in column A.
                    CatT = 0 : ReDim Columns(0) : ReDim Alphabets(0)
                    Columns(0) = "ProjectN" : Alphabets(0) = "A"
                    My.Application.DoEvents()
                    Me.lStatus.Text = "Checking " & C1 & "..." : Me.rProgress.Value = 0
                    GetData(Me.DT, QSQL("SELECT * FROM Category WHERE Name = """ & C1 & """"), True)
                    With Me.DT.Rows(0)
                        ' Each flag is True when the category row gives a sheet column for
                        ' station, date, depth-from or depth-to; a null or empty value leaves that
                        ' column out.
                        OJP = !ColumnS & "" <> "" : OJS = !ColumnD & "" <> "" : OJDpF = !ColumnDpF & "" <> "" : OJDpT = !ColumnDpT & "" <> ""
                        ORG = OWB.Worksheets.Add(, OWB.Worksheets(Me.I + 1))
                        SetWorksheet(ORG, C1)
                        ORG.Cells(1, 1) = "Project Name" : ORG.Range("A1:A2").Interior.Color = RGB(149, 179, 215) : ORG.Columns("A").ColumnWidth = 20.71
                        ' Optional columns are appended in a fixed order (station, date, depth
                        ' from, depth to), and the write loop below relies on that order for its
                        ' starting index.
                        If OJP Then
                            C2 = !ColumnS : CatT = CatT + 1 : ReDim Preserve Columns(CatT) : ReDim Preserve Alphabets(CatT)
                            Columns(CatT) = "StationN" : Alphabets(CatT) = C2
                            ORG.Range(C2 & 1).Value = "Station Name" : ORG.Range(C2 & 1 & ":" & C2 & 2).Interior.Color = RGB(149, 179, 215) : ORG.Columns(C2).ColumnWidth = 20.71
                        End If
                        If OJS Then
                            C2 = !ColumnD : CatT = CatT + 1 : ReDim Preserve Columns(CatT) : ReDim Preserve Alphabets(CatT)
                            Columns(CatT) = "Date" : Alphabets(CatT) = C2
                            ORG.Range(C2 & 1).Value = "Date" : ORG.Range(C2 & 1 & ":" & C2 & 2).Interior.Color = RGB(149, 179, 215) : ORG.Columns(C2).ColumnWidth = 10
                            ORG.Columns(C2).NumberFormat = "m/d/yyyy"
                        End If
                        If OJDpF Then
                            C2 = !ColumnDpF : CatT = CatT + 1 : ReDim Preserve Columns(CatT) : ReDim Preserve Alphabets(CatT)
                            Columns(CatT) = "DepthF" : Alphabets(CatT) = C2
                            ' The header reads "From Depth" only when a depth-to column also
                            ' exists; otherwise it reads plain "Depth". The same rule gives "To
                            ' Depth" below.
                            ORG.Range(C2 & 1).Value = IIf(OJDpT, "From ", "") & "Depth" : ORG.Range(C2 & 2).Value = "m" : ORG.Range(C2 & 1 & ":" & C2 & 2).Interior.Color = RGB(149, 179, 215)
                            ORG.Columns(C2).ColumnWidth = 10
                        End If
                        If OJDpT Then
                            C2 = !ColumnDpT : CatT = CatT + 1 : ReDim Preserve Columns(CatT) : ReDim Preserve Alphabets(CatT)
                            Columns(CatT) = "DepthT" : Alphabets(CatT) = C2
                            ORG.Range(C2 & 1).Value = IIf(OJDpF, "To ", "") & "Depth" : ORG.Range(C2 & 2).Value = "m" : ORG.Range(C2 & 1 & ":" & C2 & 2).Interior.Color = RGB(149, 179, 215)
                            ORG.Columns(C2).ColumnWidth = 10
                        End If
                        ' From here C1 no longer holds the list item text; it holds QSign's
                        ' result, which is used as the table name in the FROM clause.
                        C1 = QSign(!Name)
                        GetData(DTC, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & _
                            QSQL2(", [Column] FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = ") & !ID & " ORDER BY CategoryD.Name", False)
                        My.Application.DoEvents()
                        Me.lStatus.Text = "Exporting " & !Name & "... (press Esc to cancel)"
                    End With
                    '
                    Table1 = "SELECT Project.Name AS ProjectN" & IIf(OJP, ", Station.Name AS StationN", "") & ", [Date], DepthF, DepthT"
                    For Me.I2 = 0 To DTC.Rows.Count - 1 : With DTC.Rows(Me.I2)
                            ' Every CategoryD name is added to the SELECT before the check, but a
                            ' row with an empty Column gets no sheet column and is skipped for
                            ' writing.
                            Table1 = Table1 & ", [" & !Name & "]" : C2 = !Column & "" : If C2 = "" Then Continue For
                            '
                            CatT = CatT + 1 : ReDim Preserve Columns(CatT) : ReDim Preserve Alphabets(CatT)
                            Columns(CatT) = (!Name) : Alphabets(CatT) = C2
                            ' Row 1 gets the measurement name and row 2 its unit. Each column is
                            ' autofitted, then widened by 2, or raised to 10 if narrower than
                            ' that.
                            ORG.Range(C2 & 1).Value = !Name : ORG.Range(C2 & 2).Value = !Unit
                            ORG.Range(C2 & 1 & ":" & C2 & 2).Interior.Color = RGB(194, 214, 154)
                            ORG.Columns(C2).AutoFit() : If ORG.Columns(C2).ColumnWidth < 10 Then ORG.Columns(C2).ColumnWidth = 10 Else ORG.Columns(C2).ColumnWidth += 2
                        End With : Next
                    '
                    For Me.I2 = 0 To DTC.Rows.Count - 1 : Table1 = Table1 & ", [" & DTC.Rows(Me.I2).Item("Name") & "<]" : Next
                    ' With a station column, rows are joined through Station to Project and seeded
                    ' with StationID = -1. Otherwise the category table joins Project directly and
                    ' is seeded with its own ProjectID = -1.
                    Table1 = Table1 & " FROM" & IIf(OJP, "(" & C1 & " LEFT JOIN Station ON" & C1 & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID WHERE (StationID = -1", C1 & " LEFT JOIN Project ON" & C1 & ".ProjectID = Project.ID WHERE (" & C1 & ".ProjectID = -1")
                    For Me.I2 = 0 To Me.TV.Nodes.Count - 1
                        ' Individual stations can be chosen only when the category has a station
                        ' column; without one, just whole checked projects filter the rows.
                        If Me.TV.Nodes(Me.I2).Checked Then : Table1 = Table1 & " OR " & IIf(OJP, "Project.ID = ", C1 & ".ProjectID = ") & Mid(Me.TV.Nodes(Me.I2).Name, 2)
                        ElseIf OJP Then
                            For Me.I3 = 0 To Me.TV.Nodes(Me.I2).Nodes.Count - 1
                                If Me.TV.Nodes(Me.I2).Nodes(Me.I3).Checked Then : Table1 = Table1 & " OR StationID = " & Mid(Me.TV.Nodes(Me.I2).Nodes(Me.I3).Name, 2)
                                End If
                            Next
                        End If
                    Next
                    '
                    Table1 = Table1 & ")"
                    If Me.cRangeD.Checked Then
                        If Not Me.lsDate1.ValueIsDbNull Then
                            Table1 = Table1 & " AND [Date] >=" & DateToS(Me.lsDate1.Value)
                        End If
                        If Not Me.lsDate2.ValueIsDbNull Then
                            Table1 = Table1 & " AND [Date] <=" & DateToS(Me.lsDate2.Value)
                        End If
                    End If
                    Total = GetData(Me.DT, QSQL2(Table1), True) + 1 : BD = StepProgress(Me.rProgress, Total) : RowCount = 3
                    For Me.I2 = 0 To Total - 1
                        ORG.Range(Alphabets(0) & RowCount).Value = Me.DT.Rows(Me.I2).Item("ProjectN")
                        If OJP Then : ORG.Range(Alphabets(1) & RowCount).Value = Me.DT.Rows(Me.I2).Item("StationN") : End If
                        If OJS Then : ORG.Range(Alphabets(IIf(OJP, 2, 1)) & RowCount).Value = Me.DT.Rows(Me.I2).Item("Date") : End If
                        ' The loop starts past the fixed columns already written: 3 when both
                        ' station and date are present, 2 when one is, 1 when neither is.
                        For Me.I3 = IIf(OJP And OJS, 3, IIf(OJP Or OJS, 2, 1)) To CatT
                            If Columns(Me.I3) = "DepthF" Or Columns(Me.I3) = "DepthT" Then
                                ' Depth values are always written, with null becoming an empty
                                ' cell text. Other measurements are written only when not null, so
                                ' missing values leave the cell blank.
                                ORG.Range(Alphabets(Me.I3) & RowCount).Value = Replace(Me.DT.Rows(Me.I2).Item(Columns(Me.I3)) & "", ",", ".")
                            ElseIf Not IsDBNull(Me.DT.Rows(Me.I2).Item(Columns(Me.I3))) Then
                                ' When the matching "<" field is true, the value gets a "<"
                                ' prefix, so 0,05 is written as "<0.05".
                                ORG.Range(Alphabets(Me.I3) & RowCount).Value = IIf(Me.DT.Rows(Me.I2).Item(Columns(Me.I3) & "<"), "<", "") & Replace(Me.DT.Rows(Me.I2).Item(Columns(Me.I3)), ",", ".")
                            End If
                        Next
                        If Me.I2 Mod BD = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo L0
                        Me.rProgress.Value = (Me.I2 + 1) / Total * Me.rProgress.Maximum : RowCount = RowCount + 1
                    Next
            End Select
        Next
        ' Reached only when every checked item finished: the leftover first sheet is deleted and
        ' the first exported sheet selected. After Esc or an error, that sheet stays in the file.
        OWB.Worksheets(1).Delete : OWB.Worksheets(1).Select()
L0:     DTC.Dispose()
        ' Close(True, path) saves the workbook to the chosen file, so a cancelled or failed export
        ' still leaves a partly filled workbook there.
        If OWB IsNot Nothing Then OWB.Close(True, Me.tFile.Text)
        If O IsNot Nothing Then O.Quit()
        '
        System.Threading.Thread.CurrentThread.CurrentCulture = CI
        '
        If Not Cancel Then MsgBox("Export data finished.", MsgBoxStyle.Information)
        ' Exit Sub keeps normal completion from falling into the error handler below.
        Exit Sub
L1:     MsgBox(Err.Description) : Cancel = True
        GoTo L0
    End Sub
End Class
