' Stand-in for what the data grid library's grid and drop-down share (namespace C1.Win.C1TrueDBGrid):
' binding to a DataTable / DataView, the column model, and reading / writing cells by row index.
' Written from the program's callers in src/.
Namespace C1.Win.C1TrueDBGrid

    Public MustInherit Class GridBase
        Inherits UserControl

        Private _source As Object
        Friend View As DataView
        Private _columns As C1DataColumnCollection
        Private _splits As SplitCollection
        Private _rowHeight As Integer = 17
        Private _columnHeaders As Boolean = True
        Private _alternating As Boolean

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
                If TypeOf value Is DataTable Then
                    View = DirectCast(value, DataTable).DefaultView
                ElseIf TypeOf value Is DataView Then
                    View = DirectCast(value, DataView)
                ElseIf TypeOf value Is DataSet AndAlso DirectCast(value, DataSet).Tables.Count > 0 Then
                    View = DirectCast(value, DataSet).Tables(0).DefaultView
                Else
                    View = Nothing
                End If
                _columns.Reset(MakeColumns())
                Bind()
            End Set
        End Property

        Private Function MakeColumns() As List(Of C1DataColumn)
            Dim l As New List(Of C1DataColumn)
            If View IsNot Nothing Then
                For Each dc As DataColumn In View.Table.Columns
                    l.Add(New C1DataColumn(dc.ColumnName, dc.ColumnName))
                Next
            End If
            Return l
        End Function

        ' A bound grid left with no columns (no layout was given) shows every field of its table.
        Friend Sub EnsureColumns()
            If _columns.Count = 0 AndAlso View IsNot Nothing AndAlso View.Table.Columns.Count > 0 Then
                _columns.Reset(MakeColumns())
                ColumnsChanged()
            End If
        End Sub

        Friend MustOverride Sub Bind()
        Friend MustOverride Sub ColumnsChanged()
        Friend MustOverride Sub ColumnChanged(col As C1DataColumn, structural As Boolean)
        Friend MustOverride Sub DisplayChanged(col As C1DataColumn)
        Friend Overridable Sub LookChanged()
        End Sub

        Public MustOverride Property Row As Integer

        ' ---- settings shared by the grid and the drop-down ----
        Public Property PropBag As String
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

        ' ---- cells ----
        Friend ReadOnly Property RowCountInView As Integer
            Get
                If View Is Nothing Then Return 0
                Return View.Count
            End Get
        End Property

        Friend Function RowView(row As Integer) As DataRowView
            If View Is Nothing OrElse row < 0 OrElse row >= View.Count Then Return Nothing
            Return View(row)
        End Function

        Friend Function FieldOf(col As C1DataColumn) As DataColumn
            If View Is Nothing OrElse col Is Nothing OrElse col.DataField = "" Then Return Nothing
            Dim i = View.Table.Columns.IndexOf(col.DataField)
            If i < 0 Then Return Nothing
            Return View.Table.Columns(i)
        End Function

        Friend Function GetValue(row As Integer, col As C1DataColumn) As Object
            Dim drv = RowView(row)
            Dim dc = FieldOf(col)
            If drv Is Nothing OrElse dc Is Nothing Then Return DBNull.Value
            Return drv(dc.ColumnName)
        End Function

        Friend Overridable Sub SetValue(row As Integer, col As C1DataColumn, value As Object)
            Dim drv = RowView(row)
            Dim dc = FieldOf(col)
            If drv Is Nothing OrElse dc Is Nothing Then Return
            Dim v As Object
            Try
                v = ToStore(value, dc.DataType)
            Catch ex As Exception
                Return
            End Try
            If Not dc.AllowDBNull AndAlso IsDBNull(v) AndAlso dc.DataType Is GetType(String) Then v = ""
            drv(dc.ColumnName) = v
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
                If IsNumeric(s) Then Return Convert.ChangeType(CDbl(s), t)
                Return Convert.ChangeType(s, t)
            End If
            If v.GetType() Is t Then Return v
            Return Convert.ChangeType(v, t)
        End Function
    End Class

End Namespace
