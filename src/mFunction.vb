' Builds SQL text and runs queries for three database dialects picked by DBType (0, 1 or 2), and
' wraps a few common form checks. The date helpers and the quoting helpers (IIfQ, QSign, QSQL,
' QSQL2, QText) emit fragments in the active dialect. The HasID overloads assemble those fragments
' into FROM and WHERE text from the checked tree nodes. HasReport and the colour lookup inside
' HasID then run that text through GetData, which binds positional ? values. Option Compare Text
' makes the module's = and <> string tests case-insensitive.
Option Compare Text

Module mFunction
    Private I, I2 As Integer
    ''' <summary>
    ''' Returns the SELECT column list for year/month grouping: IU 0 keeps the raw [Date] plus year
    ''' and month, 1 gives year and month, 2 gives year only. An IU above 2 throws an index error.
    ''' </summary>
    Public Function DateF1(ByVal IU As Byte, Optional Table As String = "") As String
        'Year and Month Filter SELECT Statement
        Dim F As Boolean, C As String, C2 As String, DT As String

        ' DBType 0 and 1 use Year()/Month(); DBType 2 uses Extract(... FROM ...).
        F = (DBType < 2)
        C = {" [Date], Year([Date]) AS [Year], Month([Date]) AS [Month] ", " Year([Date]) AS [Year], Month([Date]) AS [Month] ", " Year([Date]) AS [Year] "}(IU)
        C2 = {" [Date], Extract(Year FROM [Date]) AS [Year], Extract(Month FROM [Date]) AS [Month] ", " Extract(Year FROM [Date]) AS [Year], Extract(Month FROM [Date]) AS [Month] ", " Extract(Year FROM [Date]) AS [Year] "}(IU)
        DT = IIf(F, C, C2)

        ' Qualifies every [Date] with the table, so Table "[pH]" yields "[pH].[Date]"; callers
        ' that pass " [pH]" get the leading space inside the text.
        If Table <> "" Then DT = Replace(DT, "[Date]", Table & ".[Date]")

        Return DT
    End Function
    ''' <summary>
    ''' GROUP BY / ORDER BY counterpart of DateF1; the same IU gives expressions that match DateF1's
    ''' columns, so the two can be paired in one query.
    ''' </summary>
    Public Function DateF2(ByVal IU As Byte, Optional Table As String = "") As String
        'Year and Month Filter GROUP BY Statement
        Dim F As Boolean, C As String, C2 As String, DT As String

        F = (DBType < 2)
        C = {" [Date] ", " Year([Date]), Month([Date]) ", " Year([Date]) "}(IU)
        C2 = {" [Date] ", " Extract(Year FROM [Date]), Extract(Month FROM [Date]) ", " Extract(Year FROM [Date]) "}(IU)
        DT = IIf(F, C, C2)

        If Table <> "" Then DT = Replace(DT, "[Date]", Table & ".[Date]")

        Return DT
    End Function
    Public Function DateToS(ByVal D As Date) As String
        'Convert Date into Query String
        Dim S As String

        ' Month and day without leading zeros, year in four digits, separated by dashes.
        S = Format(D, "M-d-yyyy")
        ' DBType 2 wraps the text in to_date with an mm-dd-yyyy mask, DBType 0 wraps it in #...#,
        ' and DBType 1 wraps it in single quotes; each result is padded with spaces.
        S = IIf(DBType = 2, " to_date('" & S & "', 'mm-dd-yyyy') ", IIf(DBType = 0, " #", " '") & S & IIf(DBType = 0, "# ", "' "))

        Return S
    End Function
    ''' <summary>
    ''' A DBNull bound leaves that side open: both bounds give "[Date] &gt;= a AND [Date] &lt;= b",
    ''' one bound gives just that comparison, and none gives an empty string.
    ''' </summary>
    Public Function DateRange(ByVal Date1 As Object, ByVal Date2 As Object) As String
        'Date Range Query String
        Dim DT1, DT2 As String

        If Not IsDBNull(Date1) Then DT1 = " [Date] >=" & DateToS(Date1)
        If Not IsDBNull(Date2) Then DT2 = " [Date] <=" & DateToS(Date2)
        ' No spaces are added around "AND" because DateToS already pads its output on both sides.
        Return IIf(DT1 <> "" And DT2 <> "", DT1 & "AND" & DT2, IIf(DT1 = "", DT2, DT1))
    End Function
    ''' <summary>
    ''' Walks the text from its last character to its first and maps each code c to 255 - c, so "AB"
    ''' (65, 66) becomes characters 189 then 190. Running it again on the output restores text whose
    ''' codes lie in 0 to 255. Empty text returns Nothing.
    ''' </summary>
    Public Function Encrypt(ByVal Text As String) As String
        'Encrypt Text
        Dim I As Integer

        For I = Len(Text) To 1 Step -1
            Encrypt &= Chr(255 - Asc(Mid(Text, I, 1)))
        Next
    End Function
    Public Function ExportToExcel(ByVal Title As String, ByVal DialogTitle As String) As Boolean
        'Save File Dialog - Excel
        Dim DO2 As New SaveFileDialog

        ' FileName is cleared first, so the result is True only if FileName holds a path after the
        ' dialog closes.
        FileName = ""
        AddHandler DO2.FileOk, AddressOf Dialog_FileOk
        DO2.Filter = "MS Excel Files (*.xlsx)|*.XLSX"
        DO2.Title = "Export " & DialogTitle & " To Excel"
        DO2.FileName = Replace(Title, " /", "")
        ' Overwrite is not asked; an existing file at the chosen path is deleted below so that the
        ' caller writes a fresh workbook.
        DO2.OverwritePrompt = False
        DO2.ShowDialog()
        DO2.Dispose()

        ExportToExcel = (FileName <> "")
        If Not ExportToExcel Then Exit Function

        If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
    End Function
    ''' <summary>
    ''' Fills DT from CT and returns the index of the last row, so 0 means one row and -1 means
    ''' none. Reset discards columns as well as rows; Clear keeps the schema.
    ''' </summary>
    Public Function GetData(ByVal DT As DataTable, ByVal CT As String, Optional ByVal Reset As Boolean = True, Optional ByVal P() As Object = Nothing) As Integer
        'Fill A DataTable
        Dim I As Integer
        If Reset Then DT.Reset() Else DT.Clear()
        If IsNothing(P) Then P = {}

        ' P holds the values of the ? placeholders of CT, in order.
        If DBType = 0 Then
            DBA.SelectCommand.CommandText = CT
            DBA.SelectCommand.Parameters.Clear()
            ' DBType 0 binds by position, so the names P0, P1 are only labels and the order of P
            ' must match the order of the ? marks.
            For I = 0 To UBound(P) : DBA.SelectCommand.Parameters.AddWithValue("P" & I, P(I)) : Next
            DBA.Fill(DT)
        ElseIf DBType = 1 Then
            DBAS.SelectCommand.Parameters.Clear()
            ' Replace with start 1 and count 1 swaps only the first remaining ?, so "A = ? AND B =
            ' ?" with two values becomes "A = @P0 AND B = @P1".
            For I = 0 To UBound(P) : CT = Replace(CT, "?", "@P" & I, 1, 1) : DBAS.SelectCommand.Parameters.AddWithValue("@P" & I, P(I)) : Next
            DBAS.SelectCommand.CommandText = CT
            DBAS.Fill(DT)
        Else
            DBAO.SelectCommand.Parameters.Clear()
            ' Same positional rewrite, using ":P" markers for DBType 2.
            For I = 0 To UBound(P) : CT = Replace(CT, "?", ":P" & I, 1, 1) : DBAO.SelectCommand.Parameters.Add("P" & I, P(I)) : Next
            DBAO.SelectCommand.CommandText = CT
            DBAO.Fill(DT)
        End If

        Return DT.Rows.Count - 1
    End Function
    ''' <summary>
    ''' Builds ID as an OR list of checked projects (all of their stations) or of individually
    ''' checked stations under unchecked projects. Station receives the matching station names.
    ''' Returns False when nothing is checked.
    ''' </summary>
    Public Function HasID(ByVal TV As TreeView, ByVal cRangeD As CheckBox, ByVal lsDate1 As C1.Win.C1Input.C1DateEdit, ByVal lsDate2 As C1.Win.C1Input.C1DateEdit, ByRef Station As String, ByRef ID As String, Optional ByVal Message As Boolean = False) As Boolean
        'If Project / Project + Station is selected
        Dim S As String

        ID = ""

        For I = 0 To TV.Nodes.Count - 1
            If TV.Nodes(I).Checked Then
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    S &= ", " & TV.Nodes(I).Nodes(I2).Text
                Next

                ' Mid(Name, 2) drops the first character of the node name, so a node named "x7"
                ' contributes "Station.ProjectID = 7".
                ID &= " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        S &= ", " & TV.Nodes(I).Nodes(I2).Text
                        ID &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next

        ' Drops the leading ", " from the name list; the Mid(ID, 5) below drops the leading " OR
        ' ".
        Station = Mid(S, 3)
        ID = "(" & Mid(ID, 5) & ")"

        ' With no selection the text is exactly "()", which marks the failure case.
        HasID = (ID <> "()")
        If Not HasID Then
            If Message Then
                MsgBox("Please select project or station.", MsgBoxStyle.Exclamation)
                TV.Select()
            End If
        Else
            ' The date range is appended after the parentheses so the OR group is evaluated as one
            ' operand of AND.
            If cRangeD.Checked Then
                S = DateRange(lsDate1.Value, lsDate2.Value)
                If S <> "" Then ID &= " AND" & S
            End If
        End If
    End Function
    ''' <summary>
    ''' Like the first overload, it also builds a FROM ... WHERE clause for the table named by
    ''' Parameter, a project-level filter IDS, project and station name lists, and optionally the
    ''' parameter colour from CategoryD.
    ''' </summary>
    Public Function HasID(ByVal TV As TreeView, ByVal cGroup As CheckBox, ByVal lsGroup As C1.Win.C1List.C1Combo, ByVal cRangeD As CheckBox, ByVal lsDate1 As C1.Win.C1Input.C1DateEdit, ByVal lsDate2 As C1.Win.C1Input.C1DateEdit, ByVal CategoryID As Integer, ByVal Parameter As String, ByRef ParameterQ As String, ByRef ParameterC As Color, ByVal HasS As Boolean, ByRef Project As String, ByRef Station As String, ByRef FromQ As String, ByRef ID As String, ByRef IDS As String, Optional ByVal Message As Boolean = False) As Boolean
        'If Project / Project + Station is selected
        Dim S, S2 As String
        Dim DT As DataTable

        ' Column expression that halves the value whenever the companion column "[Parameter<]" is
        ' nonzero.
        ParameterQ = IIfQ("[" & Parameter & "<] <> 0", "[" & Parameter & "] / 2", "[" & Parameter & "]")
        FromQ = " FROM [" & Parameter & "]" & IIf(HasS, " LEFT JOIN Station ON [" & Parameter & "].StationID = Station.ID", "")

        ID = ""
        IDS = ""
        For I = 0 To TV.Nodes.Count - 1
            ' A checked group box treats every project as selected for the name lists.
            If cGroup.Checked Or TV.Nodes(I).Checked Then
                S &= ", " & TV.Nodes(I).Text
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    S2 &= ", " & TV.Nodes(I).Nodes(I2).Text
                Next

                ' With station data and a group chosen, per-project IDs are skipped because the
                ' filter becomes the group test set below.
                If Not (HasS And cGroup.Checked) Then
                    ID &= " OR " & IIf(HasS, "Station.", "") & "ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                    IDS &= " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                End If
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        ' The ", " padding on both sides matches whole names only, so a project is
                        ' listed once even when several of its stations are checked.
                        If InStr(S & ", ", ", " & TV.Nodes(I).Text & ", ", vbTextCompare) = 0 Then S &= ", " & TV.Nodes(I).Text
                        S2 &= ", " & TV.Nodes(I).Nodes(I2).Text
                        ID &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                        IDS &= " OR Station.ID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    End If
                Next
            End If
        Next

        Project = Mid(S, 3)
        Station = Mid(S2, 3)
        ' ID is written for the joined query, where columns are prefixed with Station; IDS uses
        ' unprefixed columns.
        ID = IIf(HasS And cGroup.Checked, "Station.[Group] = " & QText(lsGroup.Text), "(" & Mid(ID, 5) & ")")
        IDS = IIf(HasS And cGroup.Checked, "[Group] = " & QText(lsGroup.Text), "(" & Mid(IDS, 5) & ")")

        HasID = (ID <> "()")
        If Not HasID Then
            If Message Then
                MsgBox("Please select project or station.", MsgBoxStyle.Exclamation)
                TV.Select()
            End If
        Else
            If cRangeD.Checked Then
                S = DateRange(lsDate1.Value, lsDate2.Value)
                If S <> "" Then ID &= " AND" & S
            End If

            FromQ &= " WHERE " & ID

            ' CategoryID 0 skips the colour lookup, so ParameterC keeps whatever value the caller
            ' passed in.
            If CategoryID = 0 Then Exit Function

            DT = New DataTable
            GetData(DT, "SELECT Color FROM CategoryD WHERE CategoryID = " & CategoryID & " AND Name = " & QText(Parameter))
            ' Rows(0) requires the lookup to return at least one row; a null Color leaves
            ' ParameterC unchanged.
            If Not IsDBNull(DT.Rows(0).Item("Color")) Then ParameterC = Color.FromArgb(DT.Rows(0).Item("Color"))
            DT.Dispose()
        End If
    End Function
    ''' <summary>
    ''' Takes the parameter from the selected node of tvP, whose parent supplies the table, then
    ''' builds the same outputs as the second overload. It can also add a stratification filter.
    ''' Returns False when no child node is selected or when nothing is checked in TV.
    ''' </summary>
    Public Function HasID(ByVal TV As TreeView, ByVal tvP As TreeView, ByVal cGroup As CheckBox, ByVal lsGroup As C1.Win.C1List.C1Combo, ByVal cRangeD As CheckBox, ByVal lsDate1 As C1.Win.C1Input.C1DateEdit, ByVal lsDate2 As C1.Win.C1Input.C1DateEdit, ByVal cStratification As CheckBox, ByVal lsStratification As C1.Win.C1List.C1Combo, ByRef Table As String, ByRef CategoryID As Integer, ByRef Parameter As String, ByRef ParameterQ As String, ByRef ParameterC As Color, ByRef HasS As Boolean, ByRef Project As String, ByRef Station As String, ByRef FromQ As String, ByRef ID As String, ByRef IDS As String, Optional ByVal Message As Boolean = False) As Boolean
        'If Project / Project + Station is selected
        Dim S, S2, TMP() As String
        Dim DT As DataTable

        ' Level 0 nodes are table headers; only a child node names a parameter.
        If IsNothing(tvP.SelectedNode) OrElse tvP.SelectedNode.Level = 0 Then
            If Message Then
                MsgBox("Please select a parameter.", MsgBoxStyle.Exclamation)
                tvP.Select()
            End If
        Else
            ' Table carries a leading space, which is why the concatenations below omit a space
            ' before it.
            Table = " [" & tvP.SelectedNode.Parent.Text & "]"
            ' The category comes from the numeric value of the first three characters of the node
            ' name.
            If Not IsNothing(CategoryID) Then CategoryID = Val(Mid(tvP.SelectedNode.Name, 1, 3))
            Parameter = tvP.SelectedNode.Text
            ParameterQ = IIfQ("[" & Parameter & "<] <> 0", "[" & Parameter & "] / 2", "[" & Parameter & "]")
            ' A parent node name starting with "S" (any case) marks a table keyed by StationID;
            ' otherwise it is keyed by ProjectID.
            HasS = (Mid(tvP.SelectedNode.Parent.Name, 1, 1) = "S")
            ' The join is parenthesised so that the optional Metalimnion join can be added after
            ' it.
            FromQ = " FROM (" & Table & " LEFT JOIN " & IIf(HasS, "Station ON" & Table & ".StationID = Station.ID)", "Project ON" & Table & ".ProjectID = Project.ID)")

            ID = ""
            IDS = ""
            For I = 0 To TV.Nodes.Count - 1
                If cGroup.Checked Or TV.Nodes(I).Checked Then
                    S &= ", " & TV.Nodes(I).Text
                    If HasS Then
                        For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                            S2 &= ", " & TV.Nodes(I).Nodes(I2).Text
                        Next
                    End If

                    If Not (HasS And cGroup.Checked) Then
                        ID &= " OR " & IIf(HasS, "Station", Table) & ".ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                        IDS &= " OR ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                    End If
                Else
                    ' Tables without stations ignore station checks, so only checked projects
                    ' count there.
                    If HasS Then
                        For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                            If TV.Nodes(I).Nodes(I2).Checked Then
                                If InStr(S & ", ", ", " & TV.Nodes(I).Text & ", ", vbTextCompare) = 0 Then S &= ", " & TV.Nodes(I).Text
                                S2 &= ", " & TV.Nodes(I).Nodes(I2).Text
                                ID &= " OR" & Table & ".StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                                IDS &= " OR Station.ID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                            End If
                        Next
                    End If
                End If
            Next

            Project = Mid(S, 3)
            Station = Mid(S2, 3)
            ID = IIf(HasS And cGroup.Checked, "Station.[Group] = " & QText(lsGroup.Text), "(" & Mid(ID, 5) & ")")
            IDS = IIf(HasS And cGroup.Checked, "[Group] = " & QText(lsGroup.Text), "(" & Mid(IDS, 5) & ")")

            HasID = (ID <> "()")
            If Not HasID Then
                If Message Then
                    MsgBox("Please select project or station.", MsgBoxStyle.Exclamation)
                    TV.Select()
                End If
            Else
                If cRangeD.Checked Then
                    S = DateRange(lsDate1.Value, lsDate2.Value)
                    ' Date columns are qualified with Table because the joined table also has a
                    ' [Date] column.
                    If S <> "" Then ID &= " AND" & Replace(S, "[Date]", Table & ".[Date]")
                End If

                ' cStratification may be Nothing; the check then passes over the filter.
                If HasS And Not IsNothing(cStratification) AndAlso cStratification.Checked Then
                    FromQ &= " LEFT JOIN Metalimnion ON" & Table & ".StationID = Metalimnion.StationID AND" & Table & ".[Date] = Metalimnion.[Date]"
                    ' The sample midpoint (DepthF + DepthT) / 2, rounded to 4 places, is compared
                    ' with the Metalimnion bounds. Index 0 keeps midpoints below its DepthF, 1
                    ' those between DepthF and DepthT, 2 those above DepthT, and 3 rows where its
                    ' DepthF is 0. For example, DepthF 2 and DepthT 4 give a midpoint of 3, which
                    ' index 0 keeps when the bounds are 5 to 8.
                    ID &= " AND " & {"(Metalimnion.DepthF > 0 AND Round((" & Table & ".DepthF +" & Table & ".DepthT) / 2, 4) < Metalimnion.DepthF)", "Metalimnion.DepthF > 0 AND Round((" & Table & ".DepthF +" & Table & ".DepthT) / 2, 4) >= Metalimnion.DepthF AND Round((" & Table & ".DepthF +" & Table & ".DepthT) / 2, 4) <= Metalimnion.DepthT", "Metalimnion.DepthF > 0 AND Round((" & Table & ".DepthF +" & Table & ".DepthT) / 2, 4) > Metalimnion.DepthT", "Metalimnion.DepthF = 0"}(lsStratification.SelectedIndex)
                End If

                FromQ &= " WHERE " & ID

                If IsNothing(CategoryID) Then Exit Function

                DT = New DataTable
                GetData(DT, "SELECT Color FROM CategoryD WHERE CategoryID = " & CategoryID & " AND Name = " & QText(Parameter))
                If Not IsDBNull(DT.Rows(0).Item("Color")) Then ParameterC = Color.FromArgb(DT.Rows(0).Item("Color"))
                DT.Dispose()
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills DTR with the distinct years (and months when ReportM, otherwise a constant 1 as Month)
    ''' under FromQ. Returns whether any row exists and, if so, sets D1 and D2 to the earliest and
    ''' latest date.
    ''' </summary>
    Public Function HasReport(ByVal DTR As DataTable, ByVal Table As String, ByVal FromQ As String, ByVal ReportM As Boolean, ByRef D1 As Date, ByRef D2 As Date) As Boolean
        'Check Data Existent
        Dim DT As DataTable

        ' ORDER BY is left out for DBType 0, and QSQL2 turns brackets into double quotes for
        ' DBType 2. GetData returns -1 for no rows, so >= 0 means data exists.
        HasReport = (GetData(DTR, QSQL2("SELECT DISTINCT " & IIf(DBType < 2, "Year(" & Table & ".Date) AS [Year], " & IIf(ReportM, "Month(" & Table & ".Date)", 1), "Extract(Year FROM" & Table & ".[Date]) AS [Year], " & IIf(ReportM, "Extract(Month FROM" & Table & ".[Date])", 1)) & " AS [Month]" & FromQ & IIf(DBType = 0, "", " ORDER BY" & DateF2(IIf(ReportM, 1, 2), Table)))) >= 0)

        If Not HasReport Then
            MsgBox("There is no data for selected project / station / date range.", MsgBoxStyle.Information)
        Else
            DT = New DataTable
            ' Same text as ReportQ(Table) followed by FromQ.
            GetData(DT, QSQL2("SELECT Min(" & Table & ".[Date]) AS DateMin, Max(" & Table & ".[Date]) AS DateMax" & FromQ))
            D1 = DT.Rows(0).Item("DateMin")
            D2 = DT.Rows(0).Item("DateMax")
            DT.Dispose()
        End If
    End Function
    ''' <summary>
    ''' With DBType 1, IIfQ("[x] &gt; 0", "1", "0", "F") gives " CASE WHEN [x] &gt; 0 THEN 1 ELSE 0
    ''' END AS F "; with DBType 0 it gives the IIf(...) form instead.
    ''' </summary>
    Public Function IIfQ(ByVal Expression As String, ByVal ResultT As String, ByVal ResultF As String, Optional ByVal Name As String = "") As String
        'IIf Query String
        Return IIf(DBType = 0, " IIf(" & Expression & ", " & ResultT & ", " & ResultF & ") ", " CASE WHEN " & Expression & " THEN " & ResultT & " ELSE " & ResultF & " END ") & IIf(Name = "", "", "AS " & Name & " ")
    End Function
    ''' <summary>
    ''' The text box's Tag provides the field name used in the prompt, and focus moves to the box so
    ''' the user can type into it.
    ''' </summary>
    Public Function IsEmpty(ByVal TB As C1.Win.C1Input.C1TextBox) As Boolean
        'If TextBox is Empty
        IsEmpty = (TB.Text = "")
        If Not IsEmpty Then Exit Function

        MsgBox("Please type " & TB.Tag & ".", MsgBoxStyle.Exclamation)
        TB.Select()
    End Function
    ''' <summary>
    ''' The visibility of the main form's progress bar is the only busy flag checked here.
    ''' </summary>
    Public Function MainProgress(Optional ByVal Message As Boolean = True) As Boolean
        'If Program Import Table
        Dim B As Boolean = fMain.rProgress.Visible

        If B And Message Then MsgBox("You are currently in process of importing / exporting data." & vbNewLine & "Please wait until it is finished.", MsgBoxStyle.Information)

        Return B
    End Function
    ''' <summary>
    ''' Returns True to block saving when the trimmed grid name is empty or already used by another
    ''' non-deleted row. For a new row it assigns the next ID and advances the counter.
    ''' </summary>
    Public Function NameExists(ByVal Grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal DT As DataTable, ByRef ID As Integer, Optional ByVal ID2 As Integer = 0, Optional ByVal C As Byte = 0) As Boolean
        'Check Parameter Existent
        Grid.Columns("Name").Text = Trim(Grid.Columns("Name").Text)
        If Grid.Columns("Name").Text = "" Then
            MsgBox("Please define category name.", MsgBoxStyle.Exclamation)
            Return True
        End If

        For I = 0 To DT.Rows.Count - 1
            If DT.Rows(I).RowState <> DataRowState.Deleted Then
                ' Excluding the row with the same ID lets a row keep its own name; Option Compare
                ' Text makes the name test case-insensitive.
                If DT.Rows(I).Item("Name") = Grid.Columns("Name").Text And DT.Rows(I).Item("ID") <> Grid.Columns("ID").Value Then
                    MsgBox("Category already exists.", MsgBoxStyle.Information)
                    If C > 0 Then Grid.Col = C

                    Return True
                End If
            End If
        Next

        ' A positive ID means an existing row, which keeps its ID and leaves the counter alone.
        If Grid.Columns("ID").Value > 0 Then Exit Function

        Grid.Columns("ID").Value = ID
        ' With ID 5 and ID2 0 the row gets 5 and the counter becomes 6; a nonzero ID2 replaces the
        ' counter instead.
        ID = IIf(ID2 = 0, ID + 1, ID2)
    End Function
    ''' <summary>
    ''' Wraps an identifier in double quotes for DBType 2 and in brackets otherwise, with a leading
    ''' space.
    ''' </summary>
    Public Function QSign(ByVal CT As String) As String
        'Query Adjustment for Sign
        Return IIf(DBType = 2, " """, " [") & CT & IIf(DBType = 2, """", "]")
    End Function
    Public Function QSQL(ByVal CT As String) As String
        'SQL Modifications
        Dim S As String

        S = CT
        If DBType = 0 Then Return S

        ' Single quotes are doubled before double quotes become single quotes, so  Name = "it's"
        ' becomes  Name = 'it''s'.
        S = Replace(S, "'", "''")
        S = Replace(S, """", "'")

        Return S
    End Function

    ''' <summary>Text for a double-quoted SQL string, its quotes doubled.</summary>
    Public Function QuoteText(ByVal Value As Object) As String
        Return Replace(Convert.ToString(Value), """", """""")
    End Function
    Public Function QSQL2(ByVal CT As String) As String
        'Oracle Modifications
        Dim S As String

        S = CT
        If DBType < 2 Then Return S

        ' "[Year]" becomes "\"Year\"" for DBType 2; text inside literals is changed as well.
        S = Replace(S, "[", """")
        S = Replace(S, "]", """")

        Return S
    End Function
    ''' <summary>
    ''' DBType 0 double-quotes the value and doubles embedded double quotes; other dialects use
    ''' single quotes, so "a'b" becomes 'a''b'.
    ''' </summary>
    Private Function QText(ByVal Value As String) As String
        'Quoted Text Literal
        If DBType = 0 Then Return """" & Replace(Value, """", """""") & """"
        Return "'" & Replace(Value, "'", "''") & "'"
    End Function
    ''' <summary>
    ''' The caller appends the FROM and WHERE text.
    ''' </summary>
    Public Function ReportQ(ByVal Table As String) As String
        'Report Date Edit Query
        Return "SELECT Min(" & Table & ".[Date]) AS DateMin, Max(" & Table & ".[Date]) AS DateMax"
    End Function
    Public Function StepProgress(ByVal rProgress As C1.Win.C1Ribbon.RibbonProgressBar, ByVal RMax As Integer) As Integer
        'Progress Bar Step
        Dim I As Integer

        ' Integer division by the bar maximum, clamped to 1..20: with Maximum 100, RMax 500 gives
        ' 5, 50 gives 1 and 5000 gives 20. A Maximum of 0 throws.
        I = RMax \ rProgress.Maximum
        If I = 0 Then
            I = 1
        Else
            If I > 20 Then I = 20
        End If

        Return I
    End Function
End Module
