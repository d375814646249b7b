' Stand-in for what the data grid library's grid and drop-down share (namespace C1.Win.C1TrueDBGrid):
' binding to a DataTable / DataView, the column model, and reading / writing cells by row index.
' Written from the program's callers in src/.
Namespace C1.Win.C1TrueDBGrid

    Public MustInherit Class GridBase
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private _source As Object
        Private _table As DataTable
        Private ReadOnly _rows As New List(Of DataRow)
        Private _stale As Boolean = True
        Friend NewRow As DataRow              ' a row being added, not yet in the table (shown last)
        Friend SortField As String = ""
        Friend SortDescending As Boolean
        Private _columns As C1DataColumnCollection
        Private _splits As SplitCollection
        Private _rowHeight As Integer = 17
        Private _columnHeaders As Boolean = True
        Private _alternating As Boolean
        Private _propBag As String

        Protected Sub New()
            _columns = New C1DataColumnCollection(Me)
            _splits = New SplitCollection(Me)
        End Sub

        Public ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Splits As SplitCollection
            Get
                Return _splits
            End Get
        End Property

        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection
            Get
                Return _splits(0).DisplayColumns
            End Get
        End Property

        ' Binding makes one column per field of the table, captioned with the field name.
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                Dim t As DataTable = Nothing
                ' Only a DataTable, a DataView or a DataSet is read here. Any other source, such
                ' as a BindingSource or a plain list, leaves the stub unbound with no columns,
                ' whereas the library binds to any list data source.
                If TypeOf value Is DataTable Then
                    t = DirectCast(value, DataTable)
                ElseIf TypeOf value Is DataView Then
                    ' Only the view's table is kept, so the view's RowFilter, Sort and
                    ' RowStateFilter have no effect in this stub. The library shows the rows the
                    ' DataView itself exposes.
                    t = DirectCast(value, DataView).Table
                ElseIf TypeOf value Is DataSet AndAlso DirectCast(value, DataSet).Tables.Count > 0 Then
                    ' This stub always binds to the first table and ignores any DataMember, while
                    ' the library picks the table named by DataMember.
                    t = DirectCast(value, DataSet).Tables(0)
                End If
                If _table IsNot Nothing Then
                    RemoveHandler _table.RowChanged, AddressOf Table_RowChanged
                    RemoveHandler _table.RowDeleted, AddressOf Table_Changed
                    RemoveHandler _table.TableCleared, AddressOf Table_Changed
                    RemoveHandler _table.Columns.CollectionChanged, AddressOf Table_Changed
                End If
                _table = t
                If t IsNot Nothing Then
                    AddHandler t.RowChanged, AddressOf Table_RowChanged
                    AddHandler t.RowDeleted, AddressOf Table_Changed
                    AddHandler t.TableCleared, AddressOf Table_Changed
                    AddHandler t.Columns.CollectionChanged, AddressOf Table_Changed
                End If
                NewRow = Nothing : SortField = "" : _stale = True
                _columns.Reset(MakeColumns())
                Bind()
            End Set
        End Property

        Private Function MakeColumns() As List(Of C1DataColumn)
            Dim l As New List(Of C1DataColumn)
            If _table IsNot Nothing Then
                For Each dc As DataColumn In _table.Columns
                    l.Add(New C1DataColumn(dc.ColumnName, dc.ColumnName))
                Next
            End If
            Return l
        End Function

        ' A bound grid left with no columns (no layout was given) shows every field of its table.
        Friend Sub EnsureColumns()
            If _columns.Count = 0 AndAlso _table IsNot Nothing AndAlso _table.Columns.Count > 0 Then
                _columns.Reset(MakeColumns())
                ColumnsChanged()
            End If
        End Sub

        ' The designer files bracket their settings with these; nothing waits for them.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Friend MustOverride Sub Bind()
        Friend MustOverride Sub ColumnsChanged()
        Friend MustOverride Sub ColumnChanged(col As C1DataColumn, structural As Boolean)
        Friend MustOverride Sub DisplayChanged(col As C1DataColumn)
        Friend Overridable Sub LookChanged()
        End Sub

        Public MustOverride Property Row As Integer

        ' ---- settings shared by the grid and the drop-down ----
        ' The saved layout. When it holds a column list as the grid writes it,
        '   <Layout><Column Caption="..." DataField="..." Width="100" Visible="True" Locked="False"
        '           Align="General|Near|Center|Far" Translate="False" /> ...</Layout>
        ' the grid takes those columns (unbound until a DataSource is set); other text is kept as is.
        Public Property PropBag As String
            Get
                Return _propBag
            End Get
            Set(value As String)
                _propBag = value
                If value Is Nothing OrElse value.IndexOf("<Layout", StringComparison.OrdinalIgnoreCase) < 0 Then Return
                Dim doc As New System.Xml.XmlDocument
                Try
                    doc.LoadXml(value)
                Catch ex As System.Xml.XmlException
                    Return
                End Try
                Dim cols As New List(Of C1DataColumn)
                For Each n As System.Xml.XmlElement In doc.DocumentElement.SelectNodes("Column")
                    Dim c As New C1DataColumn(n.GetAttribute("Caption"), n.GetAttribute("DataField"))
                    If n.HasAttribute("Width") Then c.Display.Width = CInt(n.GetAttribute("Width"))
                    If n.HasAttribute("Visible") Then c.Display.Visible = CBool(n.GetAttribute("Visible"))
                    If n.HasAttribute("Locked") Then c.Display.Locked = CBool(n.GetAttribute("Locked"))
                    If n.HasAttribute("Align") Then c.Display.Style.HorizontalAlignment = DirectCast([Enum].Parse(GetType(AlignHorzEnum), n.GetAttribute("Align"), True), AlignHorzEnum)
                    If n.HasAttribute("Translate") Then c.ValueItems.Translate = CBool(n.GetAttribute("Translate"))
                    cols.Add(c)
                Next
                _columns.Reset(cols)
                ColumnsChanged()
            End Set
        End Property
        Public ReadOnly Property Images As New List(Of Image)
        Public Property VisualStyle As VisualStyle = VisualStyle.Custom
        Public ReadOnly Property RowDivider As New GridLines
        Public Property AllowColMove As Boolean
        Public Property AllowColSelect As Boolean = True
        Public Property AllowRowSizing As RowSizingEnum = RowSizingEnum.AllRows
        Public Property CaptionHeight As Integer = 17
        Public Property FetchRowStyles As Boolean

        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(value As Integer)
                _rowHeight = value
                LookChanged()
            End Set
        End Property

        Public Property ColumnHeaders As Boolean
            Get
                Return _columnHeaders
            End Get
            Set(value As Boolean)
                _columnHeaders = value
                LookChanged()
            End Set
        End Property

        Public Property AlternatingRows As Boolean
            Get
                Return _alternating
            End Get
            Set(value As Boolean)
                _alternating = value
                LookChanged()
            End Set
        End Property

        ' ---- rows ----
        ' The grid's rows: the table's rows that are not deleted, in table order or sorted by the
        ' heading clicked, then the row being added. (The grid keeps this list itself rather than
        ' use the table's DataView, which Mono leaves empty after the table is Reset and filled again.)
        Friend ReadOnly Property Table As DataTable
            Get
                Return _table
            End Get
        End Property

        Friend ReadOnly Property IsBound As Boolean
            Get
                Return _table IsNot Nothing
            End Get
        End Property

        Private Sub Table_RowChanged(sender As Object, e As DataRowChangeEventArgs)
            If e.Action = DataRowAction.Change OrElse e.Action = DataRowAction.Commit Then Return
            Table_Changed(sender, e)
        End Sub

        Private Sub Table_Changed(sender As Object, e As EventArgs)
            _stale = True
            RowsChanged()
        End Sub

        ' The table's rows changed (added, deleted, cleared, refilled).
        Friend Overridable Sub RowsChanged()
        End Sub

        Friend Sub Resort()
            _stale = True
            RowsChanged()
        End Sub

        Private Sub Rebuild()
            _stale = False
            _rows.Clear()
            If _table Is Nothing Then Return
            ' Rows come straight from Table.Rows. A filter or sort set on the table's DefaultView
            ' is therefore ignored, unlike the library, whose binding goes through that view.
            For Each r As DataRow In _table.Rows
                If r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached Then _rows.Add(r)
            Next
            If SortField <> "" AndAlso _table.Columns.Contains(SortField) Then
                Dim f = _table.Columns(SortField)
                Dim keyed = _rows.Select(Function(r, i) New KeyValuePair(Of Integer, DataRow)(i, r)).ToList()
                keyed.Sort(Function(a, b)
                               Dim c = CompareValues(a.Value(f), b.Value(f))
                               If SortDescending Then c = -c
                               Return If(c <> 0, c, a.Key.CompareTo(b.Key))
                           End Function)
                _rows.Clear()
                _rows.AddRange(keyed.Select(Function(k) k.Value))
            End If
        End Sub

        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            Dim an = a Is Nothing OrElse IsDBNull(a), bn = b Is Nothing OrElse IsDBNull(b)
            If an OrElse bn Then Return If(an AndAlso bn, 0, If(an, -1, 1))
            If TypeOf a Is String Then Return String.Compare(CStr(a), CStr(b), StringComparison.CurrentCultureIgnoreCase)
            Try
                Return Comparer.Default.Compare(a, b)
            Catch ex As ArgumentException
                Return String.Compare(CStr(a), CStr(b), StringComparison.CurrentCultureIgnoreCase)
            End Try
        End Function

        ' Rows in the grid, counting a row being added.
        Friend ReadOnly Property RowCountInView As Integer
            Get
                If _stale Then Rebuild()
                Return _rows.Count + If(NewRow IsNot Nothing, 1, 0)
            End Get
        End Property

        Friend Function RowAt(row As Integer) As DataRow
            If _stale Then Rebuild()
            If row >= 0 AndAlso row < _rows.Count Then
                Dim r = _rows(row)
                If r.RowState = DataRowState.Deleted OrElse r.RowState = DataRowState.Detached Then Return Nothing
                Return r
            End If
            If row = _rows.Count AndAlso NewRow IsNot Nothing Then Return NewRow
            Return Nothing
        End Function

        Friend Function FieldOf(col As C1DataColumn) As DataColumn
            If _table Is Nothing OrElse col Is Nothing OrElse col.DataField = "" Then Return Nothing
            Dim i = _table.Columns.IndexOf(col.DataField)
            If i < 0 Then Return Nothing
            Return _table.Columns(i)
        End Function

        Friend Overridable Function GetValue(row As Integer, col As C1DataColumn) As Object
            Dim r = RowAt(row)
            Dim dc = FieldOf(col)
            If r Is Nothing OrElse dc Is Nothing Then Return DBNull.Value
            Return r(dc)
        End Function

        Friend Overridable Sub SetValue(row As Integer, col As C1DataColumn, value As Object)
            Dim r = RowAt(row)
            Dim dc = FieldOf(col)
            If r Is Nothing OrElse dc Is Nothing Then Return
            Dim v As Object
            Try
                v = ToStore(value, dc.DataType)
            Catch ex As Exception
                Return
            End Try
            If Not dc.AllowDBNull AndAlso IsDBNull(v) AndAlso dc.DataType Is GetType(String) Then v = ""
            r(dc) = v
        End Sub

        Friend Overridable Function CurrentValue(col As C1DataColumn) As Object
            Return GetValue(Row, col)
        End Function

        Friend Overridable Function CurrentText(col As C1DataColumn) As String
            Return col.FormatValue(CurrentValue(col))
        End Function

        Friend Overridable Sub SetCurrentValue(col As C1DataColumn, value As Object)
            SetValue(Row, col, value)
        End Sub

        Friend Overridable Sub SetCurrentText(col As C1DataColumn, text As String)
            SetValue(Row, col, col.ParseText(text))
        End Sub

        ' A value as the field stores it: empty text is null for non-text fields, text is read as a
        ' number / date / boolean for those fields.
        Friend Shared Function ToStore(v As Object, t As Type) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            If t Is Nothing OrElse t Is GetType(Object) Then Return v
            If t Is GetType(String) Then Return CStr(v)
            If TypeOf v Is String Then
                Dim s = Trim(CStr(v))
                If s = "" Then Return DBNull.Value
                If t Is GetType(Boolean) Then Return CBool(s)
                If t Is GetType(Date) Then Return CDate(s)
                ' Numbers are typed with a comma or a point for the decimals (the program's forms
                ' read "0,5" as 0.5 throughout).
                Dim d As Double
                If Double.TryParse(s.Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return Convert.ChangeType(d, t)
                If IsNumeric(s) Then Return Convert.ChangeType(CDbl(s), t)
                Return Convert.ChangeType(s, t)
            End If
            If v.GetType() Is t Then Return v
            Return Convert.ChangeType(v, t)
        End Function
    End Class

End Namespace
