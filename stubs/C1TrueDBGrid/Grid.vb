' Stand-in for the data grid library's grid (C1.Win.C1TrueDBGrid.C1TrueDBGrid), running on the
' Windows Forms DataGridView in virtual mode: the grid reads and writes the bound DataTable / DataView
' itself, so the edit events the program's forms handle come at the same moments under Mono and .NET:
' BeforeInsert and BeforeColEdit when a cell edit starts, BeforeColUpdate when it ends (Cancel keeps
' the old value; Text set in the handler is what is stored), AfterColUpdate after the value is stored,
' BeforeUpdate / AfterUpdate when the row is left or the grid loses focus (Cancel keeps the user on
' the row), BeforeRowColChange (cancellable) / RowColChange around each move of the current cell,
' HeadClick, ColResize, Before/AfterDelete, and FetchCellStyle / FetchRowStyle when cells are painted.
' Also the current row / column, cells by row, multi-row selection, drop-down and value-list columns.
' Written from the callers in src/.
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
        Private _firstRow As Boolean          ' the bound grid's first current row: RowColChange is owed
        Private _syncPending As Boolean
        Private _pendingCol As Integer = -1   ' the cell whose edit is being stored
        Private _pendingRow As Integer = -1
        Private _pendingText As String
        Private _pendingOld As Object
        Private _pendingCancel As Boolean
        Private _rowDirty As Boolean
        Private _rowNoView As Integer
        Private _colNoView As Integer
        Private ReadOnly _hooked As New List(Of Control)
        Private _allowAddNew As Boolean
        Private _allowDelete As Boolean
        Private _allowUpdate As Boolean = True
        Private _allowSort As Boolean = True
        Private _multi As MultiSelectEnum = MultiSelectEnum.Extended
        Private _recordSelectors As Boolean = True
        Private _caption As String = ""

        Public ReadOnly Property SelectedRows As SelectionCollection(Of Integer)
        Public ReadOnly Property SelectedCols As SelectionCollection(Of C1DataColumn)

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
            SelectedRows = New SelectionCollection(Of Integer)(Me)
            SelectedCols = New SelectionCollection(Of C1DataColumn)(Me)
            Dgv = New GridView(Me)
            With Dgv
                .Dock = DockStyle.Fill
                .VirtualMode = True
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
                .BackgroundColor = SystemColors.Window
            End With
            _captionLabel.Dock = DockStyle.Top
            _captionLabel.TextAlign = ContentAlignment.MiddleCenter
            _captionLabel.Visible = False
            LookChanged()
            Controls.Add(Dgv)
            Controls.Add(_captionLabel)
        End Sub

        ' ---- settings ----
        Public Property AllowAddNew As Boolean
            Get
                Return _allowAddNew
            End Get
            Set(value As Boolean)
                _allowAddNew = value
                SyncRows()
            End Set
        End Property

        ' With AllowDelete on, the Delete key deletes the rows selected with the record selectors.
        Public Property AllowDelete As Boolean
            Get
                Return _allowDelete
            End Get
            Set(value As Boolean)
                _allowDelete = value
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

        ' With AllowSort on, a heading click sorts the rows by that column (then back the other way).
        Public Property AllowSort As Boolean
            Get
                Return _allowSort
            End Get
            Set(value As Boolean)
                _allowSort = value
            End Set
        End Property

        Public Property MultiSelect As MultiSelectEnum
            Get
                Return _multi
            End Get
            Set(value As MultiSelectEnum)
                _multi = value
                ' Simple and Extended both just turn on the DataGridView's own multi-selection
                ' here. In the library, Simple lets plain clicks add rows to the selection, while
                ' Extended needs Shift or Ctrl.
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

        ''' <summary>
        ''' This stub only stores DirectionAfterEnter, so Enter moves the way the DataGridView's own
        ''' key handling does. In the library this setting chooses where the current cell goes after
        ''' Enter.
        ''' </summary>
        Public Property DirectionAfterEnter As DirectionAfterEnterEnum = DirectionAfterEnterEnum.MoveDown
        ''' <summary>
        ''' This stub only stores MarqueeStyle, and the current cell looks the same whatever it is
        ''' set to. In the library it chooses how the current cell or row is marked.
        ''' </summary>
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
            ' Mono's DataGridView paints no text in a row lower than the font plus its padding.
            Dgv.RowTemplate.Height = Math.Max(RowHeight, Dgv.Font.Height + 6)
            Dgv.ColumnHeadersVisible = ColumnHeaders
            Dgv.AlternatingRowsDefaultCellStyle.BackColor = If(AlternatingRows, Color.FromArgb(238, 243, 250), Color.Empty)
        End Sub

        ' ---- current cell ----
        ' The current row's index; on the empty line at the bottom (for a new row) it is the row count.
        Public Overrides Property Row As Integer
            Get
                Dim r = Dgv.CurrentCellAddress.Y
                If r >= 0 AndAlso r < Dgv.RowCount Then Return r
                If RowCountInView = 0 Then Return If(_allowAddNew AndAlso IsBound, 0, -1)
                Return Math.Max(0, Math.Min(_rowNoView, RowCountInView - 1))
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

        Friend Programmatic As Integer

        ' Moves the current cell (storing the row being left). Inside an event of this grid the move
        ' waits until the event is over.
        Private Sub MoveTo(r As Integer, c As Integer)
            _rowNoView = r : _colNoView = c
            SyncRowsNow()
            If r < 0 OrElse r >= Dgv.RowCount Then Return
            If c < 0 OrElse c >= Dgv.Columns.Count OrElse Not Dgv.Columns(c).Visible Then
                If Dgv.CurrentCellAddress.X >= 0 AndAlso Dgv.Columns(Dgv.CurrentCellAddress.X).Visible Then
                    c = Dgv.CurrentCellAddress.X
                Else
                    c = FirstVisibleColumn()
                End If
                If c < 0 Then Return
            End If
            If Dgv.CurrentCellAddress.Y = r AndAlso Dgv.CurrentCellAddress.X = c Then Return
            If Dgv.InEvent > 0 AndAlso IsHandleCreated Then
                BeginInvoke(New Action(Sub() MoveTo(r, c)))
                Return
            End If
            _selSuppress += 1 : Programmatic += 1
            Try
                Dgv.CurrentCell = Dgv(c, r)
            Catch ex As InvalidOperationException
            Finally
                _selSuppress -= 1 : Programmatic -= 1
            End Try
            ShowSelection()
        End Sub

        Private Function FirstVisibleColumn() As Integer
            For i = 0 To Dgv.Columns.Count - 1
                If Dgv.Columns(i).Visible Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' EditActive is read-only in this stub. In the library it can also be set, to start or end
        ''' editing of the current cell.
        ''' </summary>
        Public ReadOnly Property EditActive As Boolean
            Get
                Return Dgv.IsCurrentCellInEditMode
            End Get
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

        Private Function ColumnOf(col As Object) As C1DataColumn
            If TypeOf col Is C1DataColumn Then Return DirectCast(col, C1DataColumn)
            If TypeOf col Is String Then Return Columns(CStr(col))
            Return Columns(CInt(col))
        End Function

        ' The empty line at the bottom shows the columns' default values.
        Friend Overrides Function GetValue(row As Integer, col As C1DataColumn) As Object
            If row = RowCountInView AndAlso _allowAddNew AndAlso col.DefaultValue IsNot Nothing Then
                Dim dc = FieldOf(col)
                Try
                    Return ToStore(col.DefaultValue, If(dc Is Nothing, GetType(Object), dc.DataType))
                Catch ex As Exception
                    Return col.DefaultValue
                End Try
            End If
            Return MyBase.GetValue(row, col)
        End Function

        Friend Overrides Sub SetValue(row As Integer, col As C1DataColumn, value As Object)
            MyBase.SetValue(row, col, value)
            If row >= 0 AndAlso row < Dgv.RowCount Then Dgv.InvalidateRow(row)
        End Sub

        ' While a cell's edit is being stored (BeforeColUpdate), its column's Text / Value are the
        ' edited ones, and setting them changes what will be stored.
        Friend Overrides Function CurrentText(col As C1DataColumn) As String
            If IsPending(col) Then Return _pendingText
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
            If _picked IsNot Nothing AndAlso _pendingText = col.FormatValue(_picked) Then Return ToStore(_picked, If(dc Is Nothing, GetType(Object), dc.DataType))
            Return ToStore(col.ParseText(_pendingText), If(dc Is Nothing, GetType(String), dc.DataType))
        End Function

        ' ---- rows ----
        ' Deletes the current row, or the row given; the selection lists keep their indexes.
        Public Sub Delete()
            Delete(Row)
        End Sub

        Public Sub Delete(row As Integer)
            Dim r = RowAt(row)
            If r Is Nothing Then Return
            _suppress += 1 : _selSuppress += 1
            Try
                If row = Dgv.CurrentCellAddress.Y Then
                    If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit() : Dgv.EndEdit()
                    _rowDirty = False
                End If
                If r Is NewRow Then
                    NewRow = Nothing
                    _rowDirty = False
                Else
                    r.Delete()
                End If
            Finally
                _suppress -= 1 : _selSuppress -= 1
            End Try
            SyncRowsNow()
            _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
        End Sub

        ' Ends the cell edit and stores the current row in the table.
        Public Sub UpdateData()
            If Dgv.IsCurrentCellInEditMode Then Dgv.EndEdit()
            CommitRow()
        End Sub

        ' Stores the row being edited: BeforeUpdate may cancel; a new row goes into the table.
        Friend Function CommitRow() As Boolean
            If Not _rowDirty Then Return True
            Dim ce As New CancelEventArgs
            Dgv.InEvent += 1
            Try
                RaiseEvent BeforeUpdate(Me, ce)
            Finally
                Dgv.InEvent -= 1
            End Try
            If ce.Cancel Then Return False
            _rowDirty = False
            If NewRow IsNot Nothing Then
                Dim nr = NewRow
                NewRow = Nothing
                _suppress += 1
                Try
                    Table.Rows.Add(nr)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Finally
                    _suppress -= 1
                End Try
                SyncRows()
            End If
            If IsHandleCreated Then
                BeginInvoke(New Action(Sub() RaiseEvent AfterUpdate(Me, EventArgs.Empty)))
            Else
                RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            End If
            Return True
        End Function

        Public Overrides Sub Refresh()
            MyBase.Refresh()
            Dgv.Invalidate()
        End Sub

        ' ---- binding and columns ----
        Friend Overrides Sub Bind()
            Dim First = _lastRow < 0
            _suppress += 1 : _selSuppress += 1
            Try
                If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit() : Dgv.EndEdit()
                _rowDirty = False : _pendingCol = -1
                SelectedRows.List.Clear() : SelectedCols.List.Clear()
                Dgv.RowCount = 0
                RebuildColumns()
                SyncRowsNow()
                If Dgv.RowCount > 0 AndAlso Dgv.Columns.Count > 0 Then
                    Dim c = FirstVisibleColumn()
                    If c >= 0 Then Dgv.CurrentCell = Dgv(c, 0)
                End If
            Finally
                _suppress -= 1 : _selSuppress -= 1
            End Try
            _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
            _rowNoView = 0
            ' The forms take the first current row of the bound grid from RowColChange, as a move.
            If First AndAlso _lastRow >= 0 Then _firstRow = True : Dgv_CurrentCellChanged(Dgv, EventArgs.Empty)
            Dgv.Invalidate()
        End Sub

        ' The table changed (rows added, removed, refilled): the grid's line count follows, once the
        ' caller is done (a fill adds rows one by one).
        Friend Overrides Sub RowsChanged()
            If _suppress > 0 Then Return
            If Columns.Count = 0 Then EnsureColumns()
            SyncRows(True)
        End Sub

        Private _syncNeeded As Boolean

        ' Brings the DataGridView's line count to the rows', at once or (during an edit or an event,
        ' or when asked) once the current message is done.
        Private Sub SyncRows(Optional later As Boolean = False)
            If later OrElse Dgv.IsCurrentCellInEditMode OrElse Dgv.InEvent > 0 Then
                _syncNeeded = True
                If IsHandleCreated AndAlso Not _syncPending Then
                    _syncPending = True
                    BeginInvoke(New Action(AddressOf SyncRowsLater))
                End If
                Return
            End If
            SyncRowsNow()
        End Sub

        Private Sub SyncRowsLater()
            _syncPending = False
            If Dgv.IsCurrentCellInEditMode OrElse Dgv.InEvent > 0 Then Return
            If _syncNeeded Then SyncRowsNow()
        End Sub

        Private Sub SyncRowsNow()
            _syncNeeded = False
            Dim n = RowCountInView + If(_allowAddNew AndAlso IsBound, 1, 0)
            If Dgv.Columns.Count = 0 Then n = 0
            If Dgv.RowCount <> n Then
                _suppress += 1 : _selSuppress += 1
                Try
                    If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit() : Dgv.EndEdit()
                    Dgv.RowCount = n
                Catch ex As Exception
                Finally
                    _suppress -= 1 : _selSuppress -= 1
                End Try
                _lastRow = Dgv.CurrentCellAddress.Y : _lastCol = Dgv.CurrentCellAddress.X
            End If
            Dgv.Invalidate()
        End Sub

        Friend Overrides Sub ColumnsChanged()
            RebuildColumns()
            If Columns.Count = 0 AndAlso IsBound AndAlso IsHandleCreated Then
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
            Dgv.Invalidate()
        End Sub

        Private Sub RebuildColumns()
            Dim r = Dgv.CurrentCellAddress.Y, c = Dgv.CurrentCellAddress.X
            _suppress += 1 : _selSuppress += 1
            Try
                If Dgv.IsCurrentCellInEditMode Then Dgv.CancelEdit() : Dgv.EndEdit()
                Dgv.Columns.Clear()
                For Each dcol In Columns
                    Dim dc = FieldOf(dcol)
                    Dim g As DataGridViewColumn
                    If dcol.DropDown IsNot Nothing AndAlso Not dcol.DropDown.Users.Contains(Me) Then dcol.DropDown.Users.Add(Me)
                    If dc IsNot Nothing AndAlso dc.DataType Is GetType(Boolean) Then
                        g = New DataGridViewCheckBoxColumn
                    Else
                        g = New DataGridViewTextBoxColumn
                    End If
                    g.ValueType = If(TypeOf g Is DataGridViewCheckBoxColumn, GetType(Boolean), GetType(String))
                    g.HeaderText = dcol.Caption
                    g.SortMode = DataGridViewColumnSortMode.NotSortable
                    Dgv.Columns.Add(g)
                    ApplyDisplay(dcol, g)
                Next
                SyncRowsNow()
                If r >= 0 AndAlso r < Dgv.RowCount AndAlso c >= 0 AndAlso c < Dgv.Columns.Count AndAlso Dgv.Columns(c).Visible Then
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

        Private Sub ApplyDisplay(col As C1DataColumn, g As DataGridViewColumn)
            Dim d = col.Display
            _suppress += 1
            Try
                g.Width = d.Width
                g.Visible = d.Visible
                g.ReadOnly = d.Locked OrElse Not _allowUpdate
                g.Resizable = If(d.AllowSizing, DataGridViewTriState.True, DataGridViewTriState.False)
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
                Dim h = Columns(i).Display.HeadingStyle.HorizontalAlignment
                Dim a = If(h = AlignHorzEnum.General, DataGridViewContentAlignment.MiddleCenter, Align(h, Nothing))
                If Dgv.Columns(i).HeaderCell.Style.Alignment <> a Then Dgv.Columns(i).HeaderCell.Style.Alignment = a
                If Dgv.Columns(i).HeaderText <> Columns(i).Caption Then Dgv.Columns(i).HeaderText = Columns(i).Caption
            Next
        End Sub

        ' ---- cell values for the DataGridView ----
        Private Sub Dgv_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles Dgv.CellValueNeeded
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            Dim col = Columns(e.ColumnIndex)
            Dim v = GetValue(e.RowIndex, col)
            If TypeOf Dgv.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                e.Value = Not IsDBNull(v) AndAlso CBool(v)
            Else
                e.Value = col.FormatValue(v)
            End If
        End Sub

        ' The DataGridView hands back the edited text; what is stored is what BeforeColUpdate left.
        Private Sub Dgv_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs) Handles Dgv.CellValuePushed
            If e.ColumnIndex <> _pendingCol OrElse e.RowIndex <> _pendingRow OrElse _pendingCancel Then Return
            StorePending()
        End Sub

        Private _stored As Boolean

        Private Sub StorePending()
            If _stored Then Return
            Dim col = Columns(_pendingCol)
            Dim v As Object
            Try
                v = ParsePending(col)
            Catch ex As Exception
                Beep()
                _pendingCancel = True
                Return
            End Try
            Dim drv = RowAt(_pendingRow)
            If drv Is Nothing AndAlso _pendingRow = RowCountInView AndAlso _allowAddNew AndAlso IsBound Then
                drv = Table.NewRow()
                ApplyDefaults(drv)
                NewRow = drv
                SyncRows()
            End If
            Dim dc = FieldOf(col)
            If drv Is Nothing OrElse dc Is Nothing Then Return
            _suppress += 1
            Try
                drv(dc) = v
                _stored = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                _pendingCancel = True
            Finally
                _suppress -= 1
            End Try
        End Sub

        ' ---- selection ----
        Private Sub Dgv_SelectionChanged(sender As Object, e As EventArgs) Handles Dgv.SelectionChanged
            ReadSelection()
        End Sub

        ' The user's selection becomes the selection lists (also read when a mouse button or key is released).
        Private Sub ReadSelection()
            If _selSuppress > 0 Then Return
            Dim rows As New SortedSet(Of Integer), cols As New SortedSet(Of Integer)
            Dim last = RowCountInView
            If Dgv.SelectedRows.Count > 0 Then
                For Each r As DataGridViewRow In Dgv.SelectedRows
                    If r.Index < last Then rows.Add(r.Index)
                Next
            ElseIf Dgv.SelectedCells.Count > 1 Then
                For Each c As DataGridViewCell In Dgv.SelectedCells
                    If c.RowIndex >= 0 AndAlso c.RowIndex < last Then rows.Add(c.RowIndex)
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
                    If r < 0 OrElse r >= Dgv.RowCount Then Continue For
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
            Catch ex As Exception
            Finally
                _selSuppress -= 1
            End Try
        End Sub

        ' ---- moving the current cell ----
        ' Called before the DataGridView moves its current cell: the user's moves ask BeforeRowColChange,
        ' and leaving a row ends its cell edit and stores it (BeforeUpdate can keep the user there).
        Friend Function BeforeMove(newCol As Integer, newRow As Integer) As Boolean
            If _suppress > 0 Then Return True
            Dim r = Dgv.CurrentCellAddress.Y, c = Dgv.CurrentCellAddress.X
            If r < 0 OrElse (newRow = r AndAlso newCol = c) Then Return True
            If Programmatic = 0 AndAlso Dgv.InEvent = 0 AndAlso newRow >= 0 Then
                Dim ce As New CancelEventArgs
                Dgv.InEvent += 1
                Try
                    RaiseEvent BeforeRowColChange(Me, ce)
                Finally
                    Dgv.InEvent -= 1
                End Try
                If ce.Cancel Then Return False
            End If
            If newRow <> r Then
                If Dgv.IsCurrentCellInEditMode AndAlso Not Dgv.EndEdit() Then Return False
                If Not CommitRow() Then Return False
                DropUntypedNewRow()
            End If
            Return True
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
            If r < 0 OrElse (r = _lastRow AndAlso c = _lastCol AndAlso Not _firstRow) Then Return
            _firstRow = False
            Dim e As New RowColChangeEventArgs
            _lastRow = r : _lastCol = c
            RaiseEvent RowColChange(Me, e)
        End Sub

        ' ---- editing ----
        Private Sub Dgv_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Dgv.CellBeginEdit
            If _suppress > 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            Dgv.InEvent += 1
            Try
                If e.RowIndex >= RowCountInView Then
                    Dim ce As New CancelEventArgs
                    RaiseEvent BeforeInsert(Me, ce)
                    If ce.Cancel Then e.Cancel = True : Return
                    ' The new row exists from here on (with the columns' defaults); it goes into the
                    ' table when it is left with something typed, and is dropped otherwise.
                    If IsBound AndAlso NewRow Is Nothing AndAlso e.RowIndex = RowCountInView Then
                        NewRow = Table.NewRow()
                        ApplyDefaults(NewRow)
                        SyncRows(True)
                    End If
                End If
                Dim be As New BeforeColEditEventArgs(Columns(e.ColumnIndex).Display, e.ColumnIndex)
                RaiseEvent BeforeColEdit(Me, be)
                If be.Cancel Then e.Cancel = True : Return
                If Columns(e.ColumnIndex).DropDown IsNot Nothing Then
                    e.Cancel = True
                    Dim r = e.RowIndex, c = e.ColumnIndex
                    If IsHandleCreated Then BeginInvoke(New Action(Sub() OpenList(r, c)))
                End If
            Finally
                Dgv.InEvent -= 1
            End Try
        End Sub

        ' A new row takes the columns' default values.
        Private Sub ApplyDefaults(drv As DataRow)
            For Each dcol In Columns
                If dcol.DefaultValue Is Nothing Then Continue For
                Dim dc = FieldOf(dcol)
                If dc Is Nothing OrElse Not IsDBNull(drv(dc)) Then Continue For
                Try
                    drv(dc) = ToStore(dcol.DefaultValue, dc.DataType)
                Catch ex As Exception
                End Try
            Next
        End Sub

        Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
            If _suppress > 0 OrElse e.ColumnIndex >= Columns.Count OrElse Not Dgv.IsCurrentCellInEditMode Then Return
            If _pendingCol = e.ColumnIndex AndAlso _pendingRow = e.RowIndex Then Return
            Dim col = Columns(e.ColumnIndex)
            Dim text As String
            If TypeOf Dgv.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                Dim ev = Dgv.CurrentCell.EditedFormattedValue
                text = CStr(Not (ev Is Nothing OrElse IsDBNull(ev)) AndAlso CBool(ev))
            ElseIf Dgv.EditingControl IsNot Nothing Then
                text = Dgv.EditingControl.Text
            ElseIf Dgv.CurrentCell IsNot Nothing AndAlso TypeOf Dgv.CurrentCell.EditedFormattedValue Is String Then
                text = CStr(Dgv.CurrentCell.EditedFormattedValue)
            ElseIf e.FormattedValue Is Nothing OrElse IsDBNull(e.FormattedValue) Then
                text = ""
            Else
                text = CStr(e.FormattedValue)
            End If
            BeginCommit(e.RowIndex, e.ColumnIndex, text)
        End Sub

        ' A cell edit ends with this text: BeforeColUpdate may change or cancel it, then it is stored.
        Private Sub BeginCommit(row As Integer, colIndex As Integer, text As String)
            Dim col = Columns(colIndex)
            Dim old = GetValue(row, col)
            Dim oldText = If(TypeOf Dgv.Columns(colIndex) Is DataGridViewCheckBoxColumn, CStr(Not IsDBNull(old) AndAlso CBool(old)), col.FormatValue(old))
            If If(_picked IsNot Nothing, ValueItems.SameValue(_picked, old), text = oldText) Then Return
            _pendingOld = old
            _pendingText = text
            _pendingCancel = False
            _stored = False
            _pendingCol = colIndex : _pendingRow = row
            Dgv.InEvent += 1
            Try
                Dim ev As New BeforeColUpdateEventArgs(col.Display, colIndex)
                RaiseEvent BeforeColUpdate(Me, ev)
                _pendingCancel = ev.Cancel
            Finally
                Dgv.InEvent -= 1
            End Try
            If Not _pendingCancel Then StorePending()
        End Sub

        Private Sub Dgv_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellEndEdit
            FinishCommit(e.RowIndex, e.ColumnIndex)
            If _syncNeeded Then SyncRows(True)
        End Sub

        ' After the value is stored: AfterColUpdate (a drop-down column first moves its drop-down to the row picked).
        Private Sub FinishCommit(row As Integer, colIndex As Integer)
            If colIndex <> _pendingCol Then Return
            Dim cancelled = _pendingCancel OrElse Not _stored
            _pendingCol = -1 : _pendingRow = -1 : _stored = False
            If row < Dgv.RowCount Then Dgv.InvalidateRow(row)
            If cancelled Then Return
            _rowDirty = True
            Dim col = Columns(colIndex)
            If col.DropDown IsNot Nothing Then col.DropDown.Row = col.DropDown.IndexOfValue(GetValue(row, col))
            Dgv.InEvent += 1
            Try
                RaiseEvent AfterColUpdate(Me, New ColEventArgs(col.Display, colIndex))
            Finally
                Dgv.InEvent -= 1
            End Try
            SyncRows()
            If row < Dgv.RowCount Then Dgv.InvalidateRow(row)
        End Sub

        ' ---- drop-down list (the grid's own: Mono's DataGridView combo box cell does not edit) ----
        Private WithEvents _list As ListBox
        Private _listRow As Integer = -1
        Private _listCol As Integer = -1
        Private ReadOnly _listValues As New List(Of Object)
        Private _picked As Object                 ' the value picked in the list, stored as it is

        Private Sub OpenList(row As Integer, colIndex As Integer)
            Dim col = Columns(colIndex)
            If col.DropDown Is Nothing Then Return
            If _list Is Nothing Then
                _list = New ListBox With {.Visible = False, .IntegralHeight = True, .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle}
                Controls.Add(_list)
            End If
            _list.Items.Clear()
            _listValues.Clear()
            Dim cur = GetValue(row, col)
            For Each kv In col.DropDown.ListRows()
                _list.Items.Add(kv.Value)
                _listValues.Add(kv.Key)
                If ValueItems.SameValue(kv.Key, cur) Then _list.SelectedIndex = _list.Items.Count - 1
            Next
            Dim rc = Dgv.GetCellDisplayRectangle(colIndex, row, False)
            Dim top = Dgv.Top + rc.Bottom
            Dim h = Math.Min(_list.ItemHeight * Math.Min(Math.Max(_list.Items.Count, 1), 8) + 4, Math.Max(Height - top, 40))
            If top + h > Height AndAlso Dgv.Top + rc.Top - h >= 0 Then top = Dgv.Top + rc.Top - h
            Dim w = col.DropDown.Columns.Where(Function(c) c.Display.Visible).Sum(Function(c) c.Display.Width) + 24
            _list.SetBounds(rc.Left, top, Math.Max(Math.Max(rc.Width, w), 175), h)
            _listRow = row : _listCol = colIndex
            _list.Visible = True
            _list.BringToFront()
            _list.Focus()
        End Sub

        Private Sub CloseList(pick As Boolean)
            If _list Is Nothing OrElse Not _list.Visible Then Return
            Dim i = If(pick, _list.SelectedIndex, -1)
            _list.Visible = False
            Dgv.Focus()
            If i >= 0 AndAlso _listRow >= 0 AndAlso _listRow < Dgv.RowCount Then
                _picked = _listValues(i)
                Try
                    BeginCommit(_listRow, _listCol, Columns(_listCol).FormatValue(_picked))
                    FinishCommit(_listRow, _listCol)
                Finally
                    _picked = Nothing
                End Try
            End If
            _listRow = -1 : _listCol = -1
        End Sub

        Private Sub List_MouseClick(sender As Object, e As MouseEventArgs) Handles _list.MouseClick
            CloseList(True)
        End Sub

        Private Sub List_KeyDown(sender As Object, e As KeyEventArgs) Handles _list.KeyDown
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
                e.Handled = True : CloseList(True)
            ElseIf e.KeyCode = Keys.Escape Then
                e.Handled = True : CloseList(False)
            End If
        End Sub

        Private Sub List_Leave(sender As Object, e As EventArgs) Handles _list.Leave
            CloseList(False)
        End Sub

        Private Sub Dgv_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            If Columns(e.ColumnIndex).DropDown IsNot Nothing AndAlso e.RowIndex = Dgv.CurrentCellAddress.Y AndAlso e.ColumnIndex = Dgv.CurrentCellAddress.X Then
                Dgv.BeginEdit(True)
            End If
        End Sub

        ' Leaving the grid (for a Save button, say) stores the row being edited.
        Private Sub Dgv_Leave(sender As Object, e As EventArgs) Handles Dgv.Leave
            If _suppress > 0 Then Return
            If Dgv.IsCurrentCellInEditMode Then Dgv.EndEdit()
            If CommitRow() Then DropUntypedNewRow()
        End Sub

        Private Sub DropUntypedNewRow()
            If NewRow Is Nothing OrElse _rowDirty Then Return
            NewRow = Nothing
            SyncRows(True)
        End Sub

        Friend Function DeleteSelectedByKey() As Boolean
            If Not _allowDelete OrElse Dgv.IsCurrentCellInEditMode OrElse Dgv.SelectedRows.Count = 0 Then Return False
            Dim ce As New CancelEventArgs
            RaiseEvent BeforeDelete(Me, ce)
            If ce.Cancel Then Return True
            Dim rows As New List(Of Integer)
            For Each r As DataGridViewRow In Dgv.SelectedRows
                If r.Index < RowCountInView Then rows.Add(r.Index)
            Next
            rows.Sort()
            For i = rows.Count - 1 To 0 Step -1
                Delete(rows(i))
            Next
            SelectedRows.List.Clear() : SelectedCols.List.Clear()
            RaiseEvent AfterDelete(Me, EventArgs.Empty)
            Return True
        End Function

        Private Sub Dgv_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.ColumnHeaderMouseClick
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count OrElse e.Button <> MouseButtons.Left Then Return
            Dim col = Columns(e.ColumnIndex)
            Dim ce As New ColEventArgs(col.Display, e.ColumnIndex)
            If IsHandleCreated Then
                BeginInvoke(New Action(Sub() HeadClicked(col, ce)))
            Else
                HeadClicked(col, ce)
            End If
        End Sub

        Private Sub HeadClicked(col As C1DataColumn, e As ColEventArgs)
            Dim dc = FieldOf(col)
            If _allowSort AndAlso dc IsNot Nothing AndAlso Not Dgv.IsCurrentCellInEditMode AndAlso CommitRow() Then
                SortDescending = String.Equals(SortField, dc.ColumnName, StringComparison.OrdinalIgnoreCase) AndAlso Not SortDescending
                SortField = dc.ColumnName
                Resort()
                Dgv.Invalidate()
            End If
            RaiseEvent HeadClick(Me, e)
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

        ' ---- painting ----
        Private Sub Dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles Dgv.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            Dim col = Columns(e.ColumnIndex)
            Dim d = col.Display
            Dim shown = GetValue(e.RowIndex, col)
            If col.ValueItems.Translate OrElse (col.DropDown IsNot Nothing AndAlso col.DropDown.ValueTranslate) Then shown = CStr(If(e.Value, ""))
            e.CellStyle.Alignment = Align(d.Style.HorizontalAlignment, shown)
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

        ' The empty line at the bottom (for a new row) is marked with a star.
        Private Sub Dgv_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles Dgv.RowPostPaint
            If Not _allowAddNew OrElse e.RowIndex <> RowCountInView OrElse Not Dgv.RowHeadersVisible Then Return
            TextRenderer.DrawText(e.Graphics, "*", Dgv.Font, New Rectangle(e.RowBounds.Left, e.RowBounds.Top, Dgv.RowHeadersWidth, e.RowBounds.Height), Dgv.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

        Private Sub Dgv_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Dgv.DataError
            e.ThrowException = False
        End Sub

        ' ---- keyboard and mouse reach the grid's own events ----
        Private Sub Dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
            If e.Control Is Nothing OrElse _hooked.Contains(e.Control) Then Return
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
            If sender Is Dgv AndAlso e.Shift Then ReadSelection()
            OnKeyUp(e)
        End Sub

        Private Sub Dgv_MouseUp(sender As Object, e As MouseEventArgs) Handles Dgv.MouseUp
            ReadSelection()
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

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            LookChanged()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Dgv.Focus()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If Columns.Count = 0 Then EnsureColumns()
            SyncRowsNow()
        End Sub
    End Class

    ' The DataGridView inside the grid: lets the grid check each move of the current cell first.
    Friend Class GridView
        Inherits DataGridView
        Private ReadOnly _owner As C1TrueDBGrid
        Friend InEvent As Integer

        Public Sub New(owner As C1TrueDBGrid)
            _owner = owner
            DoubleBuffered = True
        End Sub

        Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean, validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
            If Not _owner.BeforeMove(columnIndex, rowIndex) Then Return False
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.Delete AndAlso _owner.DeleteSelectedByKey() Then Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            _owner.SyncLook()
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
