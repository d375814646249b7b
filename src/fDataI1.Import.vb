' Reads the checked worksheets of the Excel workbook named in tFile into grid rows, checking each
' row against the project, station, category and parameter rows already loaded and writing the
' first failure for that row into an Import Error column. The Project, Station, Stratification and
' Vertical Import tabs have fixed layouts. Any other tab name is matched to a category, and that
' category's column mapping decides which sheet columns are read. Option Compare Text makes string
' comparison with = ignore case throughout, and the thread culture is set to en-US for the run and
' restored, with Excel closed, in Finally.
Option Compare Text

Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

#Region " Import "

    ''' <summary>
    ''' Each checked tab of lsTab is opened by name, its data rows are counted, and then each row is
    ''' read into array T. T(0) holds an error message, empty when the row passed, and T(1) holds
    ''' the project ID. Every row is added whether it passed or not, so failures show alongside good
    ''' rows. Cancel is polled after each row.
    ''' </summary>
    Public Sub Import()
        Dim exApp As Object
        Dim exCultureInfo As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' C and V grow in step for category tabs. C(k) holds the target field name and V(k) the
        ' sheet column letter, which joined with a row number forms a Range address, e.g. "D" & 5
        ' gives "D5". Indexes 0 and 1 stay unused so that k lines up with T(k).
        Dim C As String() = New String(0) {}
        Dim V As String() = New String(0) {}
        Dim oBook As Object
        Dim oSheet As Object
        Dim Y As Integer
        ' Min and Max hold lower and upper limits, and a limit of 0 turns that side off. Vertical
        ' Import uses only index 0; category tabs use the index of each parameter column.
        Dim Min(0), Max(0) As Double
        Dim X, R As Long
        Dim S As String
        Dim bLess As Boolean
        Dim xStr As String
        Dim T(0) As String
        Dim Num As Double
        ' These flags come from a category's column mapping: a station column, a date column, and
        ' both depth columns. Each flag turns on the matching check.
        Dim bColumnS, bColumnD, bColumnDpF As Boolean

        ' IsNumeric, DateValue and number-to-string conversion follow this culture, so they read
        ' and write "." decimals and US dates. The saved culture is put back in Finally, even
        ' after an error.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")

        Try
        ' This is late-bound Excel automation, and Workbooks.Open opens the path typed in tFile.
        exApp = New Excel.Application
        oBook = exApp.Workbooks.Open(tFile.Text)

        IT = -1
        ReDim DT(I)

        For I = 0 To lsTab.CheckedItems.Count - 1
            Tab = lsTab.CheckedItems(I)
            ' Worksheets are looked up by the checked item's text, so each list entry must equal a
            ' sheet name.
            oSheet = oBook.Worksheets(Tab)
            My.Application.DoEvents()
            fMain.lStatus.Text = "Checking tab " + Tab + ", please wait..." : fMain.rProgress.Value = 0
            Select Case Tab
                Case "Project"
                    ' The SELECT of empty literals lays out the columns to fill, in the same order
                    ' as T. ReDim T(3) matches its four columns.
                    SetData(QSQL2("SELECT '' AS [Import Error], '' AS [Project Name], '' AS [Surface Water Name], '' AS [Project Description]") + QFrom)
                    ReDim T(3)

                    R = 2
                    ' Project rows start at row 2, after the header. The scan stops at the first
                    ' empty cell in column 1: with names in rows 2 to 5, R reaches 6 and is
                    ' stepped back to 5. Rows after a gap are not read.
                    Do While oSheet.Cells(R, 1).Text <> "" : R += 1 : Loop : R -= 1

                    My.Application.DoEvents()
                    fMain.lStatus.Text = "Importing tab Project... (press Esc to cancel)"
                    For X = 2 To R
                        T(0) = ""
                        ' Double quotes are stripped from names before trimming and matching.
                        T(1) = Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), ""))
                        T(2) = Trim(oSheet.Cells(X, 2).Value)
                        T(3) = Trim(oSheet.Cells(X, 3).Value)
                        ' Under Option Compare Text, "Lake A" and "lake a" count as the same
                        ' existing project.
                        For I2 = 0 To DTP.Rows.Count - 1
                            If DTP.Rows(I2).Item("Name") = T(1) Then T(0) = "Project already exists" : Exit For
                        Next

                        DT(IT).Rows.Add(T)

                        My.Application.DoEvents() : If Cancel Then GoTo Done
                        ' Progress is the fraction of rows done: with R = 10 and X = 5, the bar is
                        ' set to half of Maximum.
                        fMain.rProgress.Value = X / R * fMain.rProgress.Maximum
                    Next

                Case "Station"
                    SetData(QSQL2("SELECT '' AS [Import Error], 0 AS [Project Name], '' AS [Station Name], '' AS [X Coordinate], '' AS [Y Coordinate], '' AS [Group], '' AS [Distance]") + QFrom)
                    ReDim T(6)

                    ' Station rows start at row 3, and column 2 (the station name) decides where
                    ' the data ends.
                    R = 3
                    Do While oSheet.Cells(R, 2).Text <> "" : R += 1 : Loop : R -= 1

                    My.Application.DoEvents()
                    fMain.lStatus.Text = "Importing tab Station... (press Esc to cancel)"
                    For X = 3 To R
                        T(0) = "" : T(1) = Nothing
                        T(2) = Trim(Replace(oSheet.Cells(X, 2).Value, Chr(34), ""))
                        T(3) = Trim(oSheet.Cells(X, 3).Value)
                        T(4) = Trim(oSheet.Cells(X, 4).Value)
                        T(5) = Trim(Replace(oSheet.Cells(X, 5).Value, Chr(34), ""))
                        T(6) = Trim(oSheet.Cells(X, 6).Value)

                        Add = False
                        For I2 = 0 To DTP.Rows.Count - 1
                            ' The project named in column 1 is resolved to its ID in T(1), and the
                            ' duplicate check below matches on both station name and that
                            ' ProjectID.
                            If DTP.Rows(I2).Item("Name") = Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), "")) Then Add = True : T(1) = DTP.Rows(I2).Item("ID") : Exit For
                        Next

                        If Not Add Then
                            T(0) = "Project doesn't exist: " + Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), ""))
                        Else
                            For I2 = 0 To DTS.Rows.Count - 1
                                ' GoTo Stop0 skips the number checks but still adds the row with
                                ' its error.
                                If DTS.Rows(I2).Item("Name") = T(2) And DTS.Rows(I2).Item("ProjectID") = T(1) Then T(0) = "Station already exists" : GoTo Stop0
                            Next

                            ' Columns 3, 4 and 6 are numeric, while index 5 is the group and stays
                            ' text. Commas become dots, so "1,5" reads as 1.5. Only index 6 is
                            ' checked for being negative and rounded to 4 decimals, and an empty
                            ' cell stays empty. Exit For on the first bad value leaves the later
                            ' columns as read.
                            For I2 = 3 To 6
                                If I2 <> 5 Then
                                    S = Replace(T(I2), ",", ".")
                                    If S <> "" And Not IsNumeric(S) Then T(0) = "Invalid value" : Exit For
                                    If I2 > 4 And Val(S) < 0 Then T(0) = "Negative value" : Exit For
                                    T(I2) = IIf(S = "", "", IIf(I2 = 6, Math.Round(Val(S), 4), Val(S)))
                                End If
                            Next
                        End If
Stop0:
                        DT(IT).Rows.Add(T)

                        My.Application.DoEvents() : If Cancel Then GoTo Done
                        fMain.rProgress.Value = X / R * fMain.rProgress.Maximum
                    Next

                Case "Stratification"
                    ' The Date column is a current-date expression picked from three by DBType, so
                    ' it is built as a date rather than text.
                    SetData(QSQL2("SELECT '' AS [Import Error], 0 AS [Project Name], 0 AS [Station Name], " + {"Date()", "SysDateTime()", "SysDate"}(DBType) + " AS [Date], '' AS [From Depth], '' AS [To Depth]") + QFrom)
                    ReDim T(5)

                    R = 3
                    ' Stratification data ends at the first row whose columns 1 to 5 are all
                    ' empty. A row with only some cells filled is still read and reported.
                    Do Until oSheet.Cells(R, 1).Text = "" And oSheet.Cells(R, 2).Text = "" And oSheet.Cells(R, 3).Text = "" And oSheet.Cells(R, 4).Text = "" And oSheet.Cells(R, 5).Text = "" : R += 1 : Loop : R -= 1
                    ' RStep spaces out the DoEvents calls in the row loop; StepProgress computes
                    ' it from R.
                    RStep = StepProgress(fMain.rProgress, R)

                    My.Application.DoEvents()
                    fMain.lStatus.Text = "Importing tab Stratification... (press Esc to cancel)"
                    For X = 3 To R
                        T(0) = "" : T(1) = 0 : T(2) = Nothing : T(3) = Nothing
                        T(4) = Trim(oSheet.Cells(X, 4).Value)
                        T(5) = Trim(oSheet.Cells(X, 5).Value)
                        ' DateValue keeps only the date part. Text that is not a date leaves T(3)
                        ' as Nothing, which is reported below as an invalid date once the project
                        ' and station are found.
                        If IsDate(Trim(oSheet.Cells(X, 3).Value)) Then T(3) = DateValue(Trim(oSheet.Cells(X, 3).Value))

                        Add = False
                        For I2 = 0 To DTP.Rows.Count - 1
                            If DTP.Rows(I2).Item("Name") = Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), "")) Then Add = True : T(1) = DTP.Rows(I2).Item("ID") : Exit For
                        Next

                        If Not Add Then
                            T(0) = "Project doesn't exist: " + Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), ""))
                        Else
                            Add = False
                            For I2 = 0 To DTS.Rows.Count - 1
                                ' The station must exist under the same project, matched on both
                                ' name and ProjectID.
                                If DTS.Rows(I2).Item("Name") = Trim(Replace(oSheet.Cells(X, 2).Value, Chr(34), "")) And DTS.Rows(I2).Item("ProjectID") = T(1) Then Add = True : T(2) = DTS.Rows(I2).Item("ID") : Exit For
                            Next

                            If Not Add Then
                                T(0) = "Station doesn't exist: " + Trim(Replace(oSheet.Cells(X, 2).Value, Chr(34), ""))
                            Else
                                If IsNothing(T(3)) Then
                                    T(0) = "Invalid / empty date"
                                Else
                                    ' Any existing Metalimnion row for this station and date
                                    ' rejects the row as a duplicate.
                                    GetData(DTV, QSQL2("SELECT * FROM Metalimnion WHERE StationID = " + T(2) + " AND [Date] =") + DateToS(T(3)), True)
                                    If DTV.Rows.Count > 0 Then
                                        T(0) = "Data already exists"
                                    Else
                                        S = Replace(T(4), ",", ".") : xStr = Replace(T(5), ",", ".")
                                        ' Both depths are required: unlike on the Station tab, an
                                        ' empty depth fails IsNumeric and is rejected.
                                        If Not IsNumeric(S) Or Not IsNumeric(xStr) Then
                                            T(0) = "Invalid / empty depth"
                                        Else
                                            If Val(S) < 0 Or Val(xStr) < 0 Then
                                                T(0) = "Negative depth"
                                            Else
                                                T(4) = Val(S) : T(5) = Val(xStr)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        DT(IT).Rows.Add(T)

                        ' DoEvents runs only on every RStep-th row, while the Cancel test and the
                        ' progress bar run on every row.
                        If X Mod RStep = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo Done
                        fMain.rProgress.Value = X / R * fMain.rProgress.Maximum
                    Next

                Case "Vertical Import"
                    SetData(QSQL2("SELECT '' AS [Import Error], 0 AS [Project Name], 0 AS [Station Name], " + {"Date()", "SysDateTime()", "SysDate"}(DBType) + " AS [Date], '' AS [From Depth], '' AS [To Depth], 0 AS [Category], '' AS [Parameter], '' AS [Value], 0 AS ID") + QFrom)
                    ReDim T(9)

                    R = 3
                    ' Vertical rows end where both the project (column 1) and the value (column 8)
                    ' are empty.
                    Do Until oSheet.Cells(R, 1).Text = "" And oSheet.Cells(R, 8).Text = "" : R += 1 : Loop : R -= 1
                    RStep = StepProgress(fMain.rProgress, R)

                    My.Application.DoEvents()
                    fMain.lStatus.Text = "Importing tab Vertical Import... (press Esc to cancel)"
                    For X = 3 To R
                        T(0) = "" : T(1) = 0 : T(2) = Nothing : T(3) = Nothing
                        T(4) = Trim(oSheet.Cells(X, 4).Value)
                        T(5) = Trim(oSheet.Cells(X, 5).Value)
                        ' T(6) stays 0 until the category is found, and 0 later means an unknown
                        ' category. T(9) stays 0.
                        T(6) = 0 : T(7) = "" : T(8) = Trim(oSheet.Cells(X, 8).Value) : T(9) = 0
                        bColumnS = False : bColumnD = False : bColumnDpF = False

                        For I2 = 0 To DTC.Rows.Count - 1
                            ' The category in column 6 is matched without case and supplies its ID
                            ' plus three flags. A null or empty ColumnS, ColumnD or
                            ' ColumnDpF/ColumnDpT makes the & "" test false, which turns off the
                            ' station, date or depth check for this row. The depth flag needs both
                            ' depth columns set.
                            If LCase(DTC.Rows(I2).Item("Name")) = LCase(Trim(Replace(oSheet.Cells(X, 6).Value, Chr(34), ""))) Then T(6) = DTC.Rows(I2).Item("ID") : bColumnS = DTC.Rows(I2).Item("ColumnS") & "" <> "" : bColumnD = DTC.Rows(I2).Item("ColumnD") & "" <> "" : bColumnDpF = DTC.Rows(I2).Item("ColumnDpF") & "" <> "" And DTC.Rows(I2).Item("ColumnDpT") & "" <> "" : Exit For
                        Next

                        If IsDate(Trim(oSheet.Cells(X, 3).Value)) Then T(3) = DateValue(Trim(oSheet.Cells(X, 3).Value))

                        Add = False
                        For I2 = 0 To DTP.Rows.Count - 1
                            If DTP.Rows(I2).Item("Name") = Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), "")) Then Add = True : T(1) = DTP.Rows(I2).Item("ID") : Exit For
                        Next

                        If Not Add Then
                            T(0) = "Project doesn't exist: " + Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), ""))
                        Else
                            ' Each check below runs only when the row's category maps that column,
                            ' so a category without a station, date or depth column never has
                            ' those cells validated.
                            If bColumnS Then
                                Add = False
                                For I2 = 0 To DTS.Rows.Count - 1
                                    If DTS.Rows(I2).Item("Name") = Trim(Replace(oSheet.Cells(X, 2).Value, Chr(34), "")) And DTS.Rows(I2).Item("ProjectID") = T(1) Then Add = True : T(2) = DTS.Rows(I2).Item("ID") : Exit For
                                Next

                                If Not Add Then T(0) = "Station doesn't exist: " + Trim(Replace(oSheet.Cells(X, 2).Value, Chr(34), "")) : GoTo Stop1
                            End If

                            If bColumnD Then
                                ' The checks run in a fixed order, and each GoTo Stop1 keeps only
                                ' the first error. A row with both a bad station and a bad date
                                ' therefore reports the station.
                                If IsNothing(T(3)) Then T(0) = "Invalid / empty date" : GoTo Stop1
                            End If

                            If bColumnDpF Then
                                S = Replace(T(4), ",", ".") : xStr = Replace(T(5), ",", ".")
                                If Not IsNumeric(S) Or Not IsNumeric(xStr) Then T(0) = "Invalid / empty depth" : GoTo Stop1
                                If Val(S) < 0 Or Val(xStr) < 0 Then T(0) = "Negative depth" : GoTo Stop1
                                T(4) = Val(S) : T(5) = Val(xStr)
                            End If

                            If T(6) = 0 Then
                                T(0) = "Category doesn't exist: " + Trim(Replace(oSheet.Cells(X, 6).Value, Chr(34), ""))
                            Else
                                Add = False
                                For I2 = 0 To DTCP.Rows.Count - 1
                                    With DTCP.Rows(I2)
                                        ' The parameter must belong to the row's category. Its
                                        ' LimitH and LimitL are kept in Max(0) and Min(0) for the
                                        ' limit test.
                                        If LCase(.Item("Name")) = LCase(Trim(Replace(oSheet.Cells(X, 7).Value, Chr(34), ""))) And .Item("CategoryID") = T(6) Then
                                            T(7) = Trim(Replace(oSheet.Cells(X, 7).Value, Chr(34), ""))
                                            Max(0) = .Item("LimitH") : Min(0) = .Item("LimitL")
                                            Add = True
                                            Exit For
                                        End If
                                    End With
                                Next

                                If Not Add Then
                                    T(0) = "Parameter doesn't exist: " + Trim(Replace(oSheet.Cells(X, 7).Value, Chr(34), ""))
                                Else
                                    ' A leading "<" marks a value below a threshold. For example,
                                    ' "<0,5" becomes S = "<0.5" with bLess True, and xStr = "0.5"
                                    ' is what gets tested as a number.
                                    S = Replace(T(8), ",", ".") : bLess = Mid(S, 1, 1) = "<"
                                    xStr = Mid(S, IIf(bLess, 2, 1))
                                    If Not IsNumeric(xStr) Then
                                        T(0) = "Invalid / empty value"
                                    Else
                                        ' And binds tighter than Or, so this rejects any negative
                                        ' number and also "<0", while a plain 0 passes.
                                        If Val(xStr) < 0 Or bLess And Val(xStr) = 0 Then
                                            T(0) = "Negative value"
                                        Else
                                            ' The value is rounded to 4 decimals and written with
                                            ' a dot, e.g. 0.123456 becomes "0.1235".
                                            xStr = Replace(Math.Round(Val(xStr), 4), ",", ".")
                                            If Me.cLimit.Checked Then
                                                ' With limits on, a "<" value counts as half its
                                                ' number, so "<0.5" is tested as 0.25. Each limit
                                                ' applies only when above 0: with LimitL 0 and
                                                ' LimitH 10, only values over 10 are rejected.
                                                Num = IIf(bLess, Val(xStr) / 2, Val(xStr))
                                                If Min(0) > 0 And Num < Min(0) Or Max(0) > 0 And Num > Max(0) Then T(0) = "Value outside limit" : GoTo Stop1
                                            End If
                                            ' The stored value keeps the "<" prefix, so
                                            ' "<0.123456" is saved as "<0.1235".
                                            T(8) = IIf(S = "", "", IIf(bLess, "<", "") & Val(xStr))
                                        End If
                                    End If
                                End If
                            End If
                        End If
Stop1:
                        DT(IT).Rows.Add(T)

                        If X Mod RStep = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo Done
                        fMain.rProgress.Value = X / R * fMain.rProgress.Maximum
                    Next

                Case Else
                    ' Any other tab is taken as the category whose Name equals the tab name. Y
                    ' starts at 1 so the first mapped column lands at index 2, after the error and
                    ' project slots. I3 stays 0 when no category matches.
                    Y = 1 : I3 = 0 : bColumnS = False : bColumnD = False : bColumnDpF = False
                    ' CT collects the SELECT for the grid columns here and is reused below for the
                    ' duplicate query.
                    CT = "SELECT '' AS [Import Error], 0 AS [Project Name]"

                    For I2 = 0 To DTC.Rows.Count - 1
                        With DTC.Rows(I2)
                            If .Item("Name") = Tab Then
                                I3 = .Item("ID") : bColumnS = .Item("ColumnS") & "" <> "" : bColumnD = .Item("ColumnD") & "" <> "" : bColumnDpF = .Item("ColumnDpF") & "" <> "" And .Item("ColumnDpT") & "" <> ""
                                ' The station is added to C first, so in the row loop its ID
                                ' replaces the project ID in CT2 before any date, depth or value
                                ' condition is appended.
                                If bColumnS Then
                                    Y += 1 : ReDim Preserve C(Y) : ReDim Preserve V(Y)
                                    C(Y) = "StationID" : V(Y) = .Item("ColumnS")
                                    CT += ", 0 AS [Station Name]"
                                End If
                                If bColumnD Then
                                    Y += 1 : ReDim Preserve C(Y) : ReDim Preserve V(Y)
                                    C(Y) = "Date" : V(Y) = .Item("ColumnD")
                                    CT += ", " + {"Date()", "SysDateTime()", "SysDate"}(DBType) + " AS [Date]"
                                End If
                                If bColumnDpF Then
                                    Y += 1 : ReDim Preserve C(Y) : ReDim Preserve V(Y)
                                    C(Y) = "DepthF" : V(Y) = .Item("ColumnDpF")
                                    Y += 1 : ReDim Preserve C(Y) : ReDim Preserve V(Y)
                                    C(Y) = "DepthT" : V(Y) = .Item("ColumnDpT")
                                    CT += ", '' AS [From Depth], '' AS [To Depth]"
                                End If
                                Exit For
                            End If
                        End With
                    Next

                    ' Each parameter of the category that has a sheet column becomes a field: C
                    ' holds its Name, V its column, and Max and Min its limits. Parameters with an
                    ' empty Column are left out.
                    GetData(DTV, QSQL2("SELECT Name, [Column], LimitH, LimitL FROM CategoryD WHERE CategoryID = " & I3), True)
                    For I2 = 0 To DTV.Rows.Count - 1
                        If DTV.Rows(I2).Item("Column") <> "" Then
                            Y += 1
                            ReDim Preserve C(Y) : ReDim Preserve V(Y) : ReDim Preserve Max(Y) : ReDim Preserve Min(Y)
                            C(Y) = DTV.Rows(I2).Item("Name") : V(Y) = DTV.Rows(I2).Item("Column") : Max(Y) = DTV.Rows(I2).Item("LimitH") : Min(Y) = DTV.Rows(I2).Item("LimitL")
                            CT += ", '' AS [" + C(Y) + "]"
                        End If
                    Next

                    ' If no column is mapped, the tab is skipped with no grid and no rows.
                    If Y = 1 Then Exit Select
                    SetData(QSQL2(CT + QFrom))
                    ReDim T(Y)

                    R = 3
                    ' The end is found by testing every mapped column, but not the project column,
                    ' on each row from row 3. R is raised after each check, so it ends two past
                    ' the last data row: with data on rows 3 and 4, the loop stops at R = 6 and R
                    ' -= 2 gives 4.
                    Do
                        Add = False
                        For I2 = 2 To Y
                            If oSheet.Range(V(I2) & R).Text <> "" Then Add = True : Exit For
                        Next
                        R += 1
                    Loop While Add
                    R -= 2 : RStep = StepProgress(fMain.rProgress, R)

                    ' The duplicate query targets the table named like the tab. It is keyed by
                    ' station when the category has a station column, and otherwise by project;
                    ' CT2 later supplies the key value and the extra conditions.
                    CT = "SELECT * FROM [" + Tab + "] WHERE " & IIf(bColumnS, "StationID = ", "ProjectID = ")

                    My.Application.DoEvents()
                    fMain.lStatus.Text = "Importing tab " + Tab + "... (press Esc to cancel)"
                    For X = 3 To R
                        T(0) = "" : T(1) = 0
                        For I2 = 2 To Y
                            ' Cells are read through addresses like V(I2) & X. The station cell is
                            ' left as Nothing here and resolved to an ID once the project is
                            ' known.
                            S = Trim(oSheet.Range(V(I2) & X).Value)
                            If C(I2) = "Date" Then
                                If IsDate(S) Then T(I2) = DateValue(S) Else T(I2) = Nothing
                            Else
                                T(I2) = IIf(C(I2) = "StationID", Nothing, S)
                                If Not (C(I2) = "StationID" Or C(I2) = "Date" Or C(I2) = "DepthF" Or C(I2) = "DepthT") Then
                                    S = Replace(T(I2), ",", ".") : bLess = Mid(S, 1, 1) = "<"
                                    xStr = Mid(S, IIf(bLess, 2, 1))
                                    ' A parameter value that reads as a number is normalised, e.g.
                                    ' "<1,23456" becomes "<1.2346". Other text is kept as is so
                                    ' the checks below can report it.
                                    If IsNumeric(xStr) Then T(I2) = IIf(bLess, "<", "") & Replace(Math.Round(Val(xStr), 4), ",", ".")
                                End If
                            End If
                        Next

                        Add = False
                        For I2 = 0 To DTP.Rows.Count - 1
                            ' CT2 starts as the project ID, which completes "ProjectID = " in CT
                            ' when there is no station column.
                            If DTP.Rows(I2).Item("Name") = Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), "")) Then Add = True : T(1) = DTP.Rows(I2).Item("ID") : CT2 = T(1) : Exit For
                        Next

                        If Not Add Then
                            T(0) = "Project doesn't exist: " + Trim(Replace(oSheet.Cells(X, 1).Value, Chr(34), ""))
                        Else
                            For I2 = 2 To Y
                                If C(I2) = "StationID" Then
                                    Add = False
                                    For I3 = 0 To DTS.Rows.Count - 1
                                        ' A found station's ID replaces CT2 to complete "StationID
                                        ' = ". The station is looked up only within the row's
                                        ' project.
                                        If DTS.Rows(I3).Item("Name") = Trim(Replace(oSheet.Range(V(I2) & X).Value, Chr(34), "")) And DTS.Rows(I3).Item("ProjectID") = T(1) Then Add = True : T(I2) = DTS.Rows(I3).Item("ID") : CT2 = T(I2) : Exit For
                                    Next

                                    If Not Add Then T(0) = "Station doesn't exist: " + Trim(Replace(oSheet.Range(V(I2) & X).Value, Chr(34), "")) : GoTo Stop2

                                Else
                                    If C(I2) = "Date" Then
                                        If IsNothing(T(I2)) Then T(0) = "Invalid / empty date" : GoTo Stop2
                                        ' Each date, depth and value adds an AND condition, so the
                                        ' duplicate query matches the whole row and not just its
                                        ' key.
                                        CT2 += " AND [Date] =" + DateToS(T(I2))

                                    ElseIf C(I2) = "DepthF" Or C(I2) = "DepthT" Then
                                        S = Replace(T(I2), ",", ".")
                                        If Not IsNumeric(S) Then
                                            T(0) = "Invalid / empty depth"
                                            GoTo Stop2
                                        Else
                                            If Val(S) < 0 Then T(0) = "Negative depth" : GoTo Stop2
                                            T(I2) = Val(S) : CT2 += " AND " + C(I2) + " = " + Replace(T(I2), ",", ".")
                                        End If

                                    Else
                                        S = Replace(T(I2), ",", ".") : bLess = Mid(S, 1, 1) = "<"
                                        xStr = Mid(S, IIf(bLess, 2, 1))
                                        ' Unlike on the Vertical Import tab, an empty parameter
                                        ' cell is allowed here. It skips the numeric and limit
                                        ' checks, is stored as empty, and is matched in the query
                                        ' with IS Null.
                                        If S <> "" And Not IsNumeric(xStr) Then T(0) = "Invalid value" : GoTo Stop2
                                        If Val(xStr) < 0 Or bLess And Val(xStr) = 0 Then T(0) = "Negative value" : GoTo Stop2

                                        xStr = Replace(Math.Round(Val(xStr), 4), ",", ".")
                                        If S <> "" And Me.cLimit.Checked Then
                                            Num = IIf(bLess, Val(xStr) / 2, Val(xStr))
                                            If Min(I2) > 0 And Num < Min(I2) Or Max(I2) > 0 And Num > Max(I2) Then T(0) = "Value outside limit" : GoTo Stop2
                                        End If

                                        T(I2) = IIf(S = "", "", IIf(bLess, "<", "") & Val(xStr))

                                        ' Each non-empty value adds two conditions: the number
                                        ' itself, and a companion "[name<]" field that is non-zero
                                        ' for "<" values and zero otherwise. For example, "<0.5"
                                        ' for parameter Zn gives " AND [Zn] = 0.5 AND [Zn<] <> 0".
                                        CT2 &= " AND [" + C(I2) & IIf(S = "", "] IS Null", "] = " + xStr + " AND [" + C(I2) + "<]" & IIf(bLess, " <> 0", " = 0"))
                                    End If
                                End If
                            Next

                            ' Any existing row that matches the key and all the conditions marks
                            ' this row as a duplicate.
                            GetData(DTV, QSQL2(CT + CT2), True)
                            If DTV.Rows.Count > 0 Then T(0) = "Data already exists"
                        End If
Stop2:
                        DT(IT).Rows.Add(T)

                        If X Mod RStep = 0 Then My.Application.DoEvents()
                        If Cancel Then GoTo Done
                        fMain.rProgress.Value = X / R * fMain.rProgress.Maximum
                    Next

            End Select
        Next
' This is reached after the last tab, or early by GoTo when Cancel is set. In both cases the
' Finally block below still closes Excel.
Done:
        fMain.lStatus.Text = "" : fMain.rProgress.Value = 0

        Finally
        ' The workbook is closed without saving, Excel is quit and the references are cleared,
        ' whether the import finished, was cancelled or threw.
        If oBook IsNot Nothing Then oBook.Close(False)
        If exApp IsNot Nothing Then exApp.Quit()

        oSheet = Nothing : oBook = Nothing : exApp = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = exCultureInfo
        End Try

        ' The finished message appears only when the import was not cancelled.
        If Not Cancel Then
            MsgBox("Import data finished.", MsgBoxStyle.Information)
        End If
        ' The first checked tab is selected in lsTab. When none is checked, the selection is left
        ' as it was.
        For I = 0 To lsTab.Items.Count - 1
            If lsTab.GetItemChecked(I) Then
                lsTab.SelectedIndex = I
                Exit Sub
            End If
        Next
    End Sub

#End Region

End Class
