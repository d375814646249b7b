Option Compare Text

Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

#Region " Events "

    ''' <summary>
    ''' Saves every loaded sheet in turn. Rows whose Import Error is empty are written to the
    ''' database and then removed from the grid. Rows that have an error stay in the grid so they
    ''' can be corrected. Project and Station sheets go to their own tables, and Stratification goes
    ''' to Metalimnion. Vertical Import is spread across category tables through temporary tables,
    ''' and any other sheet is inserted into the category table that has the sheet's name.
    ''' </summary>
    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click

        Dim IDXM, IDXX As Long
        Dim IDX As Long
        Dim RV As DataRow
        Dim RC, IR As Long
        Dim Value, Value2, Key As String
        Dim DataTableD As DataTable
        Dim DataTableF As DataTable
        Dim IsNegative As Boolean
        Dim CN1, CT3 As String
        Dim CF1, CF2, CF3 As Boolean

        ' Pending window messages are handled before Enable(False) hides the grid and disables
        ' every control for the duration of the save.
        My.Application.DoEvents()
        Enable(False)

        ' One connection serves the whole save, and the Finally block closes it even when a query
        ' throws.
        ConnectionOpen()
        Try

        ' T and DT are walked in parallel from 0 to IT, just as the sheet list does when selecting
        ' a sheet.
        For I = 0 To IT

            '----------------------------------------------------------------------------------------------------
            'Saving Data
            '----------------------------------------------------------------------------------------------------


            RC = DT(I).Rows.Count
            'Step progress bar
            RStep = StepProgress(fMain.rProgress, RC)
            'Refresh
            My.Application.DoEvents()
            'Status bar
            fMain.lStatus.Text = IIf(T(I) = "Vertical Import", "Processing ", "Saving ") & T(I) & "... (press Esc to cancel)"
            ' RC is taken before any row is deleted, so the progress fraction has a fixed
            ' denominator; with RC 0 the row loop does not run.
            fMain.rProgress.Value = 0

            Select Case T(I)
                Case "Project"

                    ' Rows are walked from last to first so that deleting a saved row never shifts
                    ' the index of a row not yet visited.
                    For IR = RC - 1 To 0 Step -1

                        If DT(I).Rows(IR)("Import Error") = "" Then

                            ExecuteQuery(QSQL("INSERT INTO Project VALUES (" & IDP & ", """ & QuoteText(DT(I).Rows(IR)("Project Name")) & Chr(34) & ", " & Chr(34) & QuoteText(DT(I).Rows(IR)("Surface Water Name")) & Chr(34) & ", """ & QuoteText(DT(I).Rows(IR)("Project Description")) & Chr(34) & ")"))

                            ' Advances the next free project ID with the same rule GetDataP uses.
                            ' For example, with stored IDs 3 to 9, IDP starts at 2; after that
                            ' insert it becomes 1 (2 is above 1 and below IDPMin 3); after the
                            ' next it becomes 10 (1 is below IDPMax 9); after that it counts up,
                            ' giving 11, 12 and so on.
                            IDP = IIf(IDP = 1 And IDP < IDPMax, IDPMax + 1, IIf(IDP > 1 And IDP < IDPMin, IDP - 1, IDP + 1))

                            DT(I).Rows(IR).Delete()

                        End If
                        'Validating "Escape"
                        My.Application.DoEvents()
                        ' DoEvents lets the Esc key be processed, so Cancel is read right after
                        ' it. Rows already inserted are already deleted from the grid.
                        If Cancel Then Exit For
                        'Progress bar
                        fMain.rProgress.Value = ((RC - IR) / RC) * fMain.rProgress.Maximum

                    Next

                Case "Station"

                    For IR = RC - 1 To 0 Step -1

                        If DT(I).Rows(IR)("Import Error") = "" Then

                            ' The Project Name cell holds the project ID chosen from the dropdown,
                            ' and Val turns an empty cell into 0. Columns 3 to 6 are then
                            ' appended. Column 5 is quoted as text, and the others become Null
                            ' when empty or numbers with a decimal point.
                            CT = "INSERT INTO Station VALUES (" & IDS & ", " & Val(DT(I).Rows(IR)("Project Name")) & ", " & Chr(34) & DT(I).Rows(IR)("Station Name") & Chr(34)

                            For I3 = 3 To 6

                                CT = CT & ", " & IIf(I3 = 5, Chr(34) & DT(I).Rows(IR)(I3) & Chr(34), IIf(DT(I).Rows(IR)(I3) & "" = "", "Null", Replace(DT(I).Rows(IR)(I3) & "", ",", ".")))

                            Next

                            ' QSQL is applied to the built text, and the closing Null value is
                            ' added after that.
                            ExecuteQuery(QSQL(CT) & ", Null)")

                            ' Same next-ID rule as for projects, using IDSMin and IDSMax from
                            ' GetDataS.
                            IDS = IIf(IDS = 1 And IDS < IDSMax, IDSMax + 1, IIf(IDS > 1 And IDS < IDSMin, IDS - 1, IDS + 1))

                            DT(I).Rows(IR).Delete()

                        End If
                        'Validating "Escape"
                        My.Application.DoEvents()
                        If Cancel Then Exit For
                        'Progress bar
                        fMain.rProgress.Value = ((RC - IR) / RC) * fMain.rProgress.Maximum

                    Next

                Case "Stratification"

                    For IR = RC - 1 To 0 Step -1

                        If DT(I).Rows(IR)("Import Error") = "" Then

                            ' The Station Name cell carries the station ID. Depths have their
                            ' decimal comma replaced by a point so the SQL literal parses. The ID
                            ' is left as Null for the database to supply.
                            ExecuteQuery("INSERT INTO Metalimnion VALUES (Null, " & DT(I).Rows(IR)("Station Name") & "," & DateToS(DT(I).Rows(IR)("Date")) & "," & Replace(DT(I).Rows(IR)("From Depth"), ",", ".") & ", " & Replace(DT(I).Rows(IR)("To Depth"), ",", ".") & ")")

                            DT(I).Rows(IR).Delete()

                        End If
                        'Validating "Escape"
                        If IR Mod RStep = 0 Then My.Application.DoEvents()
                        If Cancel Then Exit For
                        'Progress bar
                        fMain.rProgress.Value = ((RC - IR) / RC) * fMain.rProgress.Maximum

                    Next

                ' Phase one groups the rows by category into one temporary table per category,
                ' merging the parameters of one sample into a single row. Phase two drops rows
                ' that already exist in the real table and copies the rest across.
                Case "Vertical Import"

                    '----------------------------------------------------------------------------------------------------
                    'Identifying field and data type

                    DataTableD = New DataTable
                    DataTableF = New DataTable

                    ' DTV is rebuilt as a registry of the categories met so far, holding the
                    ' lowest and highest stored ID and the next ID to assign. A category's row
                    ' index N names its temporary table ~TempN.
                    DTV.Reset()
                    DTV.Columns.Add("Name", Type.GetType("System.String"))
                    DTV.Columns.Add("IDMin", Type.GetType("System.Int64"))
                    DTV.Columns.Add("IDMax", Type.GetType("System.Int64"))
                    DTV.Columns.Add("ID", Type.GetType("System.Int64"))

                    For IR = 0 To RC - 1

                        If DT(I).Rows(IR)("Import Error") = "" Then

                            ' Finds the row's category in DTC. CF1 means the category is keyed by
                            ' station rather than project, CF2 means it has a date, and CF3 means
                            ' it has both depth bounds.
                            For I2 = 0 To DTC.Rows.Count - 1

                                RV = DTC.Rows(I2)

                                If RV("ID") = DT(I).Rows(IR)("Category") Then

                                    CT = RV("Name")
                                    CF1 = RV("ColumnS") & "" <> ""
                                    CF2 = RV("ColumnD") & "" <> ""
                                    CF3 = RV("ColumnDpF") & "" <> "" And RV("ColumnDpT") & "" <> ""
                                    Exit For
                                Else
                                    RV = Nothing
                                End If

                            Next

                            CT2 = DT(I).Rows(IR)("Parameter")
                            Value = Replace(DT(I).Rows(IR)("Value"), ",", ".")
                            ' A leading "<" marks a value below the reporting limit. It is
                            ' stripped and stored as a flag. For example, "<0,5" gives Value
                            ' "<0.5", IsNegative True and Value2 "0.5".
                            IsNegative = "<" = Mid(Value, 1, 1)
                            Value2 = Mid(Value, IIf(IsNegative, 2, 1))
                            'Getting Temp table ID
                            Add = True
                            ' If the category is already registered, I2 is left on its index by
                            ' Exit For.
                            For I2 = 0 To DTV.Rows.Count - 1

                                If DTV.Rows(I2)("Name") = CT Then

                                    Add = False
                                    Exit For

                                End If

                            Next

                            If Add Then

                                ' A new category takes the next index, so its temporary table is
                                ' ~TempN with N equal to the current count.
                                I2 = DTV.Rows.Count

                                IDXM = 0
                                IDXX = 0

                                ' Next free ID for the category table, computed as in GetDataP.
                                ' These IDs are written into the temporary rows and kept by the
                                ' final copy.
                                GetData(DataTableD, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" & QSign(CT), True)

                                If IsDBNull(DataTableD.Rows(0)("IDMax")) Then

                                    IDX = 1

                                Else

                                    IDXM = DataTableD.Rows(0)("IDMin")
                                    IDXX = DataTableD.Rows(0)("IDMax")

                                    If IDXM > 1 Then

                                        IDX = IDXM - 1

                                    Else

                                        IDX = IDXX + 1

                                    End If

                                End If

                                DTV.Rows.Add(CT, IDXM, IDXX, IDX)

                                ' With DBType 0, SELECT INTO with a false condition copies the
                                ' category table's columns without any rows. The other types build
                                ' the table by hand instead.
                                If DBType = 0 Then

                                    ExecuteQuery("SELECT * INTO [~Temp" & I2 & "] FROM [" & CT & "] WHERE False")

                                Else

                                    CT3 = QSQL2("CREATE TABLE [~Temp" & I2 & "] (ID number, ProjectID number(3), StationID number(5), [Date] date, DepthF real, DepthT real")

                                    GetData(DataTableF, "SELECT * FROM" & QSign(CT) & " WHERE 1 = 2", True)

                                    ' From column 6 on, the category table pairs each value column
                                    ' with a following "<" flag column, so every second column is
                                    ' read. DBType 1 gets bracketed names and bit flags with a
                                    ' named default. The other types get quoted names and
                                    ' number(1) flags.
                                    For I3 = 6 To DataTableF.Columns.Count - 2 Step 2

                                        CN1 = DataTableF.Columns(I3).ColumnName

                                        CT3 = CT3 & IIf(DBType = 1, ", [" & CN1 & "] float, [" & CN1 & "<] bit NOT Null CONSTRAINT [DF_VI_~Temp" & I2 & "_" & CN1 & "] DEFAULT 0", ", """ & CN1 & """ float, """ & CN1 & "<"" number(1) DEFAULT 0 NOT Null")

                                    Next

                                    ExecuteQuery(CT3 & ")")

                                End If

                            Else

                                'Select existing ID
                                GetData(DataTableD, QSQL2("SELECT * FROM [~Temp" & I2 & "] WHERE " & IIf(CF1, "StationID = " & DT(I).Rows(IR)(2), "ProjectID = " & DT(I).Rows(IR)(1)) & IIf(CF2, " AND [Date] =" & DateToS(DT(I).Rows(IR)(3)), "") & IIf(CF3, " AND DepthF = " & Replace(DT(I).Rows(IR)(4), ",", ".") & " AND DepthT = " & Replace(DT(I).Rows(IR)(5), ",", "."), "") & " AND [" & CT2 & "] IS Null ORDER BY ID DESC"), True)
                                'Existing value?
                                Add = DataTableD.Rows.Count = 0
                                'Y
                                If Not Add Then

                                    ' Fills this parameter into the newest temporary row with the
                                    ' same key whose parameter is still empty. DBType 0 receives
                                    ' the Boolean literal, and the other types receive 1 or 0.
                                    ExecuteQuery(QSQL2("UPDATE [~Temp" & I2 & "] SET [" & CT2 & "] = " & Value2 & ", [" & CT2 & "<] = ") & IIf(DBType = 0, IsNegative, IIf(IsNegative, 1, 0)) & " WHERE ID = " & DataTableD.Rows(0)("ID"))

                                    'Updating
                                    DT(I).Rows(IR)("ID") = DataTableD.Rows(0)("ID")

                                End If

                            End If

                            ' No such row exists, so a new temporary row is made. The key comes
                            ' from grid column 2 for station-keyed categories or column 1
                            ' otherwise, the date from column 3 and the depths from columns 4 and
                            ' 5.
                            If Add Then
                                'N - Inserting in Temp table
                                ExecuteQuery(QSQL2("INSERT INTO [~Temp" & I2 & "] (ID, " & IIf(CF1, "StationID", "ProjectID") & IIf(CF2, ", [Date]", "") & IIf(CF3, ", DepthF, DepthT", "") & ", [" & CT2 & "], [" & CT2 & "<]) VALUES (") & DTV.Rows(I2)("ID") & ", " & DT(I).Rows(IR)(IIf(CF1, 2, 1)) & IIf(CF2, "," & DateToS(DT(I).Rows(IR)(3)), "") & IIf(CF3, ", " & Replace(DT(I).Rows(IR)(4), ",", ".") & ", " & Replace(DT(I).Rows(IR)(5), ",", "."), "") & ", " & Value2 & ", " & IIf(DBType = 0, IsNegative, IIf(IsNegative, 1, 0)) & ")")

                                ' The grid row records the temporary ID it went into, so phase two
                                ' can mark it if that temporary row turns out to be a duplicate.
                                DT(I).Rows(IR)("ID") = DTV.Rows(I2)("ID")
                                RV = DTV.Rows(I2)
                                ' Advances the category's next ID by the same rule used for
                                ' projects.
                                RV("ID") = IIf(RV("ID") = 1 And RV("ID") < RV("IDMax"), RV("IDMax") + 1, IIf(RV("ID") > 1 And RV("ID") < RV("IDMin"), RV("ID") - 1, RV("ID") + 1))
                                RV = Nothing
                            End If

                        End If
                        'Validating "Escape"
                        If IR Mod RStep = 0 Then My.Application.DoEvents()
                        ' On cancel every temporary table made so far is dropped, and Exit Select
                        ' skips phase two for this sheet.
                        If Cancel Then DropTempTables(0, DTV.Rows.Count) : Exit Select
                        'Progress bar
                        fMain.rProgress.Value = ((IR + 1) / RC) * fMain.rProgress.Maximum

                    Next

                    '----------------------------------------------------------------------------------------------------
                    'Saving Vertical Import data

                    For I2 = 0 To DTV.Rows.Count - 1

                        CT = DTV.Rows(I2)("Name")

                        My.Application.DoEvents()
                        fMain.lStatus.Text = "Saving Vertical Import - " & CT & "... (press Esc to cancel)"
                        fMain.rProgress.Value = 0

                        ' The flags are reloaded for this category because phase one left them set
                        ' from the last row it processed.
                        For I3 = 0 To DTC.Rows.Count - 1

                            If DTC.Rows(I3)("Name") = CT Then

                                CF1 = DTC.Rows(I3)("ColumnS") & "" <> ""
                                CF2 = DTC.Rows(I3)("ColumnD") & "" <> ""
                                CF3 = DTC.Rows(I3)("ColumnDpF") & "" <> "" And DTC.Rows(I3)("ColumnDpT") & "" <> ""
                                Exit For

                            End If

                        Next

                        ' Reset clears the schema left by an earlier query on a different table.
                        DataTableF.Reset()

                        GetData(DataTableD, "SELECT * FROM" & QSign("~Temp" & I2), True)

                        RStep = StepProgress(fMain.rProgress, DataTableD.Rows.Count)

                        For IR = 0 To DataTableD.Rows.Count - 1
                            ' Builds a search for a stored row with the same key and identical
                            ' values, so only an exact repeat of a whole sample counts as
                            ' existing.
                            CT2 = "SELECT * FROM [" & CT & "] WHERE " & IIf(CF1, "StationID = " & DataTableD.Rows(IR)("StationID"), "ProjectID = " & DataTableD.Rows(IR)("ProjectID")) & IIf(CF2, " AND [Date] =" & DateToS(DataTableD.Rows(IR)("Date")), "") & IIf(CF3, " AND DepthF = " & Replace(DataTableD.Rows(IR)("DepthF") & "", ",", ".") & " AND DepthT = " & Replace(DataTableD.Rows(IR)("DepthT") & "", ",", "."), "")

                            ' Columns 0 to 5 are ID, ProjectID, StationID, Date, DepthF and
                            ' DepthT, so value and flag columns start at 6.
                            For I3 = 6 To DataTableD.Columns.Count - 1

                                Key = DataTableD.Columns(I3).ColumnName

                                ' Flag columns end in "<" and are compared as nonzero or zero. An
                                ' empty value column must be Null in the stored row.
                                If Key Like "*<" Then
                                    CT2 = CT2 & " AND [" & Key & IIf(DataTableD.Rows(IR)(Key), "] <> 0", "] = 0")
                                Else
                                    CT2 = CT2 & " AND [" & Key & IIf(IsDBNull(DataTableD.Rows(IR)(Key)), "] IS Null", "] = " & Replace(DataTableD.Rows(IR)(Key) & "", ",", "."))
                                End If

                            Next

                            GetData(DataTableF, QSQL2(CT2), False)

                            If DataTableF.Rows.Count > 0 Then

                                ' ID 0 excludes the temporary row from the copy below. Grid rows
                                ' that carry its ID are marked, so the final cleanup keeps them.
                                ExecuteQuery(QSQL2("UPDATE [~Temp" & I2 & "] SET ID = 0 WHERE ID = ") & DataTableD.Rows(IR)("ID"))

                                For I3 = 0 To DT(I).Rows.Count - 1

                                    If DT(I).Rows(I3)("ID") = DataTableD.Rows(IR)("ID") Then

                                        DT(I).Rows(I3)("Import Error") = "Data already exists"

                                    End If

                                Next

                            End If
                            'Validating "Escape"
                            If IR Mod RStep = 0 Then My.Application.DoEvents()
                            ' Earlier temporary tables were already dropped, so only ~TempN from
                            ' index I2 on remain to be removed.
                            If Cancel Then DropTempTables(I2, DTV.Rows.Count) : Exit Select
                            'Progress bar
                            fMain.rProgress.Value = ((IR + 1) / DataTableD.Rows.Count) * fMain.rProgress.Maximum

                        Next

                        ' The temporary table's columns follow the category table's own order, so
                        ' a positional SELECT * copy lines up.
                        ExecuteQuery(QSQL2("INSERT INTO [" & CT & "] SELECT * FROM [~Temp" & I2 & "] WHERE ID > 0"))

                        ExecuteQuery("DROP TABLE" & QSign("~Temp" & I2))

                    Next

                    ' Grid rows still without an error were saved. Rows marked in phase two stay
                    ' visible.
                    For I2 = RC - 1 To 0 Step -1

                        If DT(I).Rows(I2)("Import Error") = "" Then DT(I).Rows(I2).Delete()

                    Next

                ' Any other sheet name is taken as a category table of the same name, with ID
                ' numbering as in GetDataP.
                Case Else
                    'Getting the ID
                    GetData(DTV, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" & QSign(T(I)), True)

                    If IsDBNull(DTV.Rows(0)("IDMax")) Then

                        IDX = 1

                    Else

                        IDXM = DTV.Rows(0)("IDMin")
                        IDXX = DTV.Rows(0)("IDMax")

                        If IDXM > 1 Then

                            IDX = IDXM - 1

                        Else

                            IDX = IDXX + 1

                        End If

                    End If
                    'Getting Category Relationship
                    CT = "INSERT INTO [" & T(I) & "] (ID"

                    GetData(DTV, QSQL("SELECT ID, * FROM Category WHERE Name = """ & T(I) & Chr(34)), True)

                    ' I2 counts the leading grid columns that are key fields. For a station-keyed
                    ' category that has a date and depths, I2 is 1 + 1 + 1 + 2 = 5, so value
                    ' columns start at grid column 6.
                    I2 = 1

                    If DTV.Rows(0)("ColumnS") & "" <> "" Then

                        I2 = I2 + 1
                        CT = CT & ", StationID"

                    Else

                        CT = CT & ", ProjectID"

                    End If

                    If DTV.Rows(0)("ColumnD") & "" <> "" Then

                        I2 = I2 + 1
                        CT = CT & ", [Date]"

                    End If

                    If DTV.Rows(0)("ColumnDpF") & "" <> "" And DTV.Rows(0)("ColumnDpT") & "" <> "" Then

                        I2 = I2 + 2
                        CT = CT & ", DepthF, DepthT"

                    End If

                    ' Each value column in the grid maps to a value column and its "<" flag column
                    ' in the table.
                    For I3 = I2 + 1 To DT(I).Columns.Count - 1

                        CT = CT & ", [" & DT(I).Columns(I3).ColumnName & "], [" & DT(I).Columns(I3).ColumnName & "<]"

                    Next

                    For IR = RC - 1 To 0 Step -1

                        If DT(I).Rows(IR)("Import Error") = "" Then

                            ' The key starts as the project ID in column 1. A Station Name column
                            ' replaces it with the station ID, which matches the StationID chosen
                            ' above.
                            CT2 = DT(I).Rows(IR)(1)

                            For I3 = 2 To DT(I).Columns.Count - 1

                                Value = Replace(DT(I).Rows(IR)(I3), ",", ".")

                                If DT(I).Columns(I3).ColumnName = "Station Name" Then

                                    CT2 = DT(I).Rows(IR)(I3)

                                ElseIf DT(I).Columns(I3).ColumnName = "Date" Then

                                    CT2 = CT2 & "," & DateToS(DT(I).Rows(IR)(I3))

                                ElseIf DT(I).Columns(I3).ColumnName = "From Depth" Or DT(I).Columns(I3).ColumnName = "To Depth" Then

                                    CT2 = CT2 & ", " & Value

                                Else

                                    IsNegative = "<" = Mid(Value, 1, 1)
                                    Value2 = Mid(Value, IIf(IsNegative, 2, 1))
                                    ' An empty cell is written as Null with a false flag.
                                    ' Otherwise the stripped value is written with its flag, as a
                                    ' Boolean for DBType 0 and as 1 or 0 elsewhere.
                                    CT2 = CT2 & ", " & IIf(Value2 = "", "Null, 0", Value2 & ", " & IIf(DBType = 0, IsNegative, IIf(IsNegative, 1, 0)))

                                End If

                            Next

                            ' QSQL2 is applied only to the column list, and the values are
                            ' appended after it.
                            ExecuteQuery(QSQL2(CT) & ") VALUES (" & IDX & ", " & CT2 & ")")

                            IDX = IIf(IDX = 1 And IDX < IDXX, IDXX + 1, IIf(IDX > 1 And IDX < IDXM, IDX - 1, IDX + 1))

                            DT(I).Rows(IR).Delete()

                        End If
                        'Validating "Escape"
                        If IR Mod RStep = 0 Then My.Application.DoEvents()
                        If Cancel Then Exit For
                        'Progress bar
                        fMain.rProgress.Value = ((RC - IR) / RC) * fMain.rProgress.Maximum

                    Next

            End Select

            'Updating RowState
            DT(I).AcceptChanges()

            ' On cancel the sheets that follow are not processed. Rows deleted so far have already
            ' been committed by AcceptChanges.
            If Cancel Then Exit For

        Next

        If Not Cancel Then MsgBox("Data saved.", MsgBoxStyle.Information)

        Finally
        ' Project and Station lists are reloaded even after a failure, so IDP, IDS and the
        ' dropdown tables match what was actually stored.
        ConnectionClose()
        'Updating Project and Station
        GetDataP()
        GetDataS()

        Enable(True)
        End Try
    End Sub

    ''' <summary>
    ''' Drops ~TempFirst through ~Temp(Count - 1). When First is not below Count, nothing is
    ''' dropped.
    ''' </summary>
    Private Sub DropTempTables(ByVal First As Long, ByVal Count As Long)
        For N As Long = First To Count - 1
            ExecuteQuery("DROP TABLE" & QSign("~Temp" & N))
        Next
    End Sub

#End Region

End Class
