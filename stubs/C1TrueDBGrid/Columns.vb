' Stand-in for the data grid library's column model (namespace C1.Win.C1TrueDBGrid): data columns
' (caption, field, value lists, drop-down, the current row's Text / Value), display columns (width,
' visibility, lock, styles), splits and the selection collections. Written from the callers in src/.
Namespace C1.Win.C1TrueDBGrid

    ' A column of data: which field it shows and how; Text and Value read and write the current row.
    Public Class C1DataColumn
        Friend Owner As GridBase
        Private _caption As String = ""
        Private _field As String = ""
        Private _valueItems As New ValueItems
        Private _dropDown As C1TrueDBDropdown
        Private _format As String = ""
        Friend ReadOnly Display As C1DisplayColumn

        Public Sub New()
            Display = New C1DisplayColumn(Me)
        End Sub

        Friend Sub New(caption As String, field As String)
            Me.New()
            _caption = caption : _field = field
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                If Owner IsNot Nothing Then Owner.ColumnChanged(Me, False)
            End Set
        End Property

        Public Property DataField As String
            Get
                Return _field
            End Get
            Set(value As String)
                _field = If(value, "")
                If Owner IsNot Nothing Then Owner.ColumnChanged(Me, True)
            End Set
        End Property

        ''' <summary>
        ''' This stub only stores DataWidth and does not limit typing. In the library it sets the
        ''' most characters that can be entered in the column's cells.
        ''' </summary>
        Public Property DataWidth As Integer
        Public Property DefaultValue As Object

        Public Property NumberFormat As String
            Get
                Return _format
            End Get
            Set(value As String)
                _format = If(value, "")
                If Owner IsNot Nothing Then Owner.ColumnChanged(Me, False)
            End Set
        End Property

        Public Property ValueItems As ValueItems
            Get
                Return _valueItems
            End Get
            Set(value As ValueItems)
                _valueItems = If(value, New ValueItems)
            End Set
        End Property

        ' A drop-down list bound to this column: editing picks a row of the drop-down, whose value
        ' member is stored and whose display member is shown.
        Public Property DropDown As C1TrueDBDropdown
            Get
                Return _dropDown
            End Get
            Set(value As C1TrueDBDropdown)
                _dropDown = value
                If Owner IsNot Nothing Then Owner.ColumnChanged(Me, True)
            End Set
        End Property

        ' The current row's value as text (translated through ValueItems / the drop-down, formatted).
        Public Property Text As String
            Get
                If Owner Is Nothing Then Return ""
                Return Owner.CurrentText(Me)
            End Get
            Set(value As String)
                If Owner IsNot Nothing Then Owner.SetCurrentText(Me, value)
            End Set
        End Property

        ' The current row's stored value.
        Public Property Value As Object
            Get
                If Owner Is Nothing Then Return DBNull.Value
                Return Owner.CurrentValue(Me)
            End Get
            Set(value As Object)
                If Owner IsNot Nothing Then Owner.SetCurrentValue(Me, value)
            End Set
        End Property

        Public Function CellValue(row As Integer) As Object
            If Owner Is Nothing Then Return DBNull.Value
            Return Owner.GetValue(row, Me)
        End Function

        Public Function CellText(row As Integer) As String
            Return FormatValue(CellValue(row))
        End Function

        ' What a stored value looks like in the grid.
        Friend Function FormatValue(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If _valueItems.Translate Then
                Dim it = _valueItems.Find(v)
                If it IsNot Nothing Then Return CStr(If(it.DisplayValue, ""))
            End If
            If _dropDown IsNot Nothing AndAlso _dropDown.ValueTranslate Then
                Dim t = _dropDown.DisplayFor(v)
                If t IsNot Nothing Then Return t
            End If
            If _format <> "" Then
                Try
                    Return Strings.Format(v, _format)
                Catch ex As Exception
                End Try
            End If
            Return CStr(v)
        End Function

        ' The stored value for a text typed or set (reverse translation first).
        Friend Function ParseText(text As String) As Object
            If _valueItems.Translate Then
                Dim it = _valueItems.FindText(text)
                If it IsNot Nothing Then Return it.Value
            End If
            If _dropDown IsNot Nothing AndAlso _dropDown.ValueTranslate Then
                Dim v = _dropDown.ValueFor(text)
                If v IsNot Nothing Then Return v
            End If
            Return text
        End Function

        Public Overrides Function ToString() As String
            Return _caption
        End Function
    End Class

    Public Class C1DataColumnCollection
        Implements IEnumerable(Of C1DataColumn)
        Private ReadOnly _owner As GridBase
        Private ReadOnly _list As New List(Of C1DataColumn)

        Friend Sub New(owner As GridBase)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As C1DataColumn
            Get
                If index < 0 OrElse index >= _list.Count Then _owner.EnsureColumns()
                Return _list(index)
            End Get
        End Property

        ' By caption, else by data field (case-insensitive).
        Default Public ReadOnly Property Item(name As String) As C1DataColumn
            Get
                Dim c = Find(name)
                If c Is Nothing Then
                    _owner.EnsureColumns()
                    c = Find(name)
                End If
                If c Is Nothing Then Throw New ArgumentException("No column named " & name & ".")
                Return c
            End Get
        End Property

        Friend Function Find(name As String) As C1DataColumn
            For Each c In _list
                If String.Equals(c.Caption, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            For Each c In _list
                If String.Equals(c.DataField, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Friend Function IndexOf(col As C1DataColumn) As Integer
            Return _list.IndexOf(col)
        End Function

        Public Function Add(col As C1DataColumn) As Integer
            col.Owner = _owner
            _list.Add(col)
            _owner.ColumnsChanged()
            Return _list.Count - 1
        End Function

        Public Sub Clear()
            For Each c In _list
                c.Owner = Nothing
            Next
            _list.Clear()
            _owner.ColumnsChanged()
        End Sub

        ' Replaces all columns at once (binding), with one rebuild.
        Friend Sub Reset(cols As IEnumerable(Of C1DataColumn))
            For Each c In _list
                c.Owner = Nothing
            Next
            _list.Clear()
            For Each c In cols
                c.Owner = _owner
                _list.Add(c)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of C1DataColumn) Implements IEnumerable(Of C1DataColumn).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ' How a column is shown: width, visibility, lock and styles. Its changes reach the DataGridView at once.
    Public Class C1DisplayColumn
        Private ReadOnly _col As C1DataColumn
        Private _width As Integer = 100
        Private _visible As Boolean = True
        Private _locked As Boolean
        Private _allowSizing As Boolean = True

        Friend Sub New(col As C1DataColumn)
            _col = col
        End Sub

        Public ReadOnly Property DataColumn As C1DataColumn
            Get
                Return _col
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = Math.Max(value, 1)
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return _locked
            End Get
            Set(value As Boolean)
                _locked = value
                Changed()
            End Set
        End Property

        Public Property AllowSizing As Boolean
            Get
                Return _allowSizing
            End Get
            Set(value As Boolean)
                _allowSizing = value
                Changed()
            End Set
        End Property

        ' With FetchStyle on, the grid raises FetchCellStyle for each cell of this column it paints.
        Public Property FetchStyle As Boolean
        Public ReadOnly Property Style As New Style
        Public ReadOnly Property HeadingStyle As New Style With {.HorizontalAlignment = AlignHorzEnum.Center}
        Public ReadOnly Property ColumnDivider As New GridLines

        Private Sub Changed()
            If _col.Owner IsNot Nothing Then _col.Owner.DisplayChanged(_col)
        End Sub
    End Class

    Public Class C1DisplayColumnCollection
        Implements IEnumerable(Of C1DisplayColumn)
        Private ReadOnly _owner As GridBase

        Friend Sub New(owner As GridBase)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _owner.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As C1DisplayColumn
            Get
                Return _owner.Columns(index).Display
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As C1DisplayColumn
            Get
                Return _owner.Columns(name).Display
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of C1DisplayColumn) Implements IEnumerable(Of C1DisplayColumn).GetEnumerator
            Dim l As New List(Of C1DisplayColumn)
            For Each c In _owner.Columns
                l.Add(c.Display)
            Next
            Return l.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ' The grid has a single split: its display columns.
    Public Class Split
        Private ReadOnly _owner As GridBase
        Friend Sub New(owner As GridBase)
            _owner = owner
            DisplayColumns = New C1DisplayColumnCollection(owner)
        End Sub
        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection
    End Class

    Public Class SplitCollection
        Private ReadOnly _split As Split
        Friend Sub New(owner As GridBase)
            _split = New Split(owner)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                ' This stub always reports one split. In the library a grid can be divided into
                ' several splits, and Count gives how many there are.
                Return 1
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Split
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return _split
            End Get
        End Property
    End Class

    ' The selected rows, as row indexes in ascending order, and the selected columns (a block of
    ' cells selects its rows and its columns). They stay as selected until cleared or the user
    ' selects again (deleting a row does not renumber them).
    Public Class SelectionCollection(Of T)
        Implements IEnumerable(Of T)
        Private ReadOnly _owner As C1TrueDBGrid
        Friend ReadOnly List As New List(Of T)

        Friend Sub New(owner As C1TrueDBGrid)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return List(index)
            End Get
        End Property

        Public Sub Clear()
            List.Clear()
            _owner.ShowSelection()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return List.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

End Namespace
