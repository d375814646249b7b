' Stand-in for the data grid library's small types (namespace C1.Win.C1TrueDBGrid): the enums, event
' argument classes, styles and the settings the designer files only set. Written from the program's
' callers in src/; the grid itself (Grid.vb) runs on the Windows Forms DataGridView.
Namespace C1.Win.C1TrueDBGrid

    Public Enum AlignHorzEnum
        General
        Near
        Center
        Far
    End Enum

    Public Enum DirectionAfterEnterEnum
        MoveRight
        MoveDown
        MoveNone
    End Enum

    Public Enum LineStyleEnum
        None
        [Single]
    End Enum

    Public Enum MarqueeEnum
        DottedCellBorder
        HighlightCell
        HighlightRow
    End Enum

    Public Enum MultiSelectEnum
        None
        Simple
        Extended
    End Enum

    Public Enum RowSizingEnum
        None
        AllRows
        IndividualRows
    End Enum

    Public Enum VisualStyle
        Custom
        System
        Office2007Blue
        Office2010Blue
    End Enum

    ' The grid's own cancellable event arguments (the forms use this name, not System.ComponentModel's).
    Public Class CancelEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class BeforeColEditEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
        Public Property ColIndex As Integer
        Public Property Column As C1DisplayColumn
        Public Sub New(col As C1DisplayColumn, index As Integer)
            Column = col : ColIndex = index
        End Sub
    End Class

    Public Class BeforeColUpdateEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
        Public Property ColIndex As Integer
        Public Property Column As C1DisplayColumn
        Public Sub New(col As C1DisplayColumn, index As Integer)
            Column = col : ColIndex = index
        End Sub
    End Class

    Public Class ColEventArgs
        Inherits EventArgs
        Public Property ColIndex As Integer
        Public Property Column As C1DisplayColumn
        Public Sub New(col As C1DisplayColumn, index As Integer)
            Column = col : ColIndex = index
        End Sub
    End Class

    Public Class ColResizeEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
        Public Property ColIndex As Integer
        Public Property Column As C1DisplayColumn
        Public Sub New(col As C1DisplayColumn, index As Integer)
            Column = col : ColIndex = index
        End Sub
    End Class

    Public Class RowColChangeEventArgs
        Inherits EventArgs
    End Class

    ' Row is the index of the row being painted; the handler fills CellStyle and the grid paints with it.
    Public Class FetchCellStyleEventArgs
        Inherits EventArgs
        Public Property Row As Integer
        Public Property Col As Integer
        Public Property Column As C1DisplayColumn
        Public Property CellStyle As Style
        Public Sub New(row As Integer, col As Integer, column As C1DisplayColumn, style As Style)
            Me.Row = row : Me.Col = col : Me.Column = column : CellStyle = style
        End Sub
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs
        Public Property Row As Integer
        Public Property CellStyle As Style
        Public Sub New(row As Integer, style As Style)
            Me.Row = row : CellStyle = style
        End Sub
    End Class

    Public Class Borders
        Public Property Color As Color = Color.Empty
    End Class

    ' A cell style: the colours, font and alignment the grid paints with (Color.Empty / Nothing = inherit).
    Public Class Style
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property HorizontalAlignment As AlignHorzEnum = AlignHorzEnum.General
        Public ReadOnly Property Borders As New Borders

        Friend Sub Apply(target As DataGridViewCellStyle)
            If Not BackColor.IsEmpty Then target.BackColor = BackColor
            If Not ForeColor.IsEmpty Then target.ForeColor = ForeColor
            If Font IsNot Nothing Then target.Font = Font
        End Sub
    End Class

    ' Row and column divider lines: set by the designer files, drawn by the DataGridView's own grid lines.
    Public Class GridLines
        Public Property Style As LineStyleEnum = LineStyleEnum.Single
        Public Property Color As Color = Color.Empty
    End Class

    ' Print and preview settings: accepted, no behaviour (the program never prints a grid).
    Public Class PrintInfo
        Public Property PageSettings As System.Drawing.Printing.PageSettings
    End Class

    Public Class PreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double = 100
    End Class

    ' A value and the text shown for it (ValueItems translation).
    Public Class ValueItem
        Public Property Value As Object
        Public Property DisplayValue As Object
        Public Sub New()
        End Sub
        Public Sub New(value As Object, displayValue As Object)
            Me.Value = value : Me.DisplayValue = displayValue
        End Sub
    End Class

    Public Class ValueItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueItem)
    End Class

    ' A column's value list: with Translate on, a cell shows the DisplayValue of the item whose Value
    ' matches, and text typed as a DisplayValue is stored as its Value.
    Public Class ValueItems
        Public ReadOnly Property Values As New ValueItemCollection
        Public Property Translate As Boolean

        Friend Function Find(value As Object) As ValueItem
            If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            For Each it As ValueItem In Values
                If SameValue(it.Value, value) Then Return it
            Next
            Return Nothing
        End Function

        Friend Function FindText(text As String) As ValueItem
            For Each it As ValueItem In Values
                If String.Equals(CStr(If(it.DisplayValue, "")), text, StringComparison.OrdinalIgnoreCase) Then Return it
            Next
            Return Nothing
        End Function

        ' Values from different queries come as Short, Integer, Double or String: compare them as numbers
        ' when both read as numbers, else as text.
        Friend Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse IsDBNull(a) OrElse b Is Nothing OrElse IsDBNull(b) Then Return False
            If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a) = CDbl(b)
            Return String.Equals(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

End Namespace
