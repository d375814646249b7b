' Stand-in for the data grid library's drop-down (C1.Win.C1TrueDBGrid.C1TrueDBDropdown): a list bound
' to a table that a grid column uses to pick a value (ValueMember is stored, DisplayMember shown when
' ValueTranslate is on). Its Row follows the item last picked, so Columns(i).Text reads that item.
' The grid shows it as the column's drop-down list; the control itself stays hidden. Written from the
' callers in src/.
Namespace C1.Win.C1TrueDBGrid

    Public Class C1TrueDBDropdown
        Inherits GridBase

        Private _row As Integer = -1
        Private _display As String = ""
        Private _value As String = ""
        Private _translate As Boolean
        Friend ReadOnly Users As New List(Of C1TrueDBGrid)

        Public Property DisplayMember As String
            Get
                Return _display
            End Get
            Set(value As String)
                _display = If(value, "")
                NotifyUsers()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _value
            End Get
            Set(value As String)
                _value = If(value, "")
                NotifyUsers()
            End Set
        End Property

        Public Property ValueTranslate As Boolean
            Get
                Return _translate
            End Get
            Set(value As Boolean)
                _translate = value
                NotifyUsers()
            End Set
        End Property

        Public Overrides Property Row As Integer
            Get
                If _row >= RowCountInView Then Return RowCountInView - 1
                Return _row
            End Get
            Set(value As Integer)
                _row = value
            End Set
        End Property

        ' Settings the designer files set; no behaviour of their own.
        Public Property CaptionStyle As Style = New Style
        Public Property EvenRowStyle As Style = New Style
        Public Property FooterStyle As Style = New Style
        Public Property HeadingStyle As Style = New Style
        Public Property HighLightRowStyle As Style = New Style
        Public Property OddRowStyle As Style = New Style
        Public Property RecordSelectorStyle As Style = New Style
        Public Property Style As Style = New Style
        Public Property ScrollTips As Boolean
        Public Property RowSubDividerColor As Color
        Public Property ColumnCaptionHeight As Integer = 17
        Public Property ColumnFooterHeight As Integer = 17

        Friend Overrides Sub Bind()
            _row = If(RowCountInView > 0, 0, -1)
            NotifyUsers()
        End Sub

        Friend Overrides Sub ColumnsChanged()
        End Sub

        Friend Overrides Sub ColumnChanged(col As C1DataColumn, structural As Boolean)
        End Sub

        Friend Overrides Sub DisplayChanged(col As C1DataColumn)
        End Sub

        Private Sub NotifyUsers()
            For Each g In Users.ToArray()
                g.DropDownChanged(Me)
            Next
        End Sub

        Friend Overrides Sub RowsChanged()
            NotifyUsers()
        End Sub

        Private Function Has(field As String) As Boolean
            Return IsBound AndAlso field <> "" AndAlso Table.Columns.Contains(field)
        End Function

        Private Shared Function Text(v As Object) As String
            Return If(v Is Nothing OrElse IsDBNull(v), "", CStr(v))
        End Function

        ' The list the grid offers: (value, text) pairs.
        Friend Function Items() As List(Of KeyValuePair(Of Object, String))
            Dim l As New List(Of KeyValuePair(Of Object, String))
            If Not Has(_value) Then Return l
            Dim showName = If(_translate AndAlso Has(_display), _display, _value)
            For i = 0 To RowCountInView - 1
                Dim r = RowAt(i)
                If r IsNot Nothing Then l.Add(New KeyValuePair(Of Object, String)(r(_value), Text(r(showName))))
            Next
            Return l
        End Function

        ' The list shown for picking: each row's value, and its visible columns' texts side by side
        ' (the display member alone when no column is set to show).
        Friend Function ListRows() As List(Of KeyValuePair(Of Object, String))
            Dim l = Items()
            Dim shown = Columns.Where(Function(c) c.Display.Visible AndAlso Has(c.DataField)).ToList()
            If shown.Count = 0 OrElse Not _translate Then Return l
            For i = 0 To l.Count - 1
                Dim r = RowAt(i)
                l(i) = New KeyValuePair(Of Object, String)(l(i).Key, String.Join("   ", shown.Select(Function(c) Text(r(c.DataField)))))
            Next
            Return l
        End Function

        Friend Function IndexOfValue(v As Object) As Integer
            If Not Has(_value) Then Return -1
            For i = 0 To RowCountInView - 1
                Dim r = RowAt(i)
                If r IsNot Nothing AndAlso ValueItems.SameValue(r(_value), v) Then Return i
            Next
            Return -1
        End Function

        Friend Function DisplayFor(v As Object) As String
            Dim i = IndexOfValue(v)
            If i < 0 OrElse Not Has(_display) Then Return Nothing
            Return Text(RowAt(i)(_display))
        End Function

        Friend Function ValueFor(name As String) As Object
            If Not Has(_value) OrElse Not Has(_display) Then Return Nothing
            For i = 0 To RowCountInView - 1
                Dim r = RowAt(i)
                If r IsNot Nothing AndAlso String.Equals(Text(r(_display)), name, StringComparison.OrdinalIgnoreCase) Then Return r(_value)
            Next
            Return Nothing
        End Function
    End Class

End Namespace
