' Computes descriptive statistics for one selected parameter over the records picked by the
' project tree, group, date range and stratification filters, shows them in two grids and can
' export them to an Excel workbook. Load builds a fixed 29-row statistics table, and each filter
' event calls ViewStatistic, which runs several SQL queries into the shared DTC table and fills DT
' using Excel's worksheet functions. Export relies on the state the last ViewStatistic run left
' behind: DTC holding the per-record list, plus HasS, HasDp and Parameter. Both heavy methods
' switch the thread culture to en-US, poll the shared Cancel flag set by Esc, and restore the
' culture in their cleanup. Option Compare Text makes string "=", "<>" and Like comparisons in
' this file case-insensitive.
Option Compare Text

Public Class fStatisticD
    ''' <summary>
    ''' Statistics table whose 29 rows are addressed by fixed index in ViewStatistic, so the label
    ''' order set in Load must not change.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Information table of Project, Station, Date Range and Stratification rows, rebuilt by
    ''' ViewGrid with 2 rows, or 4 when HasS is set.
    ''' </summary>
    Private DTI As New DataTable
    ''' <summary>
    ''' Reused result table for every query in ViewStatistic; after a full run it holds the
    ''' per-record rows that Export writes out.
    ''' </summary>
    Private DTC As New DataTable
    ''' <summary>
    ''' The queries concatenate this directly after keywords such as "SELECT DISTINCT" and "ON", so
    ''' it must carry its own leading space.
    ''' </summary>
    Private Table As String
    ''' <summary>
    ''' Station-level flag: it adds the Station info rows and the Station join, and shifts every
    ''' export column right by one.
    ''' </summary>
    Private HasS As Boolean
    ''' <summary>
    ''' Set in ViewStatistic from the parameter node's parent name; it adds the two depth columns to
    ''' the export.
    ''' </summary>
    Private HasDp As Boolean
    Private Parameter As String
    Private ParameterQ As String
    Private Parameter1 As String
    Private Parameter2 As String
    Private Project As String
    Private Station As String
    Private FromQ As String
    Private ID As String
    ''' <summary>
    ''' Loop counter shared by Load, Export, ViewGrid and ViewStatistic; none of them calls another
    ''' of these from inside its own loop.
    ''' </summary>
    Private I As Integer
    Private I2 As Integer

    Private Sub bClose_Click(sender As Object, e As EventArgs) Handles bClose.Click
        'Close form
        DTC.Dispose()
        DTI.Dispose()
        DT.Dispose()
        Dispose()
    End Sub

    Private Sub bExport_Click(sender As Object, e As EventArgs) Handles bExport.Click
        'Export ke ms excel
        If MainProgress(True) Then
        ElseIf Not ExportToExcel(gDataI.Caption, "Statistic") Then
            Exit Sub
        Else
            Enable(False, True)
            Export()
            Enable(True)
        End If
    End Sub

    Private Sub bView_Click(sender As Object, e As EventArgs) Handles bView.Click
        'Menghitung dan menampilkan statistik
        ViewStatistic(True)
    End Sub

    Private Sub cGroup_CheckedChanged(sender As Object, e As EventArgs) Handles cGroup.CheckedChanged
        'Ambil daftar parameter
        ViewTree(TV, cGroup, lsGroup)
        If cGroup.Checked Then
            ViewStatistic()
        End If
    End Sub

    Private Sub cRangeD_CheckedChanged(sender As Object, e As EventArgs) Handles cRangeD.CheckedChanged
        'View statistik
        ViewStatistic()
    End Sub

    Private Sub cStratification_CheckedChanged(sender As Object, e As EventArgs) Handles cStratification.CheckedChanged
        'View statistik
        If HasS Then
            ViewStatistic()
        End If
    End Sub

    Private Sub fStatisticD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        'Cek jika tombol Esc di tekan
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub

    Private Sub fStatisticD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Ambil daftar group
        AddGroup(lsGroup)
        'Ambil daftar project
        ViewTree(TV, cGroup, lsGroup)
        'Ambil daftar parameter
        ViewParameter(tvP, False, False)
        'Ambil daftar stratification
        AddStratification(lsStratification)
        'Siapkan tabel descriptive information
        DTI.Columns.Add("Description")
        DTI.Columns.Add("Value")
        'Siapkan tabel descriptive statistik
        DT.Columns.Add("Description")
        DT.Columns.Add("Value")
        'Tambahkan data kosong
        For I = 0 To 28
            DT.Rows.Add()
        Next I
        'Add deskripsi
        DT.Rows(0)("Description") = "Dates Collected"
        DT.Rows(1)("Description") = "Points Collected"
        DT.Rows(2)("Description") = "Mode"
        DT.Rows(3)("Description") = "Mean"
        DT.Rows(4)("Description") = "Median"
        DT.Rows(5)("Description") = "Maximum Value"
        DT.Rows(6)("Description") = "Minimum Value"
        DT.Rows(7)("Description") = "Skewness"
        DT.Rows(8)("Description") = "Kurtosis"
        DT.Rows(9)("Description") = "Range"
        DT.Rows(10)("Description") = "90 Percentile"
        DT.Rows(11)("Description") = "80 Percentile"
        DT.Rows(12)("Description") = "70 Percentile"
        DT.Rows(13)("Description") = "60 Percentile"
        DT.Rows(14)("Description") = "50 Percentile"
        DT.Rows(15)("Description") = "40 Percentile"
        DT.Rows(16)("Description") = "30 Percentile"
        DT.Rows(17)("Description") = "20 Percentile"
        DT.Rows(18)("Description") = "10 Percentile"
        DT.Rows(19)("Description") = "Standard Deviation"
        DT.Rows(20)("Description") = "Standard Error"
        DT.Rows(21)("Description") = "99% Confidence Interval"
        DT.Rows(22)("Description") = "95% Confidence Interval"
        DT.Rows(23)("Description") = "90% Confidence Interval"
        DT.Rows(24)("Description") = "Points With ""<"""
        DT.Rows(25)("Description") = "Points Without ""<"""
        DT.Rows(26)("Description") = """<"" Minimum"
        DT.Rows(27)("Description") = """<"" Maximum"
        DT.Rows(28)("Description") = """<"" Range"
        'Set grid
        SetGrid(gDataI, DTI, True)
        SetGrid(gData, DT, True)
        'View grid statistik
        ViewGrid()
        'mencukupkan komponen form
        sForm.Height = Me.Height + 1
        pFilter.Top = sData.Top + sData.Height - pFilter.Height + 1
        sTV.Height = pFilter.Top - sTV.Top - 10
        TV.Height = sTV.Height - 3
        bView.Top = Me.Height - bView.Height - 9
        bExport.Top = bView.Top
        bClose.Top = bView.Top
    End Sub

    Private Sub lsGroup_Change(sender As Object, e As EventArgs) Handles lsGroup.Change
        If cGroup.Checked Then
            'Ubah daftar project
            ViewTree(TV, cGroup, lsGroup)
            'View statistik
            ViewStatistic()
        End If
    End Sub

    Private Sub lsDate1_Validated(sender As Object, e As EventArgs) Handles lsDate1.Validated
        'View statistik
        If cRangeD.Checked Then
            ViewStatistic()
        End If
    End Sub

    Private Sub lsDate2_Validated(sender As Object, e As EventArgs) Handles lsDate2.Validated
        'View statistik
        If cRangeD.Checked Then
            ViewStatistic()
        End If
    End Sub

    Private Sub lsStratification_Change(sender As Object, e As EventArgs) Handles lsStratification.Change
        'View statistik
        If HasS And cStratification.Checked Then
            ViewStatistic()
        End If
    End Sub

    Private Sub tvP_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvP.AfterSelect
        'View statistik
        ViewStatistic()
    End Sub

    ''' <summary>
    ''' Export only chooses the main form's caption: "Exporting Descriptive Statistic" instead of
    ''' "Calculating Statistic".
    ''' </summary>
    Sub Enable(Flag As Boolean, Optional ByVal Export As Boolean = False)
        'Mengatur seluruh komponen pada form
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        gDataI.Enabled = Flag
        gData.Enabled = Flag
        bView.Enabled = Flag
        bExport.Enabled = Flag
        bClose.Enabled = Flag
        'Mengatur komponen - komponen main form
        mProcedure.Enable(Flag, IIf(Export, "Exporting Descriptive", "Calculating") & " Statistic")
    End Sub

    Sub Export()
        'Export data ke ms excel
        On Error GoTo L1
        'Untuk menyimpan separator untuk pemisah decimal value
        Dim SeparatorDecimal As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        'Deklarasi variabel
        Dim ExcelApp As Object
        Dim ExcelBook As Object
        Dim ExcelSheet As Object
        ' First sheet row of the statistics block; the info rows start at row 3 and are followed
        ' by one blank row, so 4 info rows put it at 8 and 2 info rows at 6.
        Dim StatsRow As Integer = IIf(HasS, 8, 6)
        ' Value column is the last of A Project, [Station], Date, [From, To Depth], Value; with
        ' station and depth that is F (6), with neither it is C (3).
        Dim StatsColumnX As String = IIf(HasS, IIf(HasDp, "F", "D"), IIf(HasDp, "E", "C"))
        Dim StatsColumnA As Integer = IIf(HasS, IIf(HasDp, 6, 4), IIf(HasDp, 5, 3))
        'Ubah separator untuk pemisah decimal value menjadi titik
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        'Buka ms excell
        ExcelApp = New Microsoft.Office.Interop.Excel.Application
        'Buat workbook baru
        ExcelBook = ExcelApp.Workbooks.Add
        'Hapus worksheet tidak terpakai
        I = ExcelBook.Worksheets.Count
        ' Deletes from the highest index down to 2 so the remaining indices stay valid and only
        ' one sheet is left.
        While I >= 2
            ExcelBook.Worksheets(I).Delete
            I = I - 1
        End While
        'Ubah nama worksheet
        ExcelSheet = ExcelBook.Worksheets(1)
        ExcelSheet.Name = "Statistic"
        'Pilih worksheet
        ExcelSheet.Select()
        'Pilih cell
        ExcelSheet.Cells.Select()
        'Set font
        ExcelSheet.Cells.Font.Name = "Calibri"
        ExcelSheet.Cells.Font.Size = 10
        'Set row height
        ExcelSheet.Cells.RowHeight = 14.25
        'Set kolum width
        ExcelSheet.Cells.Columns.ColumnWidth = 6.43
        'Set rata tegak
        ExcelSheet.Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        'Style pada title
        ExcelSheet.Rows("1:2").Font.Bold = True
        ExcelSheet.Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        'Atur warna background pada project, station, date dan parameter
        ExcelSheet.Range("A1:" & Chr(StatsColumnA + 63) & "2").Interior.Color = RGB(149, 179, 215)
        'Atur warna background pada column Value
        ExcelSheet.Range(StatsColumnX & "1:" & StatsColumnX & "2").Interior.Color = RGB(194, 214, 154)
        'Atur warna background untuk Data
        ExcelSheet.Range(Chr(StatsColumnA + 66) & "1:" & Chr(StatsColumnA + 67) & "2").Interior.Color = RGB(178, 161, 199)
        ExcelSheet.Range(Chr(StatsColumnA + 66) & "3:" & Chr(StatsColumnA + 66) & (DTI.Rows.Count + 2)).Interior.Color = RGB(149, 179, 215)
        ' Covers the rows from StatsRow to StatsRow + 28, one for each DT row.
        ExcelSheet.Range(Chr(StatsColumnA + 66) & StatsRow & ":" & Chr(StatsColumnA + 66) & (StatsRow + DT.Rows.Count - 1)).Interior.Color = RGB(194, 214, 154)
        'Set lebar column 
        ExcelSheet.Columns("A").ColumnWidth = 20.71
        ExcelSheet.Columns(IIf(HasS, "C:", "B:") & StatsColumnX).ColumnWidth = 10
        ExcelSheet.Columns(IIf(HasS, "C", "B")).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        ' The three widths below cover the spacer, label and value columns of the statistics
        ' block, matching the +65, +66 and +67 offsets used above.
        ExcelSheet.Columns(IIf(HasS, IIf(HasDp, "G", "E"), IIf(HasDp, "F", "D"))).ColumnWidth = 2.86
        ExcelSheet.Columns(IIf(HasS, IIf(HasDp, "H", "F"), IIf(HasDp, "G", "E"))).ColumnWidth = 20.71
        ExcelSheet.Columns(IIf(HasS, IIf(HasDp, "I", "G"), IIf(HasDp, "H", "F"))).ColumnWidth = 35
        ExcelSheet.Columns(IIf(HasS, IIf(HasDp, "I", "G"), IIf(HasDp, "H", "F"))).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
        If HasS Then
            ExcelSheet.Columns("B").ColumnWidth = 20.71
        End If
        'Posisikan cell
        ExcelSheet.Cells(3, 1).Select()
        'Tulis project
        ExcelSheet.Cells(1, 1) = "Project Name"
        ExcelSheet.Cells(1, IIf(HasS, 3, 2)) = "Date"
        ExcelSheet.Cells(1, StatsColumnA) = Parameter
        ExcelSheet.Cells(2, StatsColumnA) = Mid(tvP.SelectedNode.Name, 4)
        'Tulis lokasi
        If HasS Then
            ExcelSheet.Cells(1, 2) = "Station Name"
        End If
        If HasDp Then
            ExcelSheet.Cells(1, StatsColumnA - 2) = "From Depth"
            ExcelSheet.Cells(2, StatsColumnA - 2) = "m"
            ExcelSheet.Cells(1, StatsColumnA - 1) = "To Depth"
            ExcelSheet.Cells(2, StatsColumnA - 1) = "m"
        End If
        'Tulis deskripsi parameter
        StatsColumnA = StatsColumnA + 2
        ExcelSheet.Cells(1, StatsColumnA) = Parameter & " Descriptive Statistics"
        ExcelSheet.Range(Chr(StatsColumnA + 64) & "1" & ":" & Chr(StatsColumnA + 65) & "2").Merge()
        ' The value column is centred as a whole, so only the info values are turned back to
        ' left-aligned.
        ExcelSheet.Range(Chr(StatsColumnA + 65) & "3" & ":" & Chr(StatsColumnA + 65) & (StatsRow - 1)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
        'Tulis hasil statistik info
        For I = 0 To DTI.Rows.Count - 1
            ExcelSheet.Cells(I + 3, StatsColumnA) = DTI.Rows(I)("Description")
            ExcelSheet.Cells(I + 3, StatsColumnA + 1) = DTI.Rows(I)("Value")
        Next I
        'Tulis hasil statistik
        For I = 0 To DT.Rows.Count - 1
            ExcelSheet.Cells(I + StatsRow, StatsColumnA) = DT.Rows(I)("Description")
            ExcelSheet.Cells(I + StatsRow, StatsColumnA + 1) = DT.Rows(I)("Value")
        Next I
        'Tulis daftar data
        StatsRow = 3
        ' Expects DTC to hold the final ViewStatistic query, with the ProjectN, Date, DepthF,
        ' DepthT and optional StationN columns.
        For I = 0 To DTC.Rows.Count - 1
            With DTC.Rows(I)
                'Tulis project
                ExcelSheet.Cells(StatsRow, 1) = .Item("ProjectN")
                ExcelSheet.Cells(StatsRow, IIf(HasS, 3, 2)) = .Item("Date")
                ExcelSheet.Cells(StatsRow, IIf(HasS, IIf(HasDp, 6, 4), IIf(HasDp, 5, 3))) = Replace(Math.Round(DTC.Rows(I).Item(Parameter), 4), ",", ".")
                'Tulis lokasi
                If HasS Then
                    ExcelSheet.Cells(StatsRow, 2) = .Item("StationN")
                End If
                If HasDp Then
                    ExcelSheet.Cells(StatsRow, IIf(HasS, 4, 3)) = Replace(.Item("DepthF"), ",", ".")
                    ExcelSheet.Cells(StatsRow, IIf(HasS, 5, 4)) = Replace(.Item("DepthT"), ",", ".")
                End If
            End With
            'Cek apakah cancel
            My.Application.DoEvents()
            If Cancel Then
                Exit For
            Else
                'Atur progress bar
                fMain.rProgress.Value = (I + 1) / DTC.Rows.Count * fMain.rProgress.Maximum
            End If
            StatsRow = StatsRow + 1
        Next I
L0:
        ' Reached after the loop or after an error; a cancelled or failed export closes without
        ' saving, otherwise the book is saved to FileName.
        If ExcelBook IsNot Nothing Then
            If Cancel Then
                'Tutup workbook
                ExcelBook.Close(False)
            Else
                'Tutup workbook
                ExcelBook.Close(True, FileName)
            End If
        End If
        'Tutup aplikasi ms excel
        If ExcelApp IsNot Nothing Then ExcelApp.Quit()
        'Jika proses tidak cancel
        If Not Cancel Then
            'Beri pemberitahuan proses selesai
            MsgBox("Exporting statistic finished.", vbInformation)
        End If
        'Hapus variabel
        ExcelSheet = Nothing
        ExcelBook = Nothing
        ExcelApp = Nothing
        'Kembalikan separator untuk pemisah decimal value 
        System.Threading.Thread.CurrentThread.CurrentCulture = SeparatorDecimal
        Exit Sub
L1:
        MsgBox(Err.Description, vbOKOnly)
        Cancel = True
        GoTo L0
    End Sub

    Sub ViewGrid()
        'mengosongkan tabel descriptive information
        DTI.Rows.Clear()
        'Tambahkan data kosong
        For I = 0 To IIf(HasS, 3, 1)
            DTI.Rows.Add()
        Next I
        'tambahkan deskripsi dan data information
        DTI.Rows(0)("Description") = "Project"
        DTI.Rows(1)("Description") = IIf(HasS, "Station", "Date Range")
        If HasS Then
            DTI.Rows(2)("Description") = "Date Range"
            DTI.Rows(3)("Description") = "Stratification"
        End If
        'Edit tinggi komponen grid statistik
        gDataI.Height = IIf(HasS, 97, 61)
        sDataI.Height = gDataI.Height + 10
        'Atur posisi komponen
        sData.Top = sDataI.Top + sDataI.Height
        sData.Height = Me.Height - sData.Top - 44
        gData.Top = sData.Top + 1
        gData.Height = sData.Height - 1
        'Ubah caption grid
        gDataI.Caption = Parameter & " Descriptive Statistic"
    End Sub

    ''' <summary>
    ''' Maps step Index of 22 calculation steps onto the main progress bar, e.g. step 11 shows half,
    ''' and returns Cancel so the caller can jump to cleanup.
    ''' </summary>
    Function ViewProgress(ByVal Index As Integer) As Boolean
        'Cek apakah cancel
        My.Application.DoEvents()
        fMain.rProgress.Value = Index / 22 * fMain.rProgress.Maximum
        Return Cancel
    End Function

    Sub ViewStatistic(Optional Message As Boolean = False)
        'Menghitung dan mengampilkan statistik
        Dim D1, D2 As DateTime
        Dim F, T As String
        Dim V As Double
        Dim N As Double
        Dim Avg As Double
        Dim HasMinimum As Boolean
        Dim Count, Count2, Count3 As Long
        ' Passes the filter controls and the form's query fields; a False result stops the run.
        ' bView passes Message True, while filter events pass False.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, 0, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, ID, "", Message) Then Exit Sub
        ' On error the message is shown and L0 runs; ExcelApp is still Nothing if the error comes
        ' before Excel starts, and the check at L0 allows for that.
        On Error GoTo L1
        'Untuk menyimpan separator untuk pemisah decimal value
        Dim SeparatorDecimal As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        'Set condition IS NOT Null untuk parameter
        Dim ParameterN As String = " [" & Parameter & "] "
        Dim ParameterL As String = " [" & Parameter & "<] "
        Dim ParameterNN As String = "" : ParameterNN = " AND " & ParameterN & " IS NOT Null "
        'Cek jika depth digunakan
        HasDp = (Mid(tvP.SelectedNode.Parent.Name, 2, 2) = "Dp")
        'View grid
        ViewGrid()
        'Kosongkan kolom Value
        For I = 0 To DT.Rows.Count - 1
            DT.Rows(I)("Value") = ""
        Next I
        'Ambil data
        GetData(DTC, QSQL2("SELECT DISTINCT" & Table & ".[Date]" & FromQ & ParameterNN & "ORDER BY" & Table & ".[Date]"), True)
        'Ambil tanggal awal dan ahkir
        If cRangeD.Checked Then
            'Ambil dari inputan user
            If Not IsDBNull(lsDate1.Value) Then D1 = CDate(lsDate1.Value)
            If Not IsDBNull(lsDate2.Value) Then D2 = CDate(lsDate2.Value)
        Else
            If DTC.Rows.Count > 0 Then
                'Dari data
                D1 = CDate(DTC.Rows(0).Item("Date"))
                D2 = CDate(DTC.Rows(DTC.Rows.Count - 1).Item("Date"))
            End If
        End If
        'Konversi tanggal awal dan tanggal ahkir
        F = IIf(D1 = Date.MinValue, "", D1 & "")
        T = IIf(D2 = Date.MinValue, "", D2 & "")
        F = IIf(F = T, F, IIf((F <> "") And (T <> ""), F & "  to  " & T, IIf(F = "", T, F)))
        If F Like "*0:00:00" Then F = ""
        'Tulis project
        DTI.Rows(0)("Value") = Project
        DTI.Rows(1)("Value") = IIf(HasS, Station, F)
        If HasS Then
            DTI.Rows(2)("Value") = F
            DTI.Rows(3)("Value") = IIf(cStratification.Checked, lsStratification.Text, "All")
        End If
        'Tulis total data
        DT.Rows(0)("Value") = DTC.Rows.Count
        'Ambil data tidak kurang dari minimun
        GetData(DTC, QSQL2("SELECT" & ParameterN & FromQ & ParameterNN & "AND" & ParameterL & "<> 0 ORDER BY" & ParameterN), True)
        'Count total data tidak kurang dari minimun
        Count = DTC.Rows.Count
        'Tulis total data tidak kurang dari minimun
        DT.Rows(24)("Value") = Count
        'Tulis minimun, maksimun dan range data tidak kurang dari minimun
        If Count > 0 Then
            DT.Rows(26)("Value") = Math.Round(DTC.Rows(0).Item(Parameter), 4)
            DT.Rows(27)("Value") = Math.Round(DTC.Rows(Count - 1).Item(Parameter), 4)
            DT.Rows(28)("Value") = Math.Round(DTC.Rows(Count - 1).Item(Parameter) - DTC.Rows(0).Item(Parameter), 4)
        End If
        'Ambil daftar data
        GetData(DTC, QSQL2("SELECT Round(" & ParameterQ & ", 4) AS" & ParameterN & ", Count(Round(" & ParameterQ & ", 4)) AS [" & Parameter & "_]" & FromQ & ParameterNN & "GROUP BY Round(" & ParameterQ & ", 4) ORDER BY Count(Round(" & ParameterQ & ", 4)) DESC"), True)
        'tentukan jika terdapat data yang mempunyai syarat
        If DTC.Rows.Count > 0 Then
            HasMinimum = (DTC.Rows(0).Item(Parameter & "_") > 1)
        End If
        'Get cat data
        GetData(DTC, QSQL2("SELECT Project.Name AS ProjectN," & IIf(HasS, " Station.Name AS StationN,", "") & Table & ".[Date]," & Table & ".DepthF," & Table & ".DepthT, Round(" & ParameterQ & ", 4) AS" & ParameterN & " FROM ((" & Table & " LEFT JOIN " & IIf(HasS, "Station ON" & Table & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID)" & IIf(cStratification.Checked, " LEFT JOIN Metalimnion ON" & Table & ".StationID = Metalimnion.StationID AND" & Table & ".[Date] = Metalimnion.[Date]", ""), "Project ON" & Table & ".ProjectID = Project.ID))") & " WHERE " & ID & ParameterNN & "ORDER BY" & Table & ".[Date]" & IIf(HasDp, "," & Table & ".DepthF," & Table & ".DepthT", "")), True)
        'Count total data
        Count2 = DTC.Rows.Count
        'Count total data tidak kurang dari minimun
        Count3 = Count2 - Count
        'Add total data
        DT.Rows(1)("Value") = Count2
        DT.Rows(25)("Value") = Count3
        ' Stops before Enable(False) and the culture change, so there is nothing to undo here.
        If Count2 <= 0 Then Exit Sub
        Dim Data() As Double
        ReDim Data(Count2 - 1)
        'Ambil daftar data
        For I = 0 To Count2 - 1
            Data(I) = DTC.Rows(I).Item(Parameter)
        Next I
        'Disable
        Enable(False)
        'Set current language
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        'Buat excel app
        Dim ExcelApp As Object = New Microsoft.Office.Interop.Excel.Application
        'Ambil worksheet function
        With ExcelApp.WorksheetFunction
            'Average 
            Avg = .Average(Data)
            'Progress
            If ViewProgress(1) Then GoTo L0
            'Standard deviation 
            If Count2 > 1 Then
                V = .StDev(Data)
                'Progress
                If ViewProgress(2) Then GoTo L0
            End If
            'Mode
            If HasMinimum Then
                DT.Rows(2)("Value") = Math.Round(.Mode(Data), 4)
                'Progress
                If ViewProgress(3) Then GoTo L0
            End If
            'Tulis average
            DT.Rows(3)("Value") = Math.Round(Avg, 4)
            'Progress
            If ViewProgress(4) Then GoTo L0
            'Median 
            DT.Rows(4)("Value") = Math.Round(.Median(Data), 4)
            'Progress
            If ViewProgress(5) Then GoTo L0
            'Max 
            DT.Rows(5)("Value") = Math.Round(.Max(Data), 4)
            'Progress
            If ViewProgress(6) Then GoTo L0
            'Min 
            DT.Rows(6)("Value") = Math.Round(.Min(Data), 4)
            'Progress
            If ViewProgress(7) Then GoTo L0
            'Skewness 
            If V <> 0 And Count2 > 3 Then
                DT.Rows(7)("Value") = Math.Round(.Skew(Data), 4)
                'Progress
                If ViewProgress(8) Then GoTo L0
            End If
            'Kurtosis
            If V <> 0 And Count2 > 4 Then
                DT.Rows(8)("Value") = Math.Round(.Kurt(Data), 4)
                'Progress
                If ViewProgress(9) Then GoTo L0
            End If
            'Range 
            DT.Rows(9)("Value") = .Round(.Max(Data) - .Min(Data), 4)
            'Progress
            If ViewProgress(10) Then GoTo L0
            'Percentile .9 
            DT.Rows(10)("Value") = Math.Round(.Percentile(Data, 0.9), 4)
            'Progress
            If ViewProgress(11) Then GoTo L0
            'Percentile .8 
            DT.Rows(11)("Value") = Math.Round(.Percentile(Data, 0.8), 4)
            'Progress
            If ViewProgress(12) Then GoTo L0
            'Percentile .7
            DT.Rows(12)("Value") = Math.Round(.Percentile(Data, 0.7), 4)
            'Progress
            If ViewProgress(13) Then GoTo L0
            'Percentile .6
            DT.Rows(13)("Value") = Math.Round(.Percentile(Data, 0.6), 4)
            'Progress
            If ViewProgress(14) Then GoTo L0
            'Percentile .5
            DT.Rows(14)("Value") = Math.Round(.Percentile(Data, 0.5), 4)
            'Progress
            If ViewProgress(15) Then GoTo L0
            'Percentile .4
            DT.Rows(15)("Value") = Math.Round(.Percentile(Data, 0.4), 4)
            'Progress
            If ViewProgress(16) Then GoTo L0
            'Percentile .3
            DT.Rows(16)("Value") = Math.Round(.Percentile(Data, 0.3), 4)
            'Progress
            If ViewProgress(17) Then GoTo L0
            'Percentile .2
            DT.Rows(17)("Value") = Math.Round(.Percentile(Data, 0.2), 4)
            'Progress
            If ViewProgress(18) Then GoTo L0
            'Percentile .1
            DT.Rows(18)("Value") = Math.Round(.Percentile(Data, 0.1), 4)
            'Progress
            If ViewProgress(19) Then GoTo L0
            'Tulis standar deviasi
            DT.Rows(19)("Value") = Math.Round(V, 4)
            'Standar error
            DT.Rows(20)("Value") = Math.Round(V / Math.Sqrt(Count2), 4)
            'Confidence interval
            If V <> 0 Then
                'Confidence .99
                N = .Confidence(0.01, V, Count2)
                DT.Rows(21)("Value") = Math.Round(N, 4) & " (" & Math.Round(Avg - N, 4) & " - " & Math.Round(Avg + N, 4) & ")"
                'Progress
                If ViewProgress(20) Then GoTo L0
                'Confidence .95
                N = .Confidence(0.05, V, Count2)
                DT.Rows(22)("Value") = Math.Round(N, 4) & " (" & Math.Round(Avg - N, 4) & " - " & Math.Round(Avg + N, 4) & ")"
                'Progress
                If ViewProgress(21) Then GoTo L0
                'Confidence .9
                N = .Confidence(0.1, V, Count2)
                DT.Rows(23)("Value") = Math.Round(N, 4) & " (" & Math.Round(Avg - N, 4) & " - " & Math.Round(Avg + N, 4) & ")"
                'Progress
                If ViewProgress(22) Then GoTo L0
            End If
        End With
' Reached on completion, on cancel or after an error; it quits Excel, restores the saved culture
' and re-enables the controls.
L0:     'Tutup aplikasi excel
        If ExcelApp IsNot Nothing Then ExcelApp.Quit()
        'Hapus objek
        ExcelApp = Nothing
        'Kembalikan separator untuk pemisah decimal value 
        System.Threading.Thread.CurrentThread.CurrentCulture = SeparatorDecimal
        'Enable
        Enable(True)
        Exit Sub
L1:     MsgBox(Err.Description, vbOKOnly)
        Cancel = True
        GoTo L0
    End Sub
End Class
