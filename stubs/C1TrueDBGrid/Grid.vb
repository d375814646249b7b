' Stand-in for the data grid library's grid (C1.Win.C1TrueDBGrid.C1TrueDBGrid), running on the
' Windows Forms DataGridView: binding to a DataTable, the current row / column, cell values by row,
' multi-row selection, drop-down and value-list columns, and the edit events the program's forms
' handle (BeforeColEdit, BeforeColUpdate, AfterColUpdate, BeforeUpdate, AfterUpdate, BeforeInsert,
' Before/AfterDelete, BeforeRowColChange, RowColChange, HeadClick, ColResize, FetchCellStyle,
' FetchRowStyle), with Cancel honoured. Written from the callers in src/.
Namespace C1.Win.C1TrueDBGrid

    Public Class C1TrueDBGrid
        Inherits GridBase

        Friend WithEvents Dgv As GridView
        Private ReadOnly _captionLabel As New Label
        Private _suppress As Integer          ' internal changes: raise no events
        Private _selSuppress As Integer       ' internal moves: keep the selection lists
        Private _lastRow As Integer = -1
        Private _lastCol As Integer = -1
        Private _rowColPending As Boolean
        Private _pendingCol As Integer = -1   ' the cell whose edit is being validated
        Private _pendingText As String
        Private _pendingOld As Object
        Private _pendingCancel As Boolean
        Private _rowDirty As Boolean
        Private _rowCommitted As Boolean
        Private _insertRaised As Boolean
        Private _rowNoView As Integer
        Private _colNoView As Integer
        Private ReadOnly _hooked As New List(Of Control)
        Private _allowUpdate As Boolean = True
        Private _allowSort As Boolean = True
        Private _multi As MultiSelectEnum = MultiSelectEnum.Extended
        Private _recordSelectors As Boolean = True
        Private _caption As String = ""

        Public ReadOnly Property SelectedRows As SelectedRowCollection
        Public ReadOnly Property SelectedCols As SelectedColumnCollection

        Public Event AfterColUpdate As EventHandler(Of ColEventArgs)
        Public Event AfterDelete As EventHandler
        Public Event AfterUpdate As EventHandler
        Public Event BeforeColEdit As EventHandler(Of BeforeColEditEventArgs)
        Public Event BeforeColUpdate As EventHandler(Of BeforeColUpdateEventArgs)
        Public Event BeforeDelete As EventHandler(Of CancelEventArgs)
        Public Event BeforeInsert As EventHandler(Of CancelEventArgs)
        Public Event BeforeRowColChange As EventHandler(Of CancelEventArgs)
        Public Event BeforeUpdate As EventHandler(Of CancelEventArgs)
        Public Event ColResize As EventHandler(Of ColResizeEventArgs)
        Public Event FetchCellStyle As EventHandler(Of FetchCellStyleEventArgs)
        Public Event FetchRowStyle As EventHandler(Of FetchRowStyleEventArgs)
        Public Event HeadClick As EventHandler(Of ColEventArgs)
        Public Event RowColChange As EventHandler(Of RowColChangeEventArgs)

        Public Sub New()
            SelectedRows = New SelectedRowCollection(Me)
            SelectedCols = New SelectedColumnCollection(Me)
            Dgv = New GridView(Me)
            With Dgv
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .RowHeadersWidth = 20
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersHeight = 20
                .RowTemplate.Height = RowHeight
                .BackgroundColor = SystemColors.Window
            End With
            _captionLabel.Dock = DockStyle.Top
            _captionLabel.TextAlign = ContentAlignment.MiddleCenter
            _captionLabel.Visible = False
            Controls.Add(Dgv)
            Controls.Add(_captionLabel)
        End Sub

        ' ---- settings ----
        Public Property AllowAddNew As Boolean
            Get
                Return Dgv.AllowUserToAddRows
            End Get
            Set(value As Boolean)
                Dgv.AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowDelete As Boolean
            Get
                Return Dgv.AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                Dgv.AllowUserToDeleteRows = value
            End Set
        End Property

        Public Property AllowUpdate As Boolean
            Get
                Return _allowUpdate
            End Get
            Set(value As Boolean)
                _allowUpdate = value
                ApplyAllDisplay()
            End Set
        End Property

        Public Property AllowSort As Boolean
            Get
                Return _allowSort
            End Get
            Set(value As Boolean)
                _allowSort = value
                ApplyAllDisplay()
            End Set
        End Property

        Public Property MultiSelect As MultiSelectEnum
            Get
                Return _multi
            End Get
            Set(value As MultiSelectEnum)
                _multi = value
                Dgv.MultiSelect = value <> MultiSelectEnum.None
            End Set
        End Property

        Public Property RecordSelectors As Boolean
            Get
                Return _recordSelectors
            End Get
            Set(value As Boolean)
                _recordSelectors = value
                Dgv.RowHeadersVisible = value
            End Set
        End Property

        Public Property RecordSelectorWidth As Integer
            Get
                Return Dgv.RowHeadersWidth
            End Get
            Set(value As Integer)
                Dgv.RowHeadersWidth = Math.Max(value, 4)
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                _captionLabel.Text = _caption
                _captionLabel.Height = CaptionHeight
                _captionLabel.Visible = _caption <> ""
            End Set
        End Property

        Public Property DirectionAfterEnter As DirectionAfterEnterEnum = DirectionAfterEnterEnum.MoveDown
        Public Property MarqueeStyle As MarqueeEnum = MarqueeEnum.HighlightCell
        Public ReadOnly Property PrintInfo As New PrintInfo
        Public ReadOnly Property PreviewInfo As New PreviewInfo

        Public Overrides Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Color)
                MyBase.BackColor = value
                If Dgv IsNot Nothing Then Dgv.BackgroundColor = value
            End Set
        End Property

        Friend Overrides Sub LookChanged()
            If Dgv Is Nothing Then Return
            Dgv.RowTemplate.Height = Math.Max(RowHeight, 4)
            Dgv.ColumnHeadersVisible = ColumnHeaders
            Dgv.AlternatingRowsDefaultCellStyle.BackColor = If(AlternatingRows, Color.FromArgb(238, 243, 250), Color.Empty)
        End Sub

        ' ---- current cell ----
        Public Overrides Property Row As Integer
            Get
                Dim r = Dgv.CurrentCellAddress.Y
                If r >= 0 Then Return r
                If Dgv.Rows.Count > 0 Then Return 0
                If RowCountInView = 0 Then Return If(AllowAddNew AndAlso View IsNot Nothing, 0, -1)
                Return Math.Min(_rowNoView, RowCountInView - 1)
            End Get
            Set(value As Integer)
                MoveTo(value, Col)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Dim c = Dgv.CurrentCellAddress.X
                If c >= 0 Then Return c
                Return _colNoView
            End Get
            Set(value As Integer)
                MoveTo(Row, value)
            End Set
        End Property

        Public Property Bookmark As Integer
            Get
                Return Row
            End Get
            Set(value As Integer)
                Row = value
            End Set
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return RowCountInView
            End Get
        End Property

        ' Moves the current cell. Inside an event of this grid the move waits until the event is over.
        Private Sub MoveTo(r As Integer, c As Integer)
            _rowNoView = r : _colNoView = c
            If Dgv.Rows.Count = 0 OrElse r < 0 OrElse r >= Dgv.Rows.Count Then Return
            If c < 0 OrElse c >= Dgv.Columns.Count OrElse Not Dgv.Columns(c).Visible Then
                c = -1
                For i = 0 To Dgv.Columns.Count - 1
                    If Dgv.Columns(i).Visible Then c = i : Exit For
                Next
                If c < 0 Then Return
            End If
            If Dgv.CurrentCellAddress.Y = r AndAlso Dgv.CurrentCellAddress.X = c Then Return
            If Dgv.InEvent > 0 AndAlso IsHandleCreated Then
                BeginInvoke(New Action(Sub() MoveTo(r, c)))
                Return
            End If
            _selSuppress += 1
            Try
                Dgv.CurrentCell = Dgv(c, r)
            Catch ex As InvalidOperationException
            Finally
                _selSuppress -= 1
            End Try
            ShowSelection()
        End Sub

        Public Property EditActive As Boolean
            Get
                Return Dgv.IsCurrentCellInEditMode
            End Get
            Set(value As Boolean)
                If value Then
                    Dgv.BeginEdit(True)
                ElseIf Dgv.IsCurrentCellInEditMode Then
                    Dgv.EndEdit()
                End If
            End Set
        End Property

        ' True when a block of cells is selected (its rows are SelectedRows, its columns SelectedCols).
        Public ReadOnly Property SelRange As Boolean
            Get
                Return SelectedRows.Count > 0 AndAlso SelectedCols.Count > 0
            End Get
        End Property

        ' ---- cells by row ----
        Default Public Property Item(row As Integer, col As Object) As Object
            Get
                Return GetValue(row, ColumnOf(col))
            End Get
            Set(value As Object)
                SetValue(row, ColumnOf(col), value)
            End Set
        End Property

        Default Public Property Item(col As Object) As Object
            Get
                Return ColumnOf(col).Value
            End Get
            Set(value As Object)
                ColumnOf(col).Value = value
            End Set
        End Property

        Private Function ColumnOf(col As Object) As C1DataColumn
            If TypeOf col Is C1DataColumn Then Return DirectCast(col, C1DataColumn)
            If TypeOf col Is String Then Return Columns(CStr(col))
            Return Columns(CInt(col))
        End Function

        Friend Overrides Sub SetValue(row As Integer, col As C1DataColumn, value As Object)
            MyBase.SetValue(row, col, value)
            If row >= 0 AndAlso row < Dgv.Rows.Count Then Dgv.InvalidateRow(row)
        End Sub

        ' While a cell's edit is being validated (BeforeColUpdate), its column's Text / Value are the
        ' edited ones, and setting them changes what will be stored.
        Friend Overrides Function CurrentText(col As C1DataColumn) As String
            If IsPending(col) Then Return _pendingText
            If Dgv.IsCurrentCellInEditMode AndAlso Columns.IndexOf(col) = Dgv.CurrentCellAddress.X AndAlso Dgv.EditingControl IsNot Nothing Then
                Return Dgv.EditingControl.Text
            End If
            Return MyBase.CurrentText(col)
        End Function

        Friend Overrides Function CurrentValue(col As C1DataColumn) As Object
            If IsPending(col) Then
                Try
                    Return ParsePending(col)
                Catch ex As Exception
                    Return _pendingText
                End Try
            End If
            Return MyBase.CurrentValue(col)
        End Function

        Friend Overrides Sub SetCurrentText(col As C1DataColumn, text As String)
            If IsPending(col) Then _pendingText = If(text, "") : Return
            MyBase.SetCurrentText(col, text)
        End Sub

        Friend Overrides Sub SetCurrentValue(col As C1DataColumn, value As Object)
            If IsPending(col) Then _pendingText = col.FormatValue(value) : Return
            MyBase.SetCurrentValue(col, value)
        End Sub

        Private Function IsPending(col As C1DataColumn) As Boolean
            Return _pendingCol >= 0 AndAlso _pendingCol < Columns.Count AndAlso Columns(_pendingCol) Is col
        End Function

        Private Function ParsePending(col As C1DataColumn) As Object
            Dim dc = FieldOf(col)
            Dim v As Object = col.ParseText(_pendingText)
            If TypeOf Dgv.Columns(_pendingCol) Is DataGridViewComboBoxColumn AndAlso col.DropDown IsNot Nothing Then
                Dim found = col.DropDown.ValueFor(_pendingText)
                If found IsNot Nothing Then v = found
            End If
            Return ToStore(v, If(dc Is Nothing, GetType(String), dc.DataType))
        End Function

        ' ---- rows ----
        ' Deletes the current row, or the row given; the selection lists keep their indexes.
        Public Sub Delete()
            Delete(Row)
        End Sub

        Public Sub Delete(row As Integer)
            Dim drv = RowView(row)
            If drv Is Nothing Then Return
            _suppress += 1 : _selSuppress += 1
            Try
                If row = Dgv.CurrentCellAddress.Y Then
                    If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit()
                    _rowDirty = False : _insertRaised = False
                    If drv.IsNew Then
                        Manager()?.CancelCurrentEdit()
                        Return
                    End If
                End If
                If drv.IsEdit Then drv.CancelEdit()
                drv.Delete()
            Finally
                _suppress -= 1 : _selSuppress -= 1
                _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
            End Try
        End Sub

        ' Ends the cell edit and stores the current row in the table.
        Public Sub UpdateData()
            If Dgv.IsCurrentCellInEditMode Then Dgv.EndEdit()
            CommitRow()
        End Sub

        Private Function CommitRow() As Boolean
            If Not _rowDirty Then Return True
            Dim ce As New CancelEventArgs
            RaiseEvent BeforeUpdate(Me, ce)
            If ce.Cancel Then Return False
            _rowDirty = False : _insertRaised = False
            _suppress += 1
            Try
                Manager()?.EndCurrentEdit()
            Finally
                _suppress -= 1
            End Try
            RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            Return True
        End Function

        Private Function Manager() As CurrencyManager
            If View Is Nothing OrElse Dgv.BindingContext Is Nothing Then Return Nothing
            Return TryCast(Dgv.BindingContext(View), CurrencyManager)
        End Function

        Public Overrides Sub Refresh()
            MyBase.Refresh()
            Dgv.Invalidate()
        End Sub

        ' ---- binding and columns ----
        Friend Overrides Sub Bind()
            _suppress += 1 : _selSuppress += 1
            Try
                If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit()
                Dgv.DataSource = Nothing
                _rowDirty = False : _insertRaised = False : _pendingCol = -1
                SelectedRows.List.Clear() : SelectedCols.List.Clear()
                RebuildColumns()
                If View IsNot Nothing Then Dgv.DataSource = View
            Finally
                _suppress -= 1 : _selSuppress -= 1
            End Try
            _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
            _rowNoView = 0
        End Sub

        Friend Overrides Sub ColumnsChanged()
            RebuildColumns()
            If Columns.Count = 0 AndAlso View IsNot Nothing AndAlso IsHandleCreated Then
                BeginInvoke(New Action(AddressOf EnsureColumns))
            End If
        End Sub

        Friend Overrides Sub ColumnChanged(col As C1DataColumn, structural As Boolean)
            If structural Then
                RebuildColumns()
            Else
                Dim i = Columns.IndexOf(col)
                If i >= 0 AndAlso i < Dgv.Columns.Count Then
                    Dgv.Columns(i).HeaderText = col.Caption
                    Dgv.InvalidateColumn(i)
                End If
            End If
        End Sub

        Friend Overrides Sub DisplayChanged(col As C1DataColumn)
            Dim i = Columns.IndexOf(col)
            If i >= 0 AndAlso i < Dgv.Columns.Count Then ApplyDisplay(col, Dgv.Columns(i))
        End Sub

        Friend Sub DropDownChanged(dd As C1TrueDBDropdown)
            For i = 0 To Math.Min(Columns.Count, Dgv.Columns.Count) - 1
                If Columns(i).DropDown Is dd Then
                    Dim cb = TryCast(Dgv.Columns(i), DataGridViewComboBoxColumn)
                    If cb IsNot Nothing Then FillCombo(cb, Columns(i)) Else RebuildColumns() : Return
                End If
            Next
        End Sub

        Private Sub RebuildColumns()
            Dim r = Dgv.CurrentCellAddress.Y, c = Dgv.CurrentCellAddress.X
            _suppress += 1 : _selSuppress += 1
            Try
                If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit()
                Dgv.Columns.Clear()
                For Each dcol In Columns
                    Dim dc = FieldOf(dcol)
                    Dim g As DataGridViewColumn
                    If dcol.DropDown IsNot Nothing Then
                        If Not dcol.DropDown.Users.Contains(Me) Then dcol.DropDown.Users.Add(Me)
                        Dim cb As New DataGridViewComboBoxColumn With {
                            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing,
                            .FlatStyle = FlatStyle.Flat}
                        g = cb
                    ElseIf dc IsNot Nothing AndAlso dc.DataType Is GetType(Boolean) Then
                        g = New DataGridViewCheckBoxColumn
                    Else
                        g = New DataGridViewTextBoxColumn
                    End If
                    g.DataPropertyName = If(dc Is Nothing, "", dc.ColumnName)
                    g.HeaderText = dcol.Caption
                    Dgv.Columns.Add(g)
                    If TypeOf g Is DataGridViewComboBoxColumn Then FillCombo(DirectCast(g, DataGridViewComboBoxColumn), dcol)
                    ApplyDisplay(dcol, g)
                Next
                If r >= 0 AndAlso r < Dgv.Rows.Count AndAlso c >= 0 AndAlso c < Dgv.Columns.Count AndAlso Dgv.Columns(c).Visible Then
                    Try
                        Dgv.CurrentCell = Dgv(c, r)
                    Catch ex As Exception
                    End Try
                End If
            Finally
                _suppress -= 1 : _selSuppress -= 1
            End Try
            _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
        End Sub

        ' The drop-down's rows as (value, text) items, the values in the type of this column's field.
        Private Sub FillCombo(cb As DataGridViewComboBoxColumn, col As C1DataColumn)
            Dim dc = FieldOf(col)
            Dim t = If(dc Is Nothing, Nothing, dc.DataType)
            Dim items As New List(Of ComboItem)
            For Each kv In col.DropDown.Items()
                Dim v As Object = kv.Key
                Try
                    v = ToStore(kv.Key, t)
                Catch ex As Exception
                End Try
                If Not IsDBNull(v) Then items.Add(New ComboItem(v, kv.Value))
            Next
            cb.DataSource = Nothing
            cb.ValueMember = "Value"
            cb.DisplayMember = "Text"
            cb.DataSource = items
        End Sub

        Private Sub ApplyDisplay(col As C1DataColumn, g As DataGridViewColumn)
            Dim d = col.Display
            _suppress += 1
            Try
                g.Width = d.Width
                g.Visible = d.Visible
                g.ReadOnly = d.Locked OrElse Not _allowUpdate
                g.Resizable = If(d.AllowSizing, DataGridViewTriState.True, DataGridViewTriState.False)
                g.SortMode = If(_allowSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                If Not d.ColumnDivider.Color.IsEmpty Then Dgv.GridColor = d.ColumnDivider.Color
            Finally
                _suppress -= 1
            End Try
        End Sub

        Private Sub ApplyAllDisplay()
            For i = 0 To Math.Min(Columns.Count, Dgv.Columns.Count) - 1
                ApplyDisplay(Columns(i), Dgv.Columns(i))
            Next
        End Sub

        Private Shared Function Align(a As AlignHorzEnum, value As Object) As DataGridViewContentAlignment
            Select Case a
                Case AlignHorzEnum.Near : Return DataGridViewContentAlignment.MiddleLeft
                Case AlignHorzEnum.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case AlignHorzEnum.Far : Return DataGridViewContentAlignment.MiddleRight
            End Select
            If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is Boolean AndAlso IsNumeric(value) Then
                Return DataGridViewContentAlignment.MiddleRight
            End If
            Return DataGridViewContentAlignment.MiddleLeft
        End Function

        ' Headings and divider colours follow the display columns' styles (which callers change in place).
        Friend Sub SyncLook()
            If Not RowDivider.Color.IsEmpty AndAlso Dgv.GridColor <> RowDivider.Color Then Dgv.GridColor = RowDivider.Color
            For i = 0 To Math.Min(Columns.Count, Dgv.Columns.Count) - 1
                Dim a = Align(Columns(i).Display.HeadingStyle.HorizontalAlignment, Nothing)
                If Columns(i).Display.HeadingStyle.HorizontalAlignment = AlignHorzEnum.General Then a = DataGridViewContentAlignment.MiddleCenter
                If Dgv.Columns(i).HeaderCell.Style.Alignment <> a Then Dgv.Columns(i).HeaderCell.Style.Alignment = a
                If Dgv.Columns(i).HeaderText <> Columns(i).Caption Then Dgv.Columns(i).HeaderText = Columns(i).Caption
            Next
        End Sub

        ' ---- selection ----
        Private Sub Dgv_SelectionChanged(sender As Object, e As EventArgs) Handles Dgv.SelectionChanged
            If _selSuppress > 0 Then Return
            Dim rows As New SortedSet(Of Integer), cols As New SortedSet(Of Integer)
            If Dgv.SelectedRows.Count > 0 Then
                For Each r As DataGridViewRow In Dgv.SelectedRows
                    If Not r.IsNewRow Then rows.Add(r.Index)
                Next
            ElseIf Dgv.SelectedCells.Count > 1 Then
                For Each c As DataGridViewCell In Dgv.SelectedCells
                    If c.RowIndex >= 0 AndAlso Not Dgv.Rows(c.RowIndex).IsNewRow Then rows.Add(c.RowIndex)
                    If c.ColumnIndex >= 0 Then cols.Add(c.ColumnIndex)
                Next
            End If
            SelectedRows.List.Clear() : SelectedRows.List.AddRange(rows)
            SelectedCols.List.Clear()
            If rows.Count > 0 Then
                For Each i In cols
                    If i < Columns.Count Then SelectedCols.List.Add(Columns(i))
                Next
            End If
        End Sub

        ' Shows the selection lists in the DataGridView after code changed them.
        Friend Sub ShowSelection()
            _selSuppress += 1
            Try
                Dgv.ClearSelection()
                For Each r In SelectedRows.List
                    If r < 0 OrElse r >= Dgv.Rows.Count Then Continue For
                    If SelectedCols.List.Count = 0 Then
                        Dgv.Rows(r).Selected = True
                    Else
                        For Each c In SelectedCols.List
                            Dim i = Columns.IndexOf(c)
                            If i >= 0 AndAlso i < Dgv.Columns.Count Then Dgv(i, r).Selected = True
                        Next
                    End If
                Next
                If SelectedRows.List.Count = 0 AndAlso Dgv.CurrentCell IsNot Nothing Then Dgv.CurrentCell.Selected = True
            Finally
                _selSuppress -= 1
            End Try
        End Sub

        ' ---- events from the DataGridView ----
        Friend Function RaiseBeforeRowColChange() As Boolean
            If _suppress > 0 OrElse Dgv.CurrentCellAddress.Y < 0 Then Return False
            Dim ce As New CancelEventArgs
            RaiseEvent BeforeRowColChange(Me, ce)
            Return ce.Cancel
        End Function

        Private Sub Dgv_CurrentCellChanged(sender As Object, e As EventArgs) Handles Dgv.CurrentCellChanged
            If _suppress > 0 Then
                _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
                Return
            End If
            If _rowColPending Then Return
            If IsHandleCreated Then
                _rowColPending = True
                BeginInvoke(New Action(AddressOf RaiseRowColChange))
            Else
                RaiseRowColChange()
            End If
        End Sub

        Private Sub RaiseRowColChange()
            _rowColPending = False
            Dim r = Dgv.CurrentCellAddress.Y, c = Dgv.CurrentCellAddress.X
            If r < 0 OrElse (r = _lastRow AndAlso c = _lastCol) Then Return
            Dim e As New RowColChangeEventArgs(_lastRow, _lastCol)
            If r <> _lastRow Then _insertRaised = False
            _lastRow = r : _lastCol = c
            RaiseEvent RowColChange(Me, e)
        End Sub

        Private Sub Dgv_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Dgv.CellBeginEdit
            If _suppress > 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            Dgv.InEvent += 1
            Try
                Dim drv = RowView(e.RowIndex)
                Dim isNew = Dgv.Rows(e.RowIndex).IsNewRow OrElse (drv IsNot Nothing AndAlso drv.IsNew)
                If isNew AndAlso Not _insertRaised Then
                    Dim ce As New CancelEventArgs
                    RaiseEvent BeforeInsert(Me, ce)
                    If ce.Cancel Then e.Cancel = True : Return
                    _insertRaised = True
                End If
                ApplyDefaults(e.RowIndex)
                Dim be As New BeforeColEditEventArgs(Columns(e.ColumnIndex).Display, e.ColumnIndex)
                RaiseEvent BeforeColEdit(Me, be)
                If be.Cancel Then e.Cancel = True
            Finally
                Dgv.InEvent -= 1
            End Try
        End Sub

        ' A new row takes the columns' default values.
        Private Sub ApplyDefaults(row As Integer)
            Dim drv = RowView(row)
            If drv Is Nothing OrElse Not drv.IsNew Then Return
            For Each dcol In Columns
                If dcol.DefaultValue Is Nothing Then Continue For
                Dim dc = FieldOf(dcol)
                If dc Is Nothing OrElse Not IsDBNull(drv(dc.ColumnName)) Then Continue For
                Try
                    drv(dc.ColumnName) = ToStore(dcol.DefaultValue, dc.DataType)
                Catch ex As Exception
                End Try
            Next
        End Sub

        Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
            If _suppress > 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            If Not Dgv.IsCurrentCellInEditMode OrElse Not Dgv.IsCurrentCellDirty Then Return
            Dim col = Columns(e.ColumnIndex)
            _pendingOld = Dgv(e.ColumnIndex, e.RowIndex).Value
            _pendingText = If(e.FormattedValue Is Nothing, "", CStr(e.FormattedValue))
            _pendingCancel = False
            _pendingCol = e.ColumnIndex
            Dgv.InEvent += 1
            Try
                ApplyDefaults(e.RowIndex)
                Dim ev As New BeforeColUpdateEventArgs(col.Display, e.ColumnIndex, _pendingOld)
                RaiseEvent BeforeColUpdate(Me, ev)
                _pendingCancel = ev.Cancel
                If Not _pendingCancel Then
                    Try
                        ParsePending(col)
                    Catch ex As Exception
                        Beep()
                        _pendingCancel = True
                    End Try
                End If
            Finally
                Dgv.InEvent -= 1
            End Try
        End Sub

        ' The value stored is the one BeforeColUpdate left (or the old one when it cancelled).
        Private Sub Dgv_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles Dgv.CellParsing
            If e.ColumnIndex <> _pendingCol Then Return
            If _pendingCancel Then
                e.Value = If(_pendingOld, DBNull.Value)
            Else
                Try
                    e.Value = ParsePending(Columns(e.ColumnIndex))
                Catch ex As Exception
                    e.Value = If(_pendingOld, DBNull.Value)
                    _pendingCancel = True
                End Try
            End If
            e.ParsingApplied = True
        End Sub

        Private Sub Dgv_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellEndEdit
            If e.ColumnIndex <> _pendingCol Then Return
            Dim cancelled = _pendingCancel
            _pendingCol = -1
            If cancelled Then
                Dgv.InvalidateCell(e.ColumnIndex, e.RowIndex)
                Return
            End If
            _rowDirty = True
            Dim col = Columns(e.ColumnIndex)
            If col.DropDown IsNot Nothing Then col.DropDown.Row = col.DropDown.IndexOfValue(GetValue(e.RowIndex, col))
            Dgv.InEvent += 1
            Try
                RaiseEvent AfterColUpdate(Me, New ColEventArgs(col.Display, e.ColumnIndex))
            Finally
                Dgv.InEvent -= 1
            End Try
            If e.RowIndex < Dgv.Rows.Count Then Dgv.InvalidateRow(e.RowIndex)
        End Sub

        Private Sub Dgv_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Dgv.RowValidating
            If _suppress > 0 OrElse Not _rowDirty Then Return
            Dgv.InEvent += 1
            Try
                ApplyDefaults(e.RowIndex)
                Dim ce As New CancelEventArgs
                RaiseEvent BeforeUpdate(Me, ce)
                If ce.Cancel Then e.Cancel = True Else _rowCommitted = True
            Finally
                Dgv.InEvent -= 1
            End Try
        End Sub

        Private Sub Dgv_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.RowValidated
            If Not _rowCommitted Then Return
            _rowCommitted = False : _rowDirty = False : _insertRaised = False
            If IsHandleCreated Then
                BeginInvoke(New Action(Sub() RaiseEvent AfterUpdate(Me, EventArgs.Empty)))
            Else
                RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            End If
        End Sub

        ' Leaving the grid (for a Save button, say) stores the row being edited.
        Private Sub Dgv_Leave(sender As Object, e As EventArgs) Handles Dgv.Leave
            If _suppress > 0 Then Return
            If Dgv.IsCurrentCellInEditMode Then Dgv.EndEdit()
            CommitRow()
        End Sub

        Private Sub Dgv_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles Dgv.UserDeletingRow
            Dim ce As New CancelEventArgs
            RaiseEvent BeforeDelete(Me, ce)
            e.Cancel = ce.Cancel
        End Sub

        Private Sub Dgv_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles Dgv.UserDeletedRow
            RaiseEvent AfterDelete(Me, EventArgs.Empty)
        End Sub

        Private Sub Dgv_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.ColumnHeaderMouseClick
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count OrElse e.Button <> MouseButtons.Left Then Return
            Dim ce As New ColEventArgs(Columns(e.ColumnIndex).Display, e.ColumnIndex)
            If IsHandleCreated Then
                BeginInvoke(New Action(Sub() RaiseEvent HeadClick(Me, ce)))
            Else
                RaiseEvent HeadClick(Me, ce)
            End If
        End Sub

        Private Sub Dgv_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Dgv.ColumnWidthChanged
            If _suppress > 0 OrElse e.Column.Index >= Columns.Count Then Return
            Dim col = Columns(e.Column.Index)
            _suppress += 1
            Try
                col.Display.Width = e.Column.Width
            Finally
                _suppress -= 1
            End Try
            RaiseEvent ColResize(Me, New ColResizeEventArgs(col.Display, e.Column.Index))
        End Sub

        Private Sub Dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles Dgv.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            Dim col = Columns(e.ColumnIndex)
            Dim d = col.Display
            Dim g = Dgv.Columns(e.ColumnIndex)
            e.CellStyle.Alignment = Align(d.Style.HorizontalAlignment, e.Value)
            If TypeOf g Is DataGridViewTextBoxColumn Then
                e.Value = col.FormatValue(e.Value)
                e.FormattingApplied = True
            End If
            d.Style.Apply(e.CellStyle)
            If FetchRowStyles Then
                Dim s As New Style
                RaiseEvent FetchRowStyle(Me, New FetchRowStyleEventArgs(e.RowIndex, s))
                s.Apply(e.CellStyle)
            End If
            If d.FetchStyle Then
                Dim s As New Style
                RaiseEvent FetchCellStyle(Me, New FetchCellStyleEventArgs(e.RowIndex, e.ColumnIndex, d, s))
                s.Apply(e.CellStyle)
            End If
        End Sub

        Private Sub Dgv_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Dgv.DataError
            e.ThrowException = False
            If (e.Context And DataGridViewDataErrorContexts.Commit) <> 0 AndAlso e.Exception IsNot Nothing Then
                MsgBox(e.Exception.Message, MsgBoxStyle.Exclamation)
            End If
        End Sub

        ' ---- keyboard and mouse reach the grid's own events ----
        Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
            If _hooked.Contains(e.Control) Then Return
            _hooked.Add(e.Control)
            AddHandler e.Control.KeyPress, AddressOf Child_KeyPress
            AddHandler e.Control.KeyDown, AddressOf Child_KeyDown
            AddHandler e.Control.KeyUp, AddressOf Child_KeyUp
        End Sub

        Private Sub Child_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Dgv.KeyPress
            OnKeyPress(e)
            If e.KeyChar = ChrW(0) Then e.Handled = True
        End Sub

        Private Sub Child_KeyDown(sender As Object, e As KeyEventArgs) Handles Dgv.KeyDown
            OnKeyDown(e)
        End Sub

        Private Sub Child_KeyUp(sender As Object, e As KeyEventArgs) Handles Dgv.KeyUp
            OnKeyUp(e)
        End Sub

        Private Sub Dgv_MouseUp(sender As Object, e As MouseEventArgs) Handles Dgv.MouseUp
            OnMouseUp(e)
        End Sub

        Private Sub Dgv_MouseDown(sender As Object, e As MouseEventArgs) Handles Dgv.MouseDown
            OnMouseDown(e)
        End Sub

        Private Sub Dgv_Click(sender As Object, e As EventArgs) Handles Dgv.Click
            OnClick(e)
        End Sub

        Private Sub Dgv_DoubleClick(sender As Object, e As EventArgs) Handles Dgv.DoubleClick
            OnDoubleClick(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Dgv.Focus()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If Columns.Count = 0 Then EnsureColumns()
        End Sub
    End Class

    ' One item of a drop-down column's list.
    Friend Class ComboItem
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Text As String
        Public Sub New(value As Object, text As String)
            Me.Value = value : Me.Text = text
        End Sub
    End Class

    ' The DataGridView inside the grid: asks BeforeRowColChange before the user moves the current cell.
    Friend Class GridView
        Inherits DataGridView
        Private ReadOnly _owner As C1TrueDBGrid
        Friend InEvent As Integer

        Public Sub New(owner As C1TrueDBGrid)
            _owner = owner
            DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim h = HitTest(e.X, e.Y)
            If h.RowIndex >= 0 AndAlso (h.RowIndex <> CurrentCellAddress.Y OrElse (h.ColumnIndex >= 0 AndAlso h.ColumnIndex <> CurrentCellAddress.X)) Then
                If _owner.RaiseBeforeRowColChange() Then Return
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            If IsMove(e.KeyCode) AndAlso _owner.RaiseBeforeRowColChange() Then Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If IsMove(keyData And Keys.KeyCode) AndAlso _owner.RaiseBeforeRowColChange() Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Private Shared Function IsMove(k As Keys) As Boolean
            Select Case k
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Tab, Keys.Enter, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return False
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            _owner.SyncLook()
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
