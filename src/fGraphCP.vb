' Lets the user pick display colors for stations (grouped by project), for category entries
' (grouped by category) and for a fixed list of miscellaneous chart elements, then writes them
' back to the database. GetData loads one DataTable per project into DTS and one per category into
' DTP, with SI and PI holding the last index of each array, and fills DTM's fixed rows from the
' single Misc Color record. Choosing a row in the project or category grid rebinds the detail grid
' to the matching array entry. A click on a color cell stores the chosen ARGB value in the bound
' row. bSave writes only rows marked Modified and rewrites the whole Misc Color record. Option
' Compare Text makes string comparisons case-insensitive.
Option Compare Text
Public Class fGraphCP
    ''' <summary>
    ''' Station tables, one per project, indexed by the project's position in DTSP.
    ''' </summary>
    Dim DTS() As DataTable
    Dim DTSP As New DataTable
    ''' <summary>
    ''' Category-entry tables, one per row of DTPC, indexed the same way.
    ''' </summary>
    Dim DTP() As DataTable
    Dim DTPC As New DataTable
    ''' <summary>
    ''' Fixed name rows built in Load; row order matches the column order of the Misc Color record
    ''' and the MiscColor index.
    ''' </summary>
    Dim DTM As New DataTable
    Dim ID As Byte
    ''' <summary>
    ''' Start at -1 so DisposeData's loops run zero times before the first load.
    ''' </summary>
    Dim SI As Integer = -1
    Dim PI As Integer = -1
    Dim Cancel As Boolean
    Dim I, I2 As Integer

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        My.Forms.fMain.Text = "Surface Water Manager"
        Me.Close()
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        GetData()
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        ' Starts as Nothing; each misc row appends ", value". For colors 255 then null this gives
        ' ", 255, Null", and Mid(Str, 2) drops the leading comma.
        Dim Str As String 'holds color list

        ConnectionOpen()

        'updates Dtp table
        For I = 0 To PI
            For I2 = 0 To DTP(I).Rows.Count - 1
                ' Only edited rows are written; AcceptChanges afterwards clears the Modified state
                ' so a second save does not repeat them.
                If DTP(I).Rows(I2).RowState = DataRowState.Modified Then 'if row is changed
                    ExecuteQuery(QSQL("UPDATE CategoryD SET Color = " & DTP(I).Rows(I2).Item("Color") & " WHERE Name = """ & DTP(I).Rows(I2).Item("Name") & """ AND CategoryID = " & DTPC.Rows(I).Item("ID")))
                End If
            Next
            DTP(I).AcceptChanges()
        Next

        'updates Dts table
        For I = 0 To SI
            For I2 = 0 To DTS(I).Rows.Count - 1
                If DTS(I).Rows(I2).RowState = DataRowState.Modified Then 'if row is changed
                    ExecuteQuery(QSQL("UPDATE Station SET Color = " & DTS(I).Rows(I2).Item("Color") & " WHERE ID = " & DTS(I).Rows(I2).Item("ID")))
                End If
            Next
            DTS(I).AcceptChanges()
        Next

        'updates Misc Color table
        For I = 0 To DTM.Rows.Count - 1
            ' In a single-line If, the statement after the colon belongs to the Else branch, so a
            ' null color is saved as SQL Null and leaves MiscColor(I) unchanged, while a set color
            ' also updates MiscColor(I) in memory.
            If IsDBNull(DTM.Rows(I).Item("Color")) Then Str += ", Null" Else Str += ", " & DTM.Rows(I).Item("Color") : MiscColor(I) = Color.FromArgb(DTM.Rows(I).Item("Color"))
        Next

        ' The misc colors live in one record whose columns follow DTM's row order, so it is
        ' deleted and inserted again rather than updated.
        ExecuteQuery(QSQL2("DELETE * FROM [Misc Color]"))
        ExecuteQuery(QSQL2("INSERT INTO [Misc Color] VALUES (" & Mid(Str, 2) & ")"))

        ConnectionClose()
    End Sub

    Private Sub fGraphCP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTM.Dispose()
        DTPC.Dispose()
        DTSP.Dispose()
        DisposeData()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The fixed rows must exist before GetData runs, because GetData writes colors into them by
    ''' index; their Color stays null until a stored value is found.
    ''' </summary>
    Private Sub fGraphCP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DTM.Columns.Add("Name", GetType(String))
        DTM.Columns.Add("Color", GetType(Long))
        DTM.Rows.Add("Trend / Regression Line")
        DTM.Rows.Add("Stratification Layer :  Epilimnion")
        DTM.Rows.Add("Stratification Layer :  Metalimnion")
        DTM.Rows.Add("Stratification Layer :  Hypolimnion")
        DTM.Rows.Add("Stratification Layer :  Isothermal")
        DTM.Rows.Add("Stratification Line :  Epilimnion")
        DTM.Rows.Add("Stratification Line :  Metalimnion")
        DTM.Rows.Add("Stratification Line :  Hypolimnion")
        DTM.Rows.Add("Distance Plot :  Station")
        DTM.Rows.Add("Range Plot :  Minimum")
        DTM.Rows.Add("Range Plot :  Maximum")
        DTM.Rows.Add("Histogram :  Mean")
        DTM.Rows.Add("Loading :  Limit")
        DTM.Rows.Add("Trophic State Index :  Category")

        ' SetGrid keeps the designer captions and widths and only rebinds the data.
        SetGrid(gDataM, DTM)

        'get data
        GetData()

        'set height
        tData.Height = Me.Height - 54
        pStation.Height = tStation.Height - 20
        pParameter.Height = pStation.Height
        pMiscellaneous.Height = pStation.Height

        'set split
        sDataSP.Height = pStation.Height - 1
        sDataS.Height = sDataSP.Height
        sDataP.Height = sDataSP.Height
        sDataPC.Height = sDataSP.Height
        sDataM.Height = sDataSP.Height

        'set grid
        gDataSP.Height = sDataSP.Height - 1
        gDataS.Height = gDataSP.Height
        gDataP.Height = gDataSP.Height
        gDataPC.Height = gDataSP.Height
        gDataM.Height = gDataSP.Height

        'set button
        bSave.Top = Me.Height - bSave.Height - 9
        bRefresh.Top = bSave.Top
        bClose.Top = bSave.Top

        'set form
        sForm.Height = Me.Height + 1

        tData.SelectedTab = tStation

        gDataSP.Select()
    End Sub

    Private Sub gDataM_FetchCellStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchCellStyleEventArgs) Handles gDataM.FetchCellStyle
        ' Paints the color cell with its stored value; with a null value the default back color
        ' stays.
        If Not IsDBNull(gDataM.Item(e.Row, 1)) Then e.CellStyle.BackColor = Color.FromArgb(gDataM.Item(e.Row, 1))
        ' Setting the fore color equal to the back color hides the numeric value in the cell.
        e.CellStyle.ForeColor = e.CellStyle.BackColor
    End Sub

    Private Sub gDataM_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gDataM.MouseUp
        ' Ignores clicks with no current row and clicks on the name column.
        If gDataM.Row < 0 Or gDataM.Col = 0 Then Exit Sub
        ' Preloads the dialog with the cell's current color.
        If Not IsDBNull(gDataM.Columns(1).Value) Then dColor.Color = Color.FromArgb(Val(gDataM.Columns(1).Value))
        If dColor.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        gDataM.Columns(1).Value = dColor.Color.ToArgb
        ' UpdateData commits the value into the bound DataRow and marks it Modified, which is what
        ' bSave looks for.
        gDataM.UpdateData()
    End Sub

    Private Sub gDataP_FetchCellStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchCellStyleEventArgs) Handles gDataP.FetchCellStyle
        If Not IsDBNull(gDataP.Item(e.Row, 1)) Then e.CellStyle.BackColor = Color.FromArgb(gDataP.Item(e.Row, 1))
        e.CellStyle.ForeColor = e.CellStyle.BackColor
    End Sub

    Private Sub gDataP_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gDataP.MouseUp
        If gDataP.Row < 0 Or gDataP.Col = 0 Then Exit Sub
        If Not IsDBNull(gDataP.Columns(1).Value) Then dColor.Color = Color.FromArgb(Val(gDataP.Columns(1).Value))
        If dColor.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        gDataP.Columns(1).Value = dColor.Color.ToArgb
        gDataP.UpdateData()
    End Sub

    Private Sub gDataPC_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gDataPC.HeadClick
        If gDataPC.Row < 0 Then Exit Sub
        SetGrid(gDataP, DTP(Val(gDataPC.Columns(0).Text)))
    End Sub

    Private Sub gDataPC_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gDataPC.RowColChange
        If gDataPC.Row < 0 Then Exit Sub
        SetGrid(gDataP, DTP(Val(gDataPC.Columns(0).Text)))
    End Sub

    Private Sub gDataS_FetchCellStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchCellStyleEventArgs) Handles gDataS.FetchCellStyle
        If Not IsDBNull(gDataS.Item(e.Row, 1)) Then e.CellStyle.BackColor = Color.FromArgb(gDataS.Item(e.Row, 1))
        e.CellStyle.ForeColor = e.CellStyle.BackColor
    End Sub

    Private Sub gDataS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gDataS.MouseUp
        If gDataS.Row < 0 Or gDataS.Col = 0 Then Exit Sub
        If Not IsDBNull(gDataS.Columns(1).Value) Then dColor.Color = Color.FromArgb(Val(gDataS.Columns(1).Value))
        If dColor.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        gDataS.Columns(1).Value = dColor.Color.ToArgb
        gDataS.UpdateData()
    End Sub

    Private Sub gDataSP_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gDataSP.HeadClick
        If gDataSP.Row < 0 Then Exit Sub
        SetGrid(gDataS, DTS(Val(gDataSP.Columns(0).Text)))
    End Sub

    Private Sub gDataSP_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles gDataSP.RowColChange
        If gDataSP.Row < 0 Then Exit Sub
        SetGrid(gDataS, DTS(Val(gDataSP.Columns(0).Text)))
    End Sub

#Region " Function "

    Public Sub Enable(ByVal Flag As Boolean)
        tData.Enabled = Flag
        bSave.Enabled = Flag
        bRefresh.Enabled = Flag
        bClose.Enabled = Flag

        ' Also toggles shared application controls through mProcedure.
        mProcedure.Enable(Flag, "")
    End Sub

    ''' <summary>
    ''' Uses the current SI and PI, so it must run before GetData reassigns them.
    ''' </summary>
    Public Sub DisposeData()
        For I = 0 To SI
            DTS(I).Dispose()
        Next
        For I = 0 To PI
            DTP(I).Dispose()
        Next
    End Sub

    Public Sub GetData()
        Dim DT As DataTable

        DisposeData()

        'stations
        SI = mFunction.GetData(DTSP, "SELECT 0 AS I, ID, Name FROM Project", False)
        ReDim DTS(SI)

        For I = 0 To SI
            DTS(I) = New DataTable
            mFunction.GetData(DTS(I), "SELECT ID, Name, Color FROM Station WHERE ProjectID = " & DTSP.Rows(I).Item("ID"), True)
            ' Stores each project's array position in its row so the grid can map a selection back
            ' to DTS; AcceptChanges below keeps these writes from counting as edits.
            DTSP.Rows(I).Item("I") = I
        Next
        DTSP.AcceptChanges()

        mProcedure.SetGrid(gDataSP, DTSP, True)

        'parameters
        PI = mFunction.GetData(DTPC, "SELECT 0 AS I, ID, Name FROM Category", False)
        ReDim DTP(PI)

        For I = 0 To PI
            DTP(I) = New DataTable
            mFunction.GetData(DTP(I), "SELECT Name, Color FROM CategoryD WHERE CategoryID = " & DTPC.Rows(I).Item("ID"), True)
            DTPC.Rows(I).Item("I") = I
        Next
        DTPC.AcceptChanges()

        mProcedure.SetGrid(gDataPC, DTPC, True)

        'miscellaneous
        DT = New DataTable
        ' Only the first record is read; its columns are copied in order into DTM rows, and when
        ' no record exists DTM keeps its current colors.
        mFunction.GetData(DT, QSQL2("SELECT * FROM [Misc Color]"), True)

        If DT.Rows.Count > 0 Then
            For I = 0 To DT.Columns.Count - 1
                DTM.Rows(I).Item("Color") = DT.Rows(0).Item(I)
            Next
            DTM.AcceptChanges()
        End If

        DT.Dispose()
    End Sub

    ''' <summary>
    ''' Rebinds a two-column grid to a new table while keeping its captions and widths. For gDataS
    ''' the columns are rebuilt and bound by field name, using upper-case names when DBType is 2.
    ''' FetchStyle is then turned on for the color column so FetchCellStyle paints it.
    ''' </summary>
    Public Sub SetGrid(ByVal Grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal DT As DataTable)
        Dim ColC(1) As String, ColW(1) As Integer

        ColC(0) = Grid.Columns(0).Caption
        ColC(1) = Grid.Columns(1).Caption
        ColW(0) = Grid.Splits(0).DisplayColumns(0).Width
        ColW(1) = Grid.Splits(0).DisplayColumns(1).Width

        Grid.DataSource = DT

        If Grid Is gDataS Then
            Grid.Columns.Clear()

            Grid.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn)
            Grid.Columns(0).DataField = IIf(DBType = 2, "NAME", "Name")

            Grid.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn)
            Grid.Columns(1).DataField = IIf(DBType = 2, "COLOR", "Color")
        End If

        For I = 0 To 1
            Grid.Columns(I).Caption = ColC(I)

            With Grid.Splits(0).DisplayColumns(I)
                .Width = ColW(I)
                .HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                .HeadingStyle.Borders.Color = Color.FromArgb(155, 175, 205)
                .ColumnDivider.Color = Color.FromArgb(155, 175, 205)
                .Visible = True
            End With
        Next

        Grid.Splits(0).DisplayColumns(1).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
        Grid.Splits(0).DisplayColumns(1).FetchStyle = True
    End Sub

#End Region

End Class
