' Summarises one selected parameter as maximum, minimum and average per day, month or year, and
' can export the raw readings with that summary to an Excel sheet. Every filter change calls
' ViewStatistic. That lets HasID check the selection and fill the shared fields (Table, Parameter,
' ParameterQ, FromQ, HasS, Project, Station), then refills the info grid through ViewGrid and
' loads the grouped query into DT. Export reads those same fields and the DTI and DT tables, so it
' follows the last ViewStatistic run. Option Compare Text makes string comparisons such as TimeF =
' "Time" case-insensitive.
Option Compare Text
Public Class fStatisticA
#Region " Variable "
    ''' <summary>
    ''' DTI holds the Description/Value info rows and DT the grouped rows shown in gData. DTC is a
    ''' scratch table that each query overwrites.
    ''' </summary>
    Private DT As DataTable = New DataTable, DTI As DataTable = New DataTable, DTC As DataTable = New DataTable
    Private Table, StratificationQ, Parameter, ParameterQ As String
    Private HasS As Boolean
    Private Project, Station As String, FromQ, TimeF As String
    ''' <summary>
    ''' RC is the last row index returned by GetData, so -1 means no rows. IU is the selected time
    ''' unit index: 0 for date, 1 for month and 2 for year.
    ''' </summary>
    Private RC As Integer = -1, I, IU As Integer
#End Region

#Region " Form "
    Private Sub fStatisticA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets the shared Cancel flag, which the export loop checks after each row.
        If e.KeyChar = Chr(27) Then Cancel = True
    End Sub
    Private Sub fStatisticA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddGroup(lsGroup)
        ViewTree(TV, cGroup, lsGroup)
        ViewParameter(tvP, False, False)
        AddTimeUnit(lsTimeU, True, True)
        AddStratification(lsStratification)
        DTI.Columns.Add("Description")
        DTI.Columns.Add("Value")
        DT.Columns.Add("Time")
        DT.Columns.Add("Max")
        DT.Columns.Add("Min")
        DT.Columns.Add("Avg")
        SetGrid(gDataI, DTI, True)
        SetGrid(gData, DT, True)
        ViewGrid()

        ' Layout is stretched to the form height after the grids exist, so the filter panel sits
        ' flush with the bottom of sData.
        sForm.Height = Me.Height + 1
        pFilter.Top = (sData.Top + sData.Height) - pFilter.Height + 1
        sTV.Height = pFilter.Top - sTV.Top - 10
        TV.Height = sTV.Height - 3

        bView.Top = Me.Height - bView.Height - 9
        bExport.Top = bView.Top
        bClose.Top = bView.Top
    End Sub
#End Region

#Region " Control "
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        ' The three tables are disposed before the form itself.
        DTC.Dispose()
        DTI.Dispose()
        DT.Dispose()
        Dispose()
    End Sub
    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        ' Nothing is exported when MainProgress returns True or ExportToExcel returns False.
        ' Controls are disabled only around the export itself.
        If MainProgress(True) Then Exit Sub
        If Not ExportToExcel(gDataI.Caption, "Statistic") Then Exit Sub
        Enable(False)
        Export()
        Enable(True)
    End Sub
    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewStatistic(True)
    End Sub
#End Region

#Region " Filter "
#Region " Group "
    Private Sub cGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ViewTree(TV, cGroup, lsGroup)
        If cGroup.Checked Then ViewStatistic()
    End Sub
    Private Sub lsGroup_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        ' The tree and statistics are refreshed only while grouping is checked.
        If Not cGroup.Checked Then Exit Sub
        ViewTree(TV, cGroup, lsGroup)
        ViewStatistic()
    End Sub
#End Region

#Region " Parameter "
    Private Sub tvP_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvP.AfterSelect
        ViewStatistic()
    End Sub
#End Region

#Region " Stratification "
    Private Sub cStratification_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cStratification.CheckedChanged
        ' Stratification only matters when the current selection has stations, so HasS gates the
        ' refresh.
        If HasS Then ViewStatistic()
    End Sub
    Private Sub lsStratification_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If HasS And cStratification.Checked Then ViewStatistic()
    End Sub
#End Region

#Region " Date Range "
    Private Sub cRangeD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged
        ViewStatistic()
    End Sub
    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated
        If cRangeD.Checked Then ViewStatistic()
    End Sub
    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then ViewStatistic()
    End Sub
#End Region

#Region " Time Unit "
    Private Sub lsTimeU_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        ' IU is stored before the refresh because ViewStatistic reads the unit from IU, not from
        ' the list.
        IU = lsTimeU.SelectedIndex
        ViewStatistic()
    End Sub
#End Region
#End Region

#Region " Function "
    Public Sub Enable(ByVal Flag As Boolean)
        cGroup.Enabled = Flag
        lsGroup.Enabled = Flag
        TV.Enabled = Flag
        pFilter.Enabled = Flag
        gDataI.Enabled = Flag
        gData.Enabled = Flag

        bView.Enabled = Flag
        bExport.Enabled = Flag
        bClose.Enabled = Flag

        ' The shared progress area is switched on or off with the export caption.
        mProcedure.Enable(Flag, "Exporting Average Statistic")
    End Sub
    Public Sub Export()
        On Error GoTo PrErr
        Dim LC As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim xlApp As Object, xlBook As Object, xlSheet As Object
        ' Looks up the Category row whose name is Table without its first two characters and its
        ' last one. For a ten-character Table that is characters 3 to 9. That row's depth columns
        ' decide HasD.
        Call GetData(DTC, QSQL("SELECT * FROM Category WHERE Name = " & Chr(34) & Mid(Table, 3, Len(Table) - 3) & Chr(34)), True)
        Dim HasD As Boolean = DTC.Rows(0)("ColumnDpF") & "" <> "" And DTC.Rows(0)("ColumnDpT") & "" <> ""
        ' SCell is the parameter column: 3 (C) plain, 5 (E) with depths, 4 (D) with stations, 6
        ' (F) with both. Cell is the same column as a letter. FirstRow leaves room for 3 or 5 info
        ' rows from row 3, a blank row and a header row.
        Dim FirstRow As Integer = IIf(HasS, 10, 8), Cell As String = IIf(HasS, IIf(HasD, "F", "D"), IIf(HasD, "E", "C")), SCell As Integer = IIf(HasS, IIf(HasD, 6, 4), IIf(HasD, 5, 3))
        ' Raw readings query. With stations, FromQ gets an extra opening parenthesis and a LEFT
        ' JOIN from Station to Project so the project name can be selected. Rows with a null
        ' parameter are dropped, and rows are ordered by date, then by depths when present.
        Call GetData(DTC, QSQL2("SELECT Project.Name AS ProjectN," & IIf(HasS, " Station.Name AS StationN,", "") & Table & ".[Date]," & Table & ".DepthF," & Table & ".DepthT, " & ParameterQ & " AS [" & Parameter & "]" & IIf(HasS, Replace(Replace(FromQ, " FROM (", " FROM (("), "Station.ID)", "Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID)"), FromQ) & " AND [" & Parameter & "] IS NOT Null ORDER BY" & Table & ".[Date]" & IIf(HasD, "," & Table & ".DepthF," & Table & ".DepthT", "")), True)
        ' Culture is forced to en-US while Excel is driven and restored at PrEnd, on success or
        ' error.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        xlApp = New Microsoft.Office.Interop.Excel.Application
        xlBook = xlApp.Workbooks.Add
        I = xlBook.Worksheets.Count
        ' Deletes every worksheet after the first, so the workbook has a single sheet.
        Do While I >= 2
            xlBook.Worksheets(I).Delete()
            I += -1
        Loop
        xlSheet = xlBook.Worksheets(1)
        xlSheet.Name = "Statistic"
        xlSheet.Select()
        With xlSheet
            .Cells.Select()
            .Cells.Font.Name = "Calibri"
            .Cells.Font.Size = 10
            .Cells.RowHeight = 14.25
            .Cells.Columns.ColumnWidth = 6.43
            .Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
            .Rows("1:2").Font.Bold = True
            .Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            ' Chr(n + 64) turns a column number into its letter. SCell - 1 gives the header block
            ' before the parameter column. SCell + 2 to SCell + 5 is the summary block, one gap
            ' column to the right.
            .Range("A1:" & Chr(SCell + 63) & "2").Interior.Color = RGB(149, 179, 215)
            .Range(Cell & "1:" & Cell & "2").Interior.Color = RGB(194, 214, 154)
            .Range(Chr(SCell + 66) & "1:" & Chr(SCell + 69) & "2").Interior.Color = RGB(178, 161, 199)
            .Range(Chr(SCell + 66) & "3:" & Chr(SCell + 66) & (DTI.Rows.Count + 2)).Interior.Color = RGB(149, 179, 215)
            .Range(Chr(SCell + 66) & (FirstRow - 1) & ":" & Chr(SCell + 69) & (FirstRow - 1)).Interior.Color = RGB(178, 161, 199)
            .Range(Chr(SCell + 66) & (FirstRow - 1) & ":" & Chr(SCell + 69) & (FirstRow - 1)).Font.Bold = True
            .Range(Chr(SCell + 66) & FirstRow & ":" & Chr(SCell + 66) & (FirstRow + DT.Rows.Count - 1)).Interior.Color = RGB(194, 214, 154)
            .Columns("A").ColumnWidth = 20.71
            .Columns(IIf(HasS, "C:", "B:") & Cell).ColumnWidth = 10
            .Columns(IIf(HasS, "C", "B")).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            ' The gap column is SCell + 1, made narrow. The next one, the first summary column, is
            ' widened for the labels.
            .Columns(IIf(HasS, IIf(HasD, "G", "E"), IIf(HasD, "F", "D"))).ColumnWidth = 2.86
            .Columns(IIf(HasS, IIf(HasD, "H", "F"), IIf(HasD, "G", "E"))).ColumnWidth = 13.57
            .Columns(Chr(SCell + 67) & ":" & Chr(SCell + 69)).ColumnWidth = 10
            .Columns(Chr(SCell + 66) & ":" & Chr(SCell + 69)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            If HasS Then .Columns("B").ColumnWidth = 20.71
            .Cells(3, 1).Select()
            .Cells(1, 1) = "Project Name"
            .Cells(1, IIf(HasS, 3, 2)) = "Date"
            .Cells(1, SCell) = Parameter
            ' Row 2 under the parameter name gets the selected parameter node's name from its
            ' fourth character onward.
            .Cells(2, SCell) = Mid(tvP.SelectedNode.Name, 4)
            If HasS Then .Cells(1, 2) = "Station Name"
            If HasD Then
                .Cells(1, SCell - 2) = "From Depth"
                .Cells(2, SCell - 2) = "m"
                .Cells(1, SCell - 1) = "To Depth"
                .Cells(2, SCell - 1) = "m"
            End If
            ' From here on, SCell points at the first summary column. With SCell 3, the summary
            ' fills E to H and the gap is D.
            SCell += 2
            .Cells(1, SCell) = Parameter & " Average Statistics"
            .Range(Chr(SCell + 64) & "1:" & Chr(SCell + 67) & "2").Merge()
            ' Only the label and value columns of the info rows, rows 3 to FirstRow - 2, are
            ' left-aligned.
            .Range(Chr(SCell + 64) & "3:" & Chr(SCell + 65) & (FirstRow - 2)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
            .Cells(FirstRow - 1, SCell) = gData.Columns(0).Caption
            .Cells(FirstRow - 1, SCell + 1) = "Maximum"
            .Cells(FirstRow - 1, SCell + 2) = "Minimum"
            .Cells(FirstRow - 1, SCell + 3) = "Average"
            For I = 0 To DTI.Rows.Count - 1
                .Cells(I + 3, SCell) = DTI.Rows(I)("Description")
                .Cells(I + 3, SCell + 1) = DTI.Rows(I)("Value")
            Next : For I = 0 To DT.Rows.Count - 1
                ' Month-year labels get a leading apostrophe so Excel stores them as text instead
                ' of converting them to dates.
                .Cells(I + FirstRow, SCell) = IIf(TimeF = "Time", "'", "") & DT.Rows(I)(TimeF)
                .Cells(I + FirstRow, SCell + 1) = DT.Rows(I)("Max")
                .Cells(I + FirstRow, SCell + 2) = DT.Rows(I)("Min")
                .Cells(I + FirstRow, SCell + 3) = DT.Rows(I)("Avg")
            Next
        End With
        ' Raw readings start at row 3 and share rows with the summary block to their right.
        FirstRow = 3
        For I = 0 To DTC.Rows.Count - 1
            With DTC.Rows(I)
                xlSheet.Cells(FirstRow, 1) = .Item("ProjectN")
                xlSheet.Cells(FirstRow, IIf(HasS, 3, 2)) = .Item("Date")
                ' Values are rounded to 4 places, and any comma decimal separator is turned into a
                ' dot.
                xlSheet.Cells(FirstRow, IIf(HasS, IIf(HasD, 6, 4), IIf(HasD, 5, 3))) = Replace(Math.Round(DTC.Rows(I)(Parameter), 4), ",", ".")
                If HasS Then xlSheet.Cells(FirstRow, 2) = .Item("StationN")
                If HasD Then
                    xlSheet.Cells(FirstRow, IIf(HasS, 4, 3)) = Replace(.Item("DepthF"), ",", ".")
                    xlSheet.Cells(FirstRow, IIf(HasS, 5, 4)) = Replace(.Item("DepthT"), ",", ".")
                End If
            End With
            ' DoEvents lets the Escape key press be handled, so Cancel can stop the loop mid-way.
            ' Rows written so far are then discarded.
            My.Application.DoEvents()
            If Cancel Then Exit For
            ' Progress is the fraction of rows done. For example, after row 25 of 50 the bar is at
            ' half its Maximum.
            My.Forms.fMain.rProgress.Value = ((I + 1) / DTC.Rows.Count) * My.Forms.fMain.rProgress.Maximum
            FirstRow += 1
        Next
PrEnd:
        If xlBook IsNot Nothing Then
            ' A cancelled or failed export closes the workbook without saving. Otherwise it is
            ' saved to FileName.
            If Cancel Then
                xlBook.Close(False)
            Else
                xlBook.Close(True, FileName)
            End If
        End If
        If xlApp IsNot Nothing Then xlApp.Quit()
        If Not Cancel Then MsgBox("Exporting statistic finished.", MsgBoxStyle.Information)
        xlSheet = Nothing : xlBook = Nothing : xlApp = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = LC
        Exit Sub
PrErr:
        ' Any error shows its message and marks the run as cancelled, so cleanup discards the
        ' workbook and skips the success message.
        Call MsgBox(Err.Description) : Cancel = True : GoTo PrEnd
    End Sub
    Public Sub ViewGrid()
        DTI.Rows.Clear()
        ' Adds 5 info rows when stations apply, otherwise 3. Rows 0 to 2 always exist, so later
        ' index writes stay in range.
        For I = 0 To IIf(HasS, 4, 2)
            DTI.Rows.Add()
        Next
        DTI.Rows(0)("Description") = "Project"
        DTI.Rows(1)("Description") = IIf(HasS, "Station", "Date Range")
        DTI.Rows(2)("Description") = IIf(HasS, "Date Range", "Average By")
        If HasS Then
            DTI.Rows(3)("Description") = "Time Unit"
            DTI.Rows(4)("Description") = "Stratification"
        End If
        gDataI.Height = IIf(HasS, 115, 79)
        gDataI.Caption = Parameter & " Average Statistic"
        sDataI.Height = gDataI.Height
        sData.Top = sDataI.Top + sDataI.Height + 10
        sData.Height = Me.Height - sData.Top - 44
        gData.Top = sData.Top + 1
        gData.Height = sData.Height - 1

        gData.Columns(0).Caption = lsTimeU.Text
        ' The first grid column binds to Date, Time or Year by the list index, matching the names
        ' ViewStatistic puts in DTC.
        gData.Columns(0).DataField = New String() {"Date", "Time", "Year"}(lsTimeU.SelectedIndex)
    End Sub
    Public Sub ViewStatistic(Optional ByVal Message As Boolean = False)
        ' HasID fills the shared fields by reference. If it returns False, the grid and info are
        ' left as they were.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, Table, Nothing, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, "", "", Message) Then Exit Sub
        ViewGrid()
        TimeF = New String() {"Date", "Time", "Year"}(IU)
        ' Groups by the unit's date expression and rounds each aggregate to 4 places. RC receives
        ' the last row index.
        RC = GetData(DTC, QSQL2("SELECT" & DateF1(IU, Table) & ", Round(Max(" & ParameterQ & "), 4) AS [Max], Round(Min(" & ParameterQ & "), 4) AS [Min], Round(Avg(" & ParameterQ & "), 4) AS [Avg]" & FromQ & " AND [" & Parameter & "] IS NOT Null GROUP BY" & DateF2(IU, Table) & "ORDER BY" & DateF2(IU, Table)), True)
        ' For months the query returns Month and Year. They are merged into one Time text, e.g.
        ' month 3 and year 2020 become "Mar 2020", and the source columns are removed.
        If IU = 1 Then
            DTC.Columns.Add("Time")
            For I = 0 To RC
                DTC.Rows(I)("Time") = MonthName(DTC.Rows(I)("Month"), True) & " " & DTC.Rows(I)("Year")
            Next
            DTC.Columns.Remove("Month") : DTC.Columns.Remove("Year")
        End If
        ' DT gets its own copy, so later queries into DTC do not change what gData shows.
        DT = DTC.Copy()
        gData.Splits(0).DisplayColumns(0).Style.HorizontalAlignment = IIf(IU = 1, C1.Win.C1TrueDBGrid.AlignHorzEnum.Near, C1.Win.C1TrueDBGrid.AlignHorzEnum.Center)
        SetGrid(gData, DT, True)

        If gData.Columns(0).Caption = "Date" Then gData.Columns(0).NumberFormat = "Short Date"
        Dim DateRange As String
        ' With no rows the range is empty. With one row it is just that row's value, otherwise
        ' "first  to  last".
        If RC < 0 Then DateRange = "" Else DateRange = DTC.Rows(0)(TimeF) & IIf(RC > 0, "  to  " & DTC.Rows(RC)(TimeF), "")
        DTI.Rows(0)("Value") = Project
        DTI.Rows(1)("Value") = IIf(HasS, Station, DateRange)
        DTI.Rows(2)("Value") = IIf(HasS, DateRange, lsTimeU.Text)
        If HasS Then
            DTI.Rows(3)("Value") = lsTimeU.Text
            DTI.Rows(4)("Value") = IIf(cStratification.Checked, lsStratification.Text, "All")
        End If
        bExport.Enabled = True
    End Sub
#End Region
End Class
