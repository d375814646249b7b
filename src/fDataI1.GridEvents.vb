Option Compare Text

Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

    Private Sub gData_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles gData.BeforeUpdate
        ' ND, ND1 and NV are set only for Vertical Import, from the category of the row being
        ' saved: whether that category has a station column, a date column, and both depth
        ' columns. With any other tab they stay False, and the checks below test Tab first.
        Dim ND, ND1, NV As Boolean
        Dim ErrText As String = Nothing
        Dim Txt, Value, Num As String
        Dim IDF As Boolean
        Dim Row As DataRow

        If Tab = "Vertical Import" Then
            For I2 = 0 To DTC.Rows.Count - 1
                Row = DTC.Rows(I2)
                ' Column 6 holds the category ID on the Vertical Import tab. A null category
                ' matches no row, so all three flags stay False.
                If Not IsDBNull(gData.Columns(6).Value) AndAlso gData.Columns(6).Value = Row("ID") Then
                    ND = Row("ColumnS") & "" <> ""
                    ND1 = Row("ColumnD") & "" <> ""
                    NV = Row("ColumnDpF") & "" <> "" And Row("ColumnDpT") & "" <> ""
                    Exit For
                End If
                Row = Nothing
            Next
        End If

        ' A MsgBox check cancels the update and moves the cursor to the faulty column. Any other
        ' failure only records its text in ErrText, and the row is still saved with that text as
        ' its import error.
        Select Case Tab
            Case "Project"
                If Trim(gData.Columns(1).Text) = "" Then
                    MsgBox("Please define project name.", MsgBoxStyle.Exclamation)
                    gData.Col = 1
                    e.Cancel = True
                End If
            Case "Station"
                If IsDBNull(gData.Columns(1).Value) Then
                    MsgBox("Please select project.", MsgBoxStyle.Exclamation)
                    gData.Col = 1
                    e.Cancel = True
                    Exit Sub
                End If
                If Trim(gData.Columns(2).Text) = "" Then
                    MsgBox("Please define station name.", MsgBoxStyle.Exclamation)
                    gData.Col = 2
                    e.Cancel = True
                    Exit Sub
                End If
                ' Double quotes in the name are doubled so they stay inside the quoted SQL
                ' literal. A match on the same project and name marks the row as a duplicate.
                GetData(DTV, "SELECT * FROM Station WHERE ProjectID = " & gData.Columns(1).Value & QSQL(" AND Name = """ & Replace(gData.Columns(2).Text, """", """""") & """"), True)
                If DTV.Rows.Count > 0 Then ErrText = "Data already exists"
            Case "Stratification"
                If IsDBNull(gData.Columns(2).Value) OrElse gData.Columns(2).Value = 0 Then
                    MsgBox("Please select station.", MsgBoxStyle.Exclamation)
                    gData.Col = 2
                    e.Cancel = True
                    Exit Sub
                End If
                ' A station may have only one Metalimnion record per date, as in the import.
                GetData(DTV, "SELECT * FROM Metalimnion WHERE StationID = " & gData.Columns(2).Value & QSQL2(" AND [Date] =") & DateToS(gData.Columns(3).Value), True)
                If DTV.Rows.Count > 0 Then ErrText = "Data already exists"
            Case Else
                ' Column 0 is the error column, so the WHERE clause is built from column 1 on. It
                ' is a duplicate query on the tab's own table, and the first failing column stops
                ' the loop.
                CT = "SELECT * FROM [" & Tab & "] WHERE "
                CT2 = ""
                For I3 = 1 To gData.Columns.Count - 1
                    Txt = gData.Columns(I3).DataField
                    Value = Replace(gData.Columns(I3).Text, ",", ".")
                    Select Case Txt
                        Case "Project Name"
                            If IsDBNull(gData.Columns(I3).Value) OrElse gData.Columns(I3).Value = 0 Then
                                ErrText = "Project doesn't exist"
                            Else
                                CT2 = "ProjectID = " & gData.Columns(I3).Value
                            End If
                        Case "Station Name"
                            If (Tab <> "Vertical Import" Or ND) And (IsDBNull(gData.Columns(I3).Value) OrElse gData.Columns(I3).Value = 0) Then
                                MsgBox("Please select station.", MsgBoxStyle.Exclamation)
                                gData.Col = I3
                                e.Cancel = True
                                Exit Sub
                            End If
                            ' Project Name comes before Station Name, so the station ID replaces
                            ' the project ID as the start of CT2.
                            CT2 = "StationID = " & gData.Columns(I3).Value
                        Case "Date"
                            ' Unless the category has a date column, Vertical Import skips the
                            ' date check, and any date present is still appended.
                            If (Tab <> "Vertical Import" Or ND1) And (IsNothing(gData.Columns(I3).Value) OrElse IsDBNull(gData.Columns(I3).Value)) Then
                                ErrText = "Invalid / empty date"
                            Else
                                CT2 = CT2 & " AND [Date] =" & DateToS(gData.Columns(I3).Value)
                            End If
                        Case "From Depth", "To Depth"
                            If Tab <> "Vertical Import" Or NV Then
                                If Not IsNumeric(Value) Then
                                    ErrText = "Invalid / empty depth"
                                ElseIf Val(Value) < 0 Then
                                    ErrText = "Negative depth"
                                End If
                                ' Mid(Txt, 1, 1) is "F" or "T", which gives DepthF or DepthT.
                                ' Value already has commas turned into points, so "2,5" is
                                ' compared as 2.5.
                                CT2 = CT2 & " AND Depth" & Mid(Txt, 1, 1) & " = " & Value
                            End If
                        Case "Category"
                            If IsDBNull(gData.Columns(I3).Value) OrElse gData.Columns(I3).Value = 0 Then _
                                ErrText = "Category doesn't exist"
                        Case "Parameter"
                            If gData.Columns(I3).Value = "" Then
                                MsgBox("Please select parameter.", MsgBoxStyle.Exclamation)
                                gData.Col = I3
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Else
                            ' A leading "<" marks a value below the detection limit. Only the
                            ' number after it is validated.
                            IDF = Mid(Value, 1, 1) = "<"
                            Num = Mid(Value, IIf(IDF, 2, 1))
                            If Value <> "" And Not IsNumeric(Num) Then
                                ErrText = "Invalid value"
                            ElseIf Val(Num) < 0 Or IDF And Val(Num) = 0 Then
                                ErrText = "Negative value"
                            End If
                            ' An empty value matches IS Null. Otherwise both the number and the
                            ' "<" flag column must match: "<0.5" in pH adds " AND [pH] = 0.5 AND
                            ' [pH<] <> 0".
                            CT2 = CT2 & " AND [" & Txt & IIf(Value = "", "] IS Null", "] = " & Num & " AND [" & Txt & "<]" & IIf(IDF, " <> 0", " = 0"))
                    End Select
                    If ErrText <> "" Then Exit For
                Next

                ' Vertical Import rows never run the duplicate query.
                If ErrText = "" And Tab <> "Vertical Import" Then
                    GetData(DTV, QSQL2(CT & CT2), True)
                    If DTV.Rows.Count > 0 Then ErrText = "Data already exists"
                End If
        End Select

        ' The update itself is not cancelled. An empty ErrText clears an error left from an
        ' earlier check.
        gData.Columns(0).Text = ErrText & ""
    End Sub

    Private Sub gData_ColResize(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColResizeEventArgs) Handles gData.ColResize
        If e.ColIndex = 1 Then
            ' The width never falls below 175. A column of 120 sets 175, and one of 220 sets 220.
            gDataP.DisplayColumns(1).Width = IIf(e.Column.Width > 175, e.Column.Width, 175)
        Else
            Select Case e.Column.DataColumn.DataField
                Case "Station Name"
                    ' Above 300 the width is split 7:12 and 5:12, so 600 gives 350 and 250.
                    ' Otherwise fixed widths of 175 and 125 are used.
                    gDataS.DisplayColumns(2).Width = IIf(e.Column.Width > 300, 7 * e.Column.Width / 12, 175)
                    gDataS.DisplayColumns(3).Width = IIf(e.Column.Width > 300, 5 * e.Column.Width / 12, 125)
                    gDataS.Width = e.Column.Width
                Case "Parameter"
                    ' Each of the two columns gets half the width but at least 150, so 400 gives
                    ' 200 each.
                    gDataCP.DisplayColumns(1).Width = IIf(e.Column.Width \ 2 > 150, e.Column.Width \ 2, 150)
                    gDataCP.DisplayColumns(2).Width = gDataCP.DisplayColumns(1).Width
                    gDataCP.Width = IIf(e.Column.Width > 300, e.Column.Width, 300)
            End Select
        End If
    End Sub

    Private Sub gData_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles gData.FetchRowStyle
        ' Under Option Compare Text, Like ignores case. Duplicates get a yellow tint, and every
        ' other error gets red.
        If gData.Columns(0).CellText(e.Row) <> "" Then e.CellStyle.BackColor = IIf(gData.Columns(0).CellText(e.Row) Like "*already exists", Color.FromArgb(250, 250, 185), Color.FromArgb(250, 190, 190))
    End Sub

    Private Sub gData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gData.KeyPress
        Dim CN As String = gData.Columns(gData.Col).DataField

        ' These columns take any key.
        If CN = "Surface Water Name" Or CN = "Project Description" Or CN = "Date" Then
        ElseIf Tab = "Project" And CN = "Project Name" Or Tab = "Station" And CN = "Station Name" Then
            ' Double quotes are dropped from typed names, as they are stripped from names read by
            ' the import.
            If e.KeyChar = """" Then e.KeyChar = ChrW(0)
        ElseIf Not IsNothing(gData.Columns(gData.Col).DropDown) Or Not (InStr("0123456789.,", e.KeyChar) > 0 Or e.KeyChar = "-" And CN Like "? Coordinate" Or e.KeyChar = "<" And Not (CN Like "? Coordinate" Or CN Like "*Depth" Or CN = "Group" Or CN = "Distance") Or e.KeyChar = ChrW(8)) Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub gData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gData.KeyUp
        ' Delete clears cells only when no cell is being edited. A Delete during editing acts on
        ' the text instead.
        If e.KeyCode <> Keys.Delete Or gData.EditActive Then Exit Sub

        If Not gData.SelRange Then
            I = gData.Col
            Select Case gData.Columns(I).DataField
                Case "Import Error", "Project Name", "Station Name", "Date", "Category", "Parameter"
                Case Else
                    ' The error and lookup columns are never cleared. Depths reset to 0 rather
                    ' than empty, and other values become Nothing.
                    gData(gData.Row, I) = IIf(gData.Columns(I).DataField = "From Depth" Or gData.Columns(I).DataField = "To Depth", 0, Nothing)
            End Select
        Else
            Dim Col As C1.Win.C1TrueDBGrid.C1DataColumn
            For Each Col In gData.SelectedCols
                Select Case Col.DataField
                    Case "Import Error", "Project Name", "Station Name", "Date", "Category", "Parameter"
                    Case Else
                        For I = gData.SelectedRows.Count - 1 To 0 Step -1
                            ' Each selected row is cleared in each selected column, with the
                            ' column addressed by its caption.
                            gData(gData.SelectedRows(I), Col.Caption) = IIf(Col.DataField = "From Depth" Or Col.DataField = "To Depth", 0, Nothing)
                        Next
                End Select
            Next
            ' Selections are cleared so that a later Delete does not act on stale rows.
            gData.SelectedRows.Clear()
            gData.SelectedCols.Clear()
        End If
    End Sub
End Class
