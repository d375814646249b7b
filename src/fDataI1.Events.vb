' Event handlers for a data-import form: opening a bulk-setting dialog filled from lookup tables,
' reading tabs from a chosen file, binding lookup grids and laying out controls on load, and
' checking or normalising cells edited in gData. The handlers share form-level fields such as I,
' R, Tab, gSet, DT and IT. BeforeColEdit must run before BeforeColUpdate, because it records in R
' the row that the duplicate checks skip. Option Compare Text makes the string "=" and "<>"
' comparisons here case-insensitive.
Option Compare Text

Imports C1.Win.C1TrueDBGrid, C1.Win.C1Command

Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

#Region "Event"
    Private Sub bSetPr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSetPr.Click
        Dim IV As String, NP As TreeNode
        ' Bulk setting needs at least two selected rows; a single row is edited directly in the
        ' grid.
        If gData.SelectedRows.Count < 2 Then
            MsgBox("Use this button to set many rows at once." & vbCrLf & "To set a single row, you can do it directly in the row.", MsgBoxStyle.Information)
            gData.Select()
            Exit Sub
        End If
        fSet.Text = "Parameter"
        ' DTCP is ordered by category (see the query in Load), so each category's rows are
        ' adjacent and a new parent node is added only when CategoryN changes from the previous
        ' row.
        For I = 0 To DTCP.Rows.Count - 1
            With DTCP.Rows(I)
                If IV <> .Item("CategoryN") Then
                    IV = .Item("CategoryN")
                    ' The parent key is the row index of the category's first row as a string.
                    ' Categories in rows 0–2 and 3–4 give keys "0" and "3".
                    NP = fSet.TV.Nodes.Add(I & "", .Item("CategoryN"), 2, 2)
                End If
                ' NP is set on the first row because IV starts as Nothing, which differs from any
                ' non-empty name.
                NP.Nodes.Add(.Item("CategoryID"), .Item("Name"), 3, 3)
            End With
        Next
        NP = Nothing
        ' gSet is pointed at gData before the modal dialog opens, so it refers to this grid while
        ' fSet is shown.
        gSet = gData
        fSet.ShowDialog()
    End Sub

    Private Sub bSetPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSetPS.Click
        Dim IV As String, NP As TreeNode
        If gData.SelectedRows.Count < 2 Then
            MsgBox("Use this button to set many rows at once." & vbCrLf & "To set a single row, you can do it directly in the row.", MsgBoxStyle.Information)
            gData.Select()
            Exit Sub
        End If
        ' Mid from position 5 drops the first four characters of the caption. "Set Station"
        ' becomes "Station"; any other caption lists projects in a flat tree.
        fSet.Text = Mid(bSetPS.Text, 5)
        If fSet.Text = "Station" Then
            For I = 0 To DTS.Rows.Count - 1
                With DTS.Rows(I)
                    ' A project appears as a single parent only if its DTS rows are adjacent;
                    ' otherwise it gets a parent node each time ProjectN changes.
                    If IV <> .Item("ProjectN") Then
                        IV = .Item("ProjectN")
                        NP = fSet.TV.Nodes.Add(.Item("ProjectID"), .Item("ProjectN"), 0, 0)
                    End If
                    NP.Nodes.Add(.Item("ID"), .Item("Name"), 1, 1)
                End With
            Next
            NP = Nothing
        Else
            For I = 0 To DTP.Rows.Count - 1
                fSet.TV.Nodes.Add(DTP.Rows(I).Item("ID"), DTP.Rows(I).Item("Name"), 0, 0)
            Next
        End If
        gSet = gData
        fSet.ShowDialog()
    End Sub

    Private Sub dFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dFile.FileOk
        tFile.Text = dFile.FileName
        ' The path is shown in tFile before GetTabs runs.
        GetTabs()
    End Sub

    Private Sub fDataI1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DTV.Dispose()
        DTCP.Dispose()
        DTC.Dispose()
        DTS.Dispose()
        DTP.Dispose()
        ' DT is indexed from 0 to IT inclusive.
        For I = 0 To IT
            DT(I).Dispose()
        Next
        Me.Dispose()
    End Sub

    Private Sub fDataI1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape only raises the shared Cancel flag; nothing else is done here.
        If e.KeyChar = Chr(Keys.Escape) Then Cancel = True
    End Sub

    Private Sub fDataI1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DTP and DTS must be filled before they are bound to their grids below.
        GetDataP()
        GetDataS()
        gDataP.DataSource = DTP
        gDataP.DisplayColumns(0).Visible = False
        gDataP.DisplayColumns(1).Width = 175
        gDataS.DataSource = DTS
        gDataS.DisplayColumns(0).Visible = False
        gDataS.DisplayColumns(1).Visible = False
        gDataS.DisplayColumns(2).Width = 175
        gDataS.DisplayColumns(2).ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
        gDataS.DisplayColumns(3).Width = 125
        GetData(DTC, "SELECT * FROM Category", True)
        ' The ordering by Category.ID keeps each category's rows together, which bSetPr_Click
        ' relies on. The columns are CategoryID, CategoryN, Name, the quoted Column, LimitH and
        ' LimitL.
        GetData(DTCP, "SELECT CategoryID, Category.Name AS CategoryN, CategoryD.Name," & QSign("Column") & ", LimitH, LimitL FROM CategoryD LEFT JOIN Category ON CategoryD.CategoryID = Category.ID ORDER BY Category.ID, CategoryD.Name", True)
        gDataCP.DataSource = DTCP
        ' Only CategoryN (1) and Name (2) stay visible; the other columns stay available to code.
        For I = 0 To DTCP.Columns.Count - 1                 'gridcolumns
            gDataCP.DisplayColumns(I).Visible = I = 1 Or I = 2
        Next
        gDataCP.DisplayColumns(1).Width = 150
        ' The three-argument FromArgb gives an opaque colour, the same as the divider set on
        ' gDataS.
        gDataCP.DisplayColumns(1).ColumnDivider.Color = Color.FromArgb(155, 175, 205)
        gDataCP.DisplayColumns(2).Width = 150

        sFile.Width = Me.Width - sFile.Left - 15            'set sFile width
        ' 254 pixels are left to the right of tFile for bFile, bImport and their 6-pixel gaps.
        tFile.Width = sFile.Width - 254                     'set tFile width
        bFile.Left = tFile.Left + tFile.Width + 6           'set bFile left
        bImport.Left = bFile.Left + bFile.Width + 6         'set bImport left

        sData.Width = Me.Width - sData.Left - 15            'set sData width & height
        ' 44 pixels are left at the bottom for the row of buttons.
        sData.Height = Me.Height - sData.Top - 44
        gData.Width = sData.Width - 1                       'set gData width & height
        gData.Height = sData.Height - 1
        sTab.Height = sData.Height                          'set sTab height
        lsTab.Height = sTab.Height - 5                      'set lsTab height

        ' All bottom buttons share bSave's top; cLimit sits 5 pixels lower.
        bSave.Top = Me.Height - bSave.Height - 9            'align bottom
        bDelete.Top = bSave.Top
        bSetPS.Top = bSave.Top
        bSetPr.Top = bSave.Top
        bClose.Top = bSave.Top
        bClose.Left = Me.Width - bClose.Width - 14
        cLimit.Top = bSave.Top + 5

        dFile.InitialDirectory = DBPath
        bFile.Select()
    End Sub

    Private Sub gData_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles gData.AfterColUpdate
        Dim sH As String, sL As Boolean, sN As String
        ' Date cells are left as typed.
        If e.Column.DataColumn.DataField = "Date" Then Exit Sub
        I = e.ColIndex
        ' Commas become periods so Val, which reads only a period as the decimal mark, parses
        ' "1,5" as 1.5.
        sH = Replace(gData.Columns.Item(I).Text, ",", ".")
        If Tab <> "Station" And e.Column.DataColumn.DataField = "Station Name" Then
            ' On other tabs, a Station Name edit copies hidden column 1 of the current gDataS row
            ' into column 1 of gData.
            gData.Columns(1).Value = gDataS.Columns(1).Text
        ElseIf Tab = "Vertical Import" And e.Column.DataColumn.DataField = "Parameter" Then
            ' The current gDataCP row's CategoryID goes into column 6.
            gData.Columns(6).Value = gDataCP.Columns(0).Text
        ElseIf e.Column.DataColumn.DataField = "From Depth" Or e.Column.DataColumn.DataField = "To Depth" Then
            ' Val keeps the leading number: "12.5m" gives 12.5, and non-numeric text gives 0.
            gData.Columns.Item(I).Text = Val(sH)
        ElseIf Tab <> "Project" And Tab <> "Station" And e.Column.DataColumn.DataField <> "DepthF" And e.Column.DataColumn.DataField <> "DepthT" Then
            ' A leading "<" is kept and the rest is parsed as a number. For example, "<0,05"
            ' becomes "<0.05" and "abc" becomes "0". Empty input stays empty, and a lone "<" also
            ' becomes empty.
            sL = Mid(sH, 1, 1) = "<"
            sN = Mid(sH, IIf(sL, 2, 1))
            gData.Columns.Item(I).Text = IIf(sN = "", "", IIf(sL, "<", "") & Val(sN))
        End If
    End Sub

    Private Sub gData_AfterDelete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gData.AfterDelete
        gData.Refresh()
    End Sub

    Private Sub gData_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles gData.BeforeColEdit
        ' R is the row being edited, so BeforeColUpdate can skip it when looking for duplicates.
        R = gData.Row
    End Sub

    Private Sub gData_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles gData.BeforeColUpdate
        If Tab = "Project" And e.Column.DataColumn.DataField = "Project Name" Then
            ' The trimmed name is written back before the checks, so names differing only in
            ' spaces count as duplicates.
            gData.Columns(1).Text = Trim(gData.Columns(1).Text)
            If gData.Columns(1).Text = "" Then
                MsgBox("Please define project name.", MsgBoxStyle.Exclamation)
                e.Cancel = True
                Exit Sub
            End If
            ' First the name is checked against saved projects in DTP, then against the other rows
            ' of the grid.
            For I = 0 To DTP.Rows.Count - 1
                If DTP.Rows(I).Item("Name") = gData.Columns(1).Text Then
                    MsgBox("Project already exists.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If
            Next
            For I = 0 To gData.DataSource.Rows.Count - 1
                If LCase(gData.Columns(1).CellText(I)) = LCase(gData.Columns(1).Text) And I <> R Then
                    MsgBox("Project already exists.", MsgBoxStyle.Information)
                    e.Cancel = True
                    Exit Sub
                End If
            Next
        ElseIf Tab = "Station" And e.Column.DataColumn.DataField = "Station Name" Then
            gData.Columns(2).Text = Trim(gData.Columns(2).Text)
            If gData.Columns(2).Text = "" Then
                MsgBox("Please define station name.", MsgBoxStyle.Exclamation)
                e.Cancel = True
                Exit Sub
            End If
            ' Station names need to be unique only within one project. With no project in column
            ' 1, no duplicate check runs.
            If Not IsDBNull(gData.Columns(1).Value) Then
                For I = 0 To DTS.Rows.Count - 1
                    If DTS.Rows(I).Item("Name") = gData.Columns(2).Text And DTS.Rows(I).Item("ProjectID") = Val(gData.Columns(1).Value) Then
                        MsgBox("Station already exists.", MsgBoxStyle.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                Next
            End If
            If Not IsDBNull(gData.Columns(1).Value) Then
                For I = 0 To gData.DataSource.Rows.Count - 1
                    ' A clash needs both the same name, ignoring case, and the same project value
                    ' in another row.
                    If LCase(gData.Columns(2).CellText(I)) = LCase(gData.Columns(2).Text) And Val(gData.Columns(1).CellValue(I)) = Val(gData.Columns(1).Value) And I <> R Then
                        MsgBox("Station already exists.", MsgBoxStyle.Information)
                        e.Cancel = True
                        Exit Sub
                    End If
                Next
            End If
        End If
    End Sub
#End Region

End Class
