' Stand-in for the multi-column combo box of the ComponentOne list library (C1.Win.C1List.C1Combo),
' written from its callers in src/, on top of a Windows Forms drop-down list. In AddItem mode each
' AddItem line is split at AddItemSeparator into the columns of one row; bound to a DataSource (as
' fReportP binds a DataTable) each row is a record. The first column, or DisplayMember, is shown.
' Columns(n).Text is column n of the selected row (fGraphP and fReportP read the unit from column 4).
' Change and SelectedIndexChanged fire whenever the selected row changes, from the user or the code.
' The look the designer files set is accepted.
Namespace C1.Win.C1List

    Public Class C1Combo
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Public Event Change As EventHandler

        Private ReadOnly mColumns As New C1DataColumnCollection(Me)
        Private ReadOnly mSplits As New SplitCollection
        Private ReadOnly mImages As New List(Of Image)
        Private ReadOnly mRowDivider As New GridLine

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public Property AddItemSeparator As Char = ";"c
        Public Property DataMode As DataModeEnum
        Public Property ComboStyle As ComboStyleEnum
        Public Property Caption As String
        Public Property CaptionHeight As Integer
        Public Property CharacterCasing As CharacterCasing
        Public Property ColumnCaptionHeight As Integer
        Public Property ColumnFooterHeight As Integer
        Public Property ColumnHeaders As Boolean
        Public Property ContentHeight As Integer
        Public Property DeadAreaBackColor As Color
        Public Property DropdownPosition As DropdownPositionEnum
        Public Property EditorHeight As Integer
        Public Property ExtendRightColumn As Boolean
        Public Property MatchEntryTimeout As Long
        Public Property PropBag As String
        Public Property RowSubDividerColor As Color
        Public Property VisualStyle As VisualStyle

        Public Property EditorBackColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        Public Property EditorForeColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property

        Public Property EditorFont As Font
            Get
                Return Font
            End Get
            Set(value As Font)
                Font = value
            End Set
        End Property

        Public Property MouseCursor As Cursor
            Get
                Return Cursor
            End Get
            Set(value As Cursor)
                Cursor = value
            End Set
        End Property

        Public ReadOnly Property Images As List(Of Image)
            Get
                Return mImages
            End Get
        End Property

        Public ReadOnly Property RowDivider As GridLine
            Get
                Return mRowDivider
            End Get
        End Property

        Public ReadOnly Property Splits As SplitCollection
            Get
                Return mSplits
            End Get
        End Property

        Public ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        ''' <summary>Adds one row; its columns are the parts of Item between AddItemSeparator.</summary>
        Public Sub AddItem(Item As String)
            Items.Add(New AddItemRow(Strings.Split(If(Item, ""), AddItemSeparator)))
        End Sub

        ''' <summary>Column Index of row Row as text ("" past the last column or for a null).</summary>
        Friend Function CellText(Row As Integer, Index As Integer) As String
            If Row < 0 OrElse Row >= Items.Count OrElse Index < 0 Then Return ""
            Dim R As Object = Items(Row)
            If TypeOf R Is AddItemRow Then
                Dim Cells As String() = DirectCast(R, AddItemRow).Cells
                Return If(Index < Cells.Length, Cells(Index), "")
            ElseIf TypeOf R Is DataRowView Then
                Dim V As DataRowView = DirectCast(R, DataRowView)
                Return If(Index < V.Row.Table.Columns.Count, V(Index).ToString(), "")
            End If
            Return If(Index = 0, GetItemText(R), "")
        End Function

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent Change(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>One AddItem row; shows its first column.</summary>
        Private Class AddItemRow
            Public ReadOnly Cells As String()

            Public Sub New(Cells As String())
                Me.Cells = Cells
            End Sub

            Public Overrides Function ToString() As String
                Return Cells(0)
            End Function
        End Class
    End Class

    ''' <summary>The columns of a combo, by index (Columns(n)).</summary>
    Public Class C1DataColumnCollection
        Private ReadOnly Owner As C1Combo

        Friend Sub New(Owner As C1Combo)
            Me.Owner = Owner
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As C1DataColumn
            Get
                Return New C1DataColumn(Owner, Index)
            End Get
        End Property
    End Class

    ''' <summary>A column of a combo; Text is its value in the selected row.</summary>
    Public Class C1DataColumn
        Private ReadOnly Owner As C1Combo
        Private ReadOnly Index As Integer

        Friend Sub New(Owner As C1Combo, Index As Integer)
            Me.Owner = Owner
            Me.Index = Index
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return Owner.CellText(Owner.SelectedIndex, Index)
            End Get
        End Property
    End Class

    ''' <summary>The splits of a combo's list (Splits(0)); only the display settings, accepted.</summary>
    Public Class SplitCollection
        Private ReadOnly mSplit As New Split

        Default Public ReadOnly Property Item(Index As Integer) As Split
            Get
                Return mSplit
            End Get
        End Property
    End Class

    Public Class Split
        Private ReadOnly mColumns As New Dictionary(Of Integer, C1DisplayColumn)

        Public ReadOnly Property DisplayColumns(Index As Integer) As C1DisplayColumn
            Get
                If Not mColumns.ContainsKey(Index) Then mColumns(Index) = New C1DisplayColumn
                Return mColumns(Index)
            End Get
        End Property
    End Class

    ''' <summary>Display settings of a list column; accepted (the box shows one column).</summary>
    Public Class C1DisplayColumn
        Private ReadOnly mDivider As New GridLine

        Public Property Visible As Boolean = True

        Public ReadOnly Property ColumnDivider As GridLine
            Get
                Return mDivider
            End Get
        End Property
    End Class

    ''' <summary>A divider line of the list; accepted, no behaviour.</summary>
    Public Class GridLine
        Public Property Color As Color
        Public Property Style As LineStyleEnum
    End Class

End Namespace
