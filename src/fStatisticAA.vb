' Builds an average for every parameter field over the selected projects or stations, grouped by
' month or by year, shows it in a grid and can export it to Excel. HasID turns the tree, group,
' date-range and stratification controls into two SQL filters (ID and ID2) and into the display
' strings. ViewStatistic runs one averaging query per Category row and merges the results into a
' sorted time table, DTA. It then pivots DTA into DT, with parameters as rows and time buckets as
' columns, and Export writes DTI and DT to a single worksheet. The loop counters I, I2 and I3 are
' form fields shared by all three methods, so none of these methods may be called from inside
' another one's loop.
Option Compare Text

Public Class fStatisticAA
    ''' <summary>
    ''' DT is the pivot bound to gData and read by Export, and only a ViewStatistic run that
    ''' finishes without being cancelled replaces it. DTI holds the five label/value rows shown in
    ''' gDataI.
    ''' </summary>
    Dim DT As New DataTable, DTI As New DataTable
    Dim Project As String, Station As String, ID As String, ID2 As String, TimeF As String
    ''' <summary>
    ''' IU is lsTimeU's index plus one. A value of 1 gives year-and-month buckets with a Month
    ''' column, and any other value gives buckets by year alone.
    ''' </summary>
    Dim I As Integer, I2 As Integer, I3 As Integer, IU As Integer = 1

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        DTI.Dispose() : DT.Dispose() : Me.Dispose()
    End Sub

    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        ' The export runs only when MainProgress(True) returns False and ExportToExcel returns
        ' True. Enable(False, True) then locks the form and shows the export status text.
        If MainProgress(True) Then Exit Sub

        If Not ExportToExcel(gDataI.Caption, "Statistic") Then Exit Sub

        Enable(False, True)

        Export()

        Enable(True)
    End Sub

    Private Sub bView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bView.Click
        ViewStatistic(True)
    End Sub

    Private Sub cGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cGroup.CheckedChanged
        ' The tree is rebuilt whether the box is checked or cleared, but the statistic is
        ' refreshed only on entering group mode, where HasID takes every project node.
        ViewTree(TV, cGroup, lsGroup)

        If cGroup.Checked Then ViewStatistic()
    End Sub

    Private Sub cRangeD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRangeD.CheckedChanged
        ViewStatistic()
    End Sub

    Private Sub cStratification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cStratification.CheckedChanged
        ViewStatistic()
    End Sub

    Private Sub fStatisticAA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ChrW(27) is Esc. The shared Cancel flag is read after each DoEvents call in
        ' ViewStatistic and Export, which is what lets a long loop stop.
        If e.KeyChar = ChrW(27) Then Cancel = True
    End Sub

    Private Sub fStatisticAA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'set form
        AddGroup(lsGroup) : ViewTree(TV, cGroup, lsGroup) : AddTimeUnit(lsTimeU, False, True) : AddStratification(lsStratification)

        ' The five rows are in a fixed order because ViewStatistic fills Value by index and Export
        ' copies row i to sheet row i + 3, giving rows 3 to 7. A sixth row would fill row 8, the
        ' gap left before the header row 9.
        DTI.Columns.Add("Description") : DTI.Columns.Add("Value")
        For I = 0 To 4
            DTI.Rows.Add()
        Next

        DTI.Rows(0).Item("Description") = "Project"
        DTI.Rows(1).Item("Description") = "Station"
        DTI.Rows(2).Item("Description") = "Date Range"
        DTI.Rows(3).Item("Description") = "Average By"
        DTI.Rows(4).Item("Description") = "Stratification"

        SetGrid(gDataI, DTI, True)

        'set controls
        sData.Width = Width - sData.Left - 15 : sData.Height = Height - sData.Top - 44

        gData.Width = sData.Width - 1 : gData.Height = sData.Height - 1

        pFilter.Top = sData.Top + sData.Height - pFilter.Height + 1

        sTV.Height = pFilter.Top - sTV.Top - 10 : TV.Height = sTV.Height - 3

        bView.Top = Me.Height - bView.Height - 9 : bExport.Top = bView.Top : bClose.Top = bView.Top
        bClose.Left = sData.Left + sData.Width - bClose.Width + 1
    End Sub

    Private Sub lsDate1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate1.Validated
        If cRangeD.Checked Then ViewStatistic()
    End Sub

    Private Sub lsDate2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDate2.Validated
        If cRangeD.Checked Then ViewStatistic()
    End Sub

    Private Sub lsGroup_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsGroup.Change
        If Not cGroup.Checked Then Exit Sub

        ViewTree(TV, cGroup, lsGroup) : ViewStatistic()
    End Sub

    Private Sub lsStratification_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsStratification.Change
        If cStratification.Checked Then ViewStatistic()
    End Sub

    Private Sub lsTimeU_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsTimeU.Change
        ' Index 0 gives IU = 1, which means monthly buckets.
        IU = lsTimeU.SelectedIndex + 1
        ViewStatistic()
    End Sub

    Sub Enable(ByVal Flag As Boolean, Optional ByVal Export As Boolean = False)
        cGroup.Enabled = Flag : lsGroup.Enabled = Flag : TV.Enabled = Flag
        pFilter.Enabled = Flag : gDataI.Enabled = Flag : gData.Enabled = Flag
        bView.Enabled = Flag : bExport.Enabled = Flag : bClose.Enabled = Flag
        ' The Export flag only chooses the status text shown while the controls are locked.
        mProcedure.Enable(Flag, IIf(Export, "Exporting All Parameters Average Statistic", "Collecting Data"))
    End Sub

    Sub Export()
        ' On any error the handler shows the message, sets Cancel and resumes at the next
        ' statement. The row loop then stops at its next Cancel check, and the workbook is closed
        ' without saving before Excel quits.
        On Error GoTo Overdid

        Dim oldCI As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim X As Integer = 10, XLApp, XLBook, XLSheet As Object

        ' The en-US culture stays in place while Excel is driven, and the saved culture is
        ' restored after Quit, on the error path as well.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        XLApp = New Microsoft.Office.Interop.Excel.Application

        XLBook = XLApp.Workbooks.Add

        I = XLBook.Worksheets.Count

        ' Sheets are deleted from the last one down so the remaining indexes stay valid, which
        ' leaves only sheet 1.
        While I >= 2 : XLBook.Worksheets(I).Delete() : I = I - 1 : End While

        XLSheet = XLBook.Worksheets(1)

        With XLSheet
            ' Layout: the title is merged over A1:D2, the DTI labels go in A3:A7 with their values
            ' in column B, DT's headers go in row 9, and data starts at row 10 (X).
            .Name = "Statistic" : .Select() : .Cells.Select()
            .Cells.Font.Name = "Calibri" : .Cells.Font.Size = 10 : .Cells.RowHeight = 14.25 : .Cells.Columns.ColumnWidth = 10
            .Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter : .Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            .Rows("9").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            .Rows("1:2").Font.Bold = True : .Rows("9").Font.Bold = True
            .Range("A1:D2").Interior.Color = RGB(178, 161, 199) : .Range("A3:A7").Interior.Color = RGB(149, 179, 215)
            .Range("A9:" & .Cells(9, DT.Columns.Count).Address(False, False)).Interior.Color = RGB(178, 161, 199)
            .Columns("A").ColumnWidth = 27.86
            .Cells(3, 1).Select() : .Cells(1, 1) = "All Parameters Average Statistics" : .Range("A1:D2").Merge()
            For I = 0 To DTI.Rows.Count - 1
                .Cells(I + 3, 1) = DTI.Rows(I).Item("Description")
                .Cells(I + 3, 2) = DTI.Rows(I).Item("Value")
            Next
            For I = 0 To DT.Columns.Count - 1
                .Cells(9, I + 1) = DT.Columns(I).ColumnName
            Next
            For I = 0 To DT.Rows.Count - 1
                .Cells(X, 1) = DT.Rows(I).Item("Parameter")
                For I2 = 1 To DT.Columns.Count - 1
                    ' Each value is written as text with commas turned into dots, so "12,5"
                    ' becomes "12.5". Adding & "" turns DBNull into an empty string.
                    .Cells(X, I2 + 1) = Replace(DT.Rows(I)(I2) & "", ",", ".")
                Next

                My.Application.DoEvents() : If Cancel Then Exit For

                ' With 12 rows and a Maximum of 100, finishing the third row sets the bar to 3 /
                ' 12 * 100 = 25.
                fMain.rProgress.Value = (I + 1) / DT.Rows.Count * fMain.rProgress.Maximum : X = X + 1
            Next
        End With

        If Cancel Then XLBook.Close(False) Else XLBook.Close(True, FileName)

        XLApp.Quit() : If Not Cancel Then MsgBox("Exporting statistic finished.", vbInformation)

        XLSheet = Nothing : XLBook = Nothing : XLApp = Nothing : System.Threading.Thread.CurrentThread.CurrentCulture = oldCI

        Exit Sub
Overdid:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly) : Cancel = True : Resume Next
    End Sub

    Function HasID(Optional ByVal Message As Boolean = False) As Boolean
        ' ID filters station-level tables, and ID2 filters project-level tables. Each clause is
        ' added with a leading " OR ", which Mid(..., 5) strips later.
        Dim StrP As String, StrS As String : ID = "" : ID2 = ""

        For I = 0 To TV.Nodes.Count - 1
            ' In group mode, or when a project node is checked, the whole project is taken: all of
            ' its station names and a filter by ProjectID. Otherwise each checked station is added
            ' by StationID, and the InStr test on ", name, " adds its project to ID2 only once.
            If cGroup.Checked Or TV.Nodes(I).Checked Then
                StrP = StrP & ", " & TV.Nodes(I).Text
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    StrS = StrS & ", " & TV.Nodes(I).Nodes(I2).Text
                Next
                ' Mid(Name, 2) drops the first character of the node name, leaving the id used in
                ' SQL.
                ID = ID & " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                ID2 = ID2 & " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        If InStr(StrP & ", ", ", " & TV.Nodes(I).Text & ", ") = 0 Then
                            StrP = StrP & ", " & TV.Nodes(I).Text
                            ID2 = ID2 & " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                        End If

                        StrS = StrS & ", " & TV.Nodes(I).Nodes(I2).Text
                        ID = ID & " OR [Category].StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next

        ' Stations named "S12" and "S15" give "([Category].StationID = 12 OR [Category].StationID
        ' = 15)". Group mode ignores the tree and filters on lsGroup's text. An empty ID2 becomes
        ' ProjectID = -1, so the SQL is not left with empty parentheses.
        ID = IIf(cGroup.Checked, QSQL("Station.[Group] = """ & lsGroup.Text & """"), "(" & Mid(ID, 5) & ")")
        ID2 = "(" & Mid(ID2, 5) & ")" : If ID2 = "()" Then ID2 = "ProjectID = -1"

        Project = Mid(StrP, 3) : Station = Mid(StrS, 3)

        ' Only ID decides the result, and in group mode it is never "()".
        HasID = Not (ID = "()")

        If Not HasID Then
            If Message Then MsgBox("Please select project or station.", MsgBoxStyle.Exclamation) : TV.Select()
            Exit Function
        End If

        If cRangeD.Checked Then
            Dim StrT As String = DateRange(lsDate1.Value, lsDate2.Value)

            ' ID gets [Category].[Date] because the joined Metalimnion table also has a [Date]
            ' column.
            If StrT <> "" Then ID = ID & " AND" & Replace(StrT, "[Date]", "[Category].[Date]") : ID2 = ID2 & " AND" & StrT
        End If

        If cStratification.Checked And lsStratification.SelectedIndex >= 0 Then
            ' The index picks a layer by comparing the sample midpoint (DepthF + DepthT) / 2 with
            ' Metalimnion DepthF..DepthT: 0 means above, 1 within, 2 below, and 3 keeps rows whose
            ' Metalimnion DepthF is 0. For example, a sample from 2 to 4 m has midpoint 3, which
            ' falls inside a metalimnion of 2.5 to 5 m, so it matches index 1. ViewStatistic later
            ' replaces [Category] with the real table name.
            ID = ID & " AND " & {"Metalimnion.DepthF > 0 AND Round(([Category].DepthF + [Category].DepthT) / 2, 4) < Metalimnion.DepthF",
                                       "Metalimnion.DepthF > 0 AND Round(([Category].DepthF + [Category].DepthT) / 2, 4) >= Metalimnion.DepthF AND Round(([Category].DepthF + [Category].DepthT) / 2, 4) <= Metalimnion.DepthT",
                                       "Metalimnion.DepthF > 0 AND Round(([Category].DepthF + [Category].DepthT) / 2, 4) > Metalimnion.DepthT",
                                       "Metalimnion.DepthF = 0"}(lsStratification.SelectedIndex)
        End If
    End Function

    Sub ViewStatistic(Optional Message As Boolean = False)
        If Not HasID(Message) Then Exit Sub

        ' The local DT and TimeF hide the fields of the same name, so a cancelled run leaves the
        ' previous grid and Me.DT as they were.
        Dim DTA As New DataTable, DT As New DataTable, DTP As New DataTable, DTD As New DataTable, DTS As New DataTable

        Dim StrS As String, StrI As String, TimeF As String, IsQ As Boolean, IsAverage As Boolean, RowM As String, I4 As Integer

        DTA.Columns.Add("Year") : If IU = 1 Then DTA.Columns.Add("Month")

        Enable(False)

        GetData(DTP, "SELECT * FROM Category", False)

        For I = 0 To DTP.Rows.Count - 1
            ' A non-empty ColumnS marks a station-level table (IsQ). Such a table is filtered by
            ' ID, joined to Station, and joined to Metalimnion when stratification is on. Other
            ' tables use ID2 joined to Project, so the stratification filter never applies to
            ' them.
            StrS = " [" & DTP.Rows(I)("Name") & "]" : IsQ = DTP.Rows(I)("ColumnS") & "" <> ""

            TimeF = DateF2(IU, StrS) : StrI = ""

            GetData(DTD, "SELECT Name FROM CategoryD WHERE CategoryID = " & DTP.Rows(I)("ID") & " ORDER BY Name", False)

            For I2 = 0 To DTD.Rows.Count - 1
                Dim StrF As String = DTD.Rows(I2)("Name")
                ' Each field becomes an average rounded to 4 decimals and named after the field.
                ' IIfQ receives the condition on the companion [field<] column, with [field] / 2
                ' and [field] as its two branches.
                StrI = StrI & ", Round(Avg(" & IIfQ("[" & StrF & "<] <> 0", "[" & StrF & "] / 2", "[" & StrF & "]", "") & "), 4) AS [" & StrF & "]"
                DTA.Columns.Add(DTP.Rows(I)("Name") & " - " & StrF)
            Next

            GetData(DTS, QSQL2("SELECT" & DateF1(IU, StrS) & StrI &
                               " FROM (" & StrS & " LEFT JOIN " & IIf(IsQ, "Station ON" & StrS & ".StationID = Station.ID)" & IIf(cStratification.Checked, " LEFT JOIN Metalimnion ON" & StrS & ".StationID = Metalimnion.StationID AND" & StrS & ".[Date] = Metalimnion.[Date]", ""), "Project ON" & StrS & ".ProjectID = Project.ID)") &
                               " WHERE " & IIf(IsQ, Replace(ID, "[Category]", StrS), ID2) &
                               " GROUP BY" & TimeF & "ORDER BY" & TimeF), True)

            For I2 = 0 To DTS.Rows.Count - 1
                Dim RowY As Int32 = DTS.Rows(I2).Item("Year") : IsAverage = True

                If IU = 1 Then
                    ' A two-digit month keeps the string keys in date order. "201909" sorts before
                    ' "201910", whereas "20199" would sort after it.
                    RowM = Format(DTS.Rows(I2)("Month"), "00")

                    ' The loop finds the first DTA row with a later key. If there is none, I3 ends
                    ' at Rows.Count, and it stays 0 when DTA is empty. If the row before I3 has
                    ' the same key, the values go into that row instead of a new one.
                    For I3 = 0 To DTA.Rows.Count - 1
                        If RowY & RowM < DTA.Rows(I3).Item("Year") & DTA.Rows(I3).Item("Month") Then
                            If I3 > 0 Then
                                IsAverage = RowY & RowM <> DTA.Rows(I3 - 1).Item("Year") & DTA.Rows(I3 - 1).Item("Month")
                            End If
                            Exit For
                        End If
                    Next

                    ' Worked case: DTA holds 201905 and 201907. A new 201907 passes both rows, so
                    ' I3 = 2 = Count, and since it matches row 1 that row is updated. A new 201906
                    ' stops at I3 = 1 and is inserted there.
                    If I3 > 0 And I3 = DTA.Rows.Count Then IsAverage = RowY & RowM <> DTA.Rows(I3 - 1).Item("Year") & DTA.Rows(I3 - 1).Item("Month")
                Else
                    For I3 = 0 To DTA.Rows.Count - 1
                        If RowY < DTA.Rows(I3).Item("Year") Then
                            If I3 > 0 Then
                                IsAverage = RowY <> DTA.Rows(I3 - 1).Item("Year")
                            End If
                            Exit For
                        End If
                    Next

                    If I3 > 0 And I3 = DTA.Rows.Count Then IsAverage = RowY <> DTA.Rows(I3 - 1).Item("Year")
                End If

                If IsAverage Then
                    Dim DRA As DataRow = DTA.NewRow : DRA("Year") = RowY : If IU = 1 Then DRA("Month") = RowM

                    For I4 = 0 To DTD.Rows.Count - 1
                        DRA.Item(DTP.Rows(I)("Name") & " - " & DTD.Rows(I4)("Name")) = DTS.Rows(I2).Item(DTD.Rows(I4)("Name"))
                    Next

                    ' Inserting at I3 keeps DTA sorted. Columns belonging to other Category tables
                    ' stay empty in the new row until their own query fills them.
                    DTA.Rows.InsertAt(DRA, IIf(I3 < 0, 0, I3))
                Else
                    For I4 = 0 To DTD.Rows.Count - 1
                        DTA.Rows(I3 - 1).Item(DTP.Rows(I)("Name") & " - " & DTD.Rows(I4)("Name")) = DTS.Rows(I2).Item(DTD.Rows(I4)("Name"))
                    Next
                End If
            Next

            ' Cancelling skips the pivot and the grid update but still re-enables the form.
            My.Application.DoEvents() : If Cancel Then GoTo Finish

            fMain.rProgress.Value = (I + 1) / DTP.Rows.Count * fMain.rProgress.Maximum
        Next

        My.Application.DoEvents() : fMain.lStatus.Text = "Calculating Statistic... (press Esc to cancel)"

        DT.Reset() : DT.Columns.Add("Parameter")

        ' Every DTA column after Year (and Month, when monthly) becomes one parameter row.
        For I2 = IIf(IU = 1, 2, 1) To DTA.Columns.Count - 1
            DT.Rows.Add() : DT.Rows(DT.Rows.Count - 1).Item("Parameter") = DTA.Columns(I2).ColumnName
        Next

        For I = 0 To DTA.Rows.Count - 1
            ' Month 3 of 2019 becomes the abbreviated month name followed by the year, such as
            ' "Mar 2019" under an English culture.
            If IU = 1 Then DT.Columns.Add(MonthName(DTA.Rows(I).Item("Month"), True) & " " & DTA.Rows(I).Item("Year")) Else DT.Columns.Add(DTA.Rows(I)("Year"))

            For I2 = IIf(IU = 1, 2, 1) To DTA.Columns.Count - 1
                DT.Rows(I2 - IIf(IU = 1, 2, 1))(I + 1) = DTA.Rows(I)(I2)
            Next

            My.Application.DoEvents() : If Cancel Then GoTo Finish

            fMain.rProgress.Value = (I + 1) / DTA.Rows.Count * fMain.rProgress.Maximum
        Next

        ' A copy goes into Me.DT so that Export and the grid read the finished pivot.
        Me.DT = DT.Copy() : gData.DataSource = Me.DT

        For I = 0 To gData.Columns.Count - 1
            With gData.Splits(0).DisplayColumns(I)
                .HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.General
                .ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
                .Width = 65
            End With
        Next

        gData.Splits(0).DisplayColumns(0).Width = 200

        ' The result reads like "Jan 2019  to  Dec 2020", or just the name of the single bucket.
        ' With no buckets, TimeF is left empty.
        If DTA.Rows.Count > 0 Then TimeF = Me.DT.Columns(1).ColumnName & IIf(DTA.Rows.Count > 1, "  to  " & Me.DT.Columns(Me.DT.Columns.Count - 1).ColumnName, "")

        DTI.Rows(0).Item("Value") = Project
        ' Each value goes in the row whose label was set in Load.
        DTI.Rows(1).Item("Value") = Station
        DTI.Rows(2).Item("Value") = TimeF

        DTI.Rows(3).Item("Value") = lsTimeU.Text
        ' "All" is shown when stratification is off, matching the query, which then applies no
        ' layer filter.
        DTI.Rows(4).Item("Value") = IIf(cStratification.Checked, lsStratification.Text, "All")

Finish:
        Enable(True)
    End Sub
End Class
