' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): Worksheet, Range, Font, Interior.
' A Range is a block of cells of an EPPlus worksheet; values, text, formats, widths and merges
' are read from and written to that worksheet.
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Worksheet and Range hold a sheet and a block of cells of an EPPlus worksheet, and Font and
    ''' Interior write styles onto a Range's cells. In Excel these are live COM objects. Here a
    ''' Range is only its row and column bounds, read and written through the EPPlus sheet on each
    ''' call. Some Excel members are write-only here or accept fewer values, as noted where they
    ''' differ.
    ''' </summary>
    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly X As ExcelWorksheet
        ''' <summary>One column record over the whole sheet, made for a new sheet so that formats and widths
        ''' set on all cells go into it; Nothing once it has been split or for a sheet read from a file.</summary>
        Private AllColumns As ExcelColumn
        Private ReadOnly IsNew As Boolean
        ''' <summary>Set once a column has a record of its own (width, format, deletion).</summary>
        Private ColumnsTouched As Boolean

        Friend Sub New(Book As Workbook, X As ExcelWorksheet, IsNew As Boolean)
            Me.Book = Book : Me.X = X : Me.IsNew = IsNew
        End Sub

        Public Property Name As String
            Get
                Return X.Name
            End Get
            Set(value As String)
                If value = X.Name Then Return
                Book.CheckName(value, Me)
                X.Name = value
            End Set
        End Property

        Public Sub [Select]()
            X.Select()
            Book.Active = Me
        End Sub

        Public Sub Delete()
            Book.Remove(Me)
        End Sub

        ''' <summary>Cells: all cells; Cells(row, column): one cell; Cells(row, column) = value sets its value.</summary>
        Public Property Cells(Optional Row As Object = Nothing, Optional Column As Object = Nothing) As Object
            Get
                If Row Is Nothing AndAlso Column Is Nothing Then Return New Range(Me, 1, 1, MaxRows, MaxColumns)
                If Row Is Nothing OrElse Column Is Nothing Then Throw New ArgumentException("Cells needs a row and a column.")
                Dim R = CInt(Row), C = CInt(Column)
                If R < 1 OrElse R > MaxRows OrElse C < 1 OrElse C > MaxColumns Then
                    Throw New ArgumentOutOfRangeException("Cells", "Cells(" & R & ", " & C & ") is outside the sheet.")
                End If
                Return New Range(Me, R, C, R, C)
            End Get
            Set(value As Object)
                DirectCast(Cells(Row, Column), Range).Value = value
            End Set
        End Property

        ''' <summary>Range("A1:C2"), Range("D1"), Range(cell1, cell2): the block spanning both.</summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim A = ToRange(Cell1)
            If Cell2 Is Nothing Then Return A
            Dim B = ToRange(Cell2)
            Return New Range(Me, Math.Min(A.R1, B.R1), Math.Min(A.C1, B.C1), Math.Max(A.R2, B.R2), Math.Max(A.C2, B.C2))
        End Function

        Private Function ToRange(Cell As Object) As Range
            If TypeOf Cell Is Range Then Return DirectCast(Cell, Range)
            Dim A As New ExcelAddress(CStr(Cell))
            Return New Range(Me, A.Start.Row, A.Start.Column, A.End.Row, A.End.Column)
        End Function

        ''' <summary>Rows(2), Rows("9"), Rows("1:2"): whole rows.</summary>
        Public Function Rows(Optional Index As Object = Nothing) As Range
            If Index Is Nothing Then Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            Dim P = CStr(Index).Split(":"c)
            Return New Range(Me, CInt(P(0)), 1, CInt(P(P.Length - 1)), MaxColumns)
        End Function

        ''' <summary>Columns(3), Columns("C"), Columns("A:B"): whole columns.</summary>
        Public Function Columns(Optional Index As Object = Nothing) As Range
            If Index Is Nothing Then Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            If IsNumeric(Index) Then Return New Range(Me, 1, CInt(Index), MaxRows, CInt(Index))
            Dim P = CStr(Index).Split(":"c)
            Return New Range(Me, 1, ColumnNumber(P(0)), MaxRows, ColumnNumber(P(P.Length - 1)))
        End Function

        Private Shared Function ColumnNumber(Letters As String) As Integer
            Dim N = 0
            For Each Ch In Letters.Trim().Trim("$"c).ToUpperInvariant()
                If Ch < "A"c OrElse Ch > "Z"c Then Throw New ArgumentException("Not a column: " & Letters)
                N = N * 26 + AscW(Ch) - AscW("A"c) + 1
            Next
            If N < 1 OrElse N > MaxColumns Then Throw New ArgumentException("Not a column: " & Letters)
            Return N
        End Function

        ''' <summary>Column C of the sheet, for its width (EPPlus splits a record spanning several columns).</summary>
        Friend Function Column(C As Integer) As ExcelColumn
            ColumnsTouched = True
            Return X.Column(C)
        End Function

        Friend Sub TouchColumns()
            ColumnsTouched = True
        End Sub

        ''' <summary>The column record spanning the whole sheet (see AllColumns), or Nothing.</summary>
        Friend Function SheetColumns() As ExcelColumn
            If AllColumns Is Nothing AndAlso IsNew AndAlso Not ColumnsTouched AndAlso X.Dimension Is Nothing Then
                Dim First = X.Column(1)
                If First.ColumnMin = 1 AndAlso First.ColumnMax = 1 Then
                    First.ColumnMax = MaxColumns
                    AllColumns = First
                End If
            End If
            If AllColumns IsNot Nothing AndAlso (AllColumns.ColumnMin <> 1 OrElse AllColumns.ColumnMax <> MaxColumns) Then AllColumns = Nothing
            Return AllColumns
        End Function
    End Class

    Friend Module Limits
        Friend Const MaxRows As Integer = 1048576, MaxColumns As Integer = 16384
    End Module

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer

        Friend Sub New(Sheet As Worksheet, R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer)
            Me.Sheet = Sheet : Me.R1 = R1 : Me.C1 = C1 : Me.R2 = R2 : Me.C2 = C2
        End Sub

        Private ReadOnly Property WholeColumns As Boolean
            Get
                Return R1 = 1 AndAlso R2 = MaxRows
            End Get
        End Property

        Private ReadOnly Property WholeRows As Boolean
            Get
                Return C1 = 1 AndAlso C2 = MaxColumns
            End Get
        End Property

        ''' <summary>The EPPlus cells of this range, for formats.</summary>
        Friend ReadOnly Property XR As ExcelRange
            Get
                If WholeColumns AndAlso WholeRows Then
                    Sheet.SheetColumns()
                ElseIf WholeColumns Then
                    Sheet.TouchColumns()
                End If
                Return Sheet.X.Cells(R1, C1, R2, C2)
            End Get
        End Property

        Private ReadOnly Property First As ExcelRange
            Get
                Return Sheet.X.Cells(R1, C1)
            End Get
        End Property

        ' ---- values ----

        ''' <summary>Value: Nothing for an empty cell, else Double, Date (a number in a date format), String or
        ''' Boolean; a block of cells gives a 2-D array from 1. Setting it stores the value as Excel does with a
        ''' typed entry: text that reads as a number or date becomes one, "'" keeps text, "" empties the cell.</summary>
        Public Property Value As Object
            Get
                If R1 = R2 AndAlso C1 = C2 Then Return CellValue(First)
                Dim A = Array.CreateInstance(GetType(Object), {R2 - R1 + 1, C2 - C1 + 1}, {1, 1})
                For R = R1 To R2
                    For C = C1 To C2
                        A.SetValue(CellValue(Sheet.X.Cells(R, C)), R - R1 + 1, C - C1 + 1)
                    Next
                Next
                Return A
            End Get
            Set(value As Object)
                ' Excel sets a value on a block of any size; here more than a million cells throws
                ' ArgumentException. Excel spreads a 2-D array over the cells. SetCell does not:
                ' it stores the same value in every cell, and for an array that value is the
                ' array's type name as text.
                If CLng(R2 - R1 + 1) * (C2 - C1 + 1) > 1000000 Then Throw New ArgumentException("Too many cells to set one by one.")
                For R = R1 To R2
                    For C = C1 To C2
                        SetCell(Sheet.X.Cells(R, C), value)
                    Next
                Next
            End Set
        End Property

        ''' <summary>The value shown in the cell, with its number format.</summary>
        Public ReadOnly Property Text As String
            Get
                ' For several cells whose text differs, Excel gives Null; here Text is always the
                ' first cell's text.
                Return First.Text
            End Get
        End Property

        Private Shared Function CellValue(Cell As ExcelRange) As Object
            Dim V = Cell.Value
            If V Is Nothing OrElse TypeOf V Is String OrElse TypeOf V Is Boolean OrElse TypeOf V Is Date Then Return V
            ' Excel gives an error cell's Value as an Integer error code; here it is the error's
            ' text.
            If TypeOf V Is ExcelErrorValue Then Return V.ToString()
            Dim D = Convert.ToDouble(V, Globalization.CultureInfo.InvariantCulture)
            If IsDateFormat(Cell.Style.Numberformat.Format) AndAlso D > -657435 AndAlso D < 2958466 Then Return Date.FromOADate(D)
            Return D
        End Function

        Private Shared ReadOnly DateEntry As New Text.RegularExpressions.Regex(
            "^\s*\d{1,4}[-/]\d{1,2}[-/]\d{1,4}(\s+\d{1,2}:\d{2}(:\d{2})?(\s*[AaPp][Mm])?)?\s*$")

        Private Shared Sub SetCell(Cell As ExcelRange, V As Object)
            If V Is Nothing OrElse TypeOf V Is DBNull Then Cell.Value = Nothing : Return
            If TypeOf V Is Boolean Then Cell.Value = V : Return
            If TypeOf V Is Date Then SetDate(Cell, CDate(V)) : Return
            If TypeOf V Is String Then
                Dim S = CStr(V), D As Double, T As Date
                If S = "" Then
                    Cell.Value = Nothing
                ElseIf S.StartsWith("'") Then
                    Cell.Value = S.Substring(1) : Cell.Style.QuotePrefix = True
                ElseIf Double.TryParse(S, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, D) _
                       AndAlso Not Double.IsNaN(D) AndAlso Not Double.IsInfinity(D) Then
                    Cell.Value = D
                ElseIf DateEntry.IsMatch(S) AndAlso Date.TryParse(S.Replace("-", "/"), Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AllowWhiteSpaces, T) Then
                    SetDate(Cell, T)
                ElseIf S.Equals("TRUE", StringComparison.OrdinalIgnoreCase) OrElse S.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then
                    Cell.Value = S.Equals("TRUE", StringComparison.OrdinalIgnoreCase)
                Else
                    Cell.Value = S
                End If
                Return
            End If
            If TypeOf V Is IConvertible AndAlso IsNumeric(V) Then Cell.Value = Convert.ToDouble(V) : Return
            Cell.Value = V.ToString()
        End Sub

        ''' <summary>A date is stored as its serial number; a cell in the General format is given a date format.</summary>
        Private Shared Sub SetDate(Cell As ExcelRange, T As Date)
            Cell.Value = T.ToOADate()
            If Cell.Style.Numberformat.Format = "General" Then
                Cell.Style.Numberformat.Format = If(T.TimeOfDay = TimeSpan.Zero, "m/d/yyyy", "m/d/yyyy h:mm")
            End If
        End Sub

        ''' <summary>True when a number format shows a date or time (d, m, y, h or s outside quotes and brackets).</summary>
        Friend Shared Function IsDateFormat(Format As String) As Boolean
            If String.IsNullOrEmpty(Format) OrElse Format.Equals("General", StringComparison.OrdinalIgnoreCase) Then Return False
            Dim Q = False, B = False, I = 0
            Do While I < Format.Length
                Dim Ch = Char.ToLowerInvariant(Format(I))
                If Q Then
                    If Ch = """"c Then Q = False
                ElseIf B Then
                    If Ch = "]"c Then B = False
                ElseIf Ch = """"c Then
                    Q = True
                ElseIf Ch = "["c Then
                    B = True
                ElseIf Ch = "\"c OrElse Ch = "_"c OrElse Ch = "*"c Then
                    I += 1
                ElseIf "dmyhs".IndexOf(Ch) >= 0 Then
                    Return True
                End If
                I += 1
            Loop
            Return False
        End Function

        ' ---- addresses and parts ----

        ''' <summary>Address(RowAbsolute, ColumnAbsolute), e.g. "$A$1", "C$1" (Address(, False)), "B3:B40".</summary>
        Public Function Address(Optional RowAbsolute As Object = Nothing, Optional ColumnAbsolute As Object = Nothing) As String
            Dim RA = RowAbsolute Is Nothing OrElse CBool(RowAbsolute)
            Dim CA = ColumnAbsolute Is Nothing OrElse CBool(ColumnAbsolute)
            Dim One = Function(R As Integer, C As Integer) (If(CA, "$", "") & ColumnLetters(C) & If(RA, "$", "") & R)
            If R1 = R2 AndAlso C1 = C2 Then Return One(R1, C1)
            If WholeColumns Then Return If(CA, "$", "") & ColumnLetters(C1) & ":" & If(CA, "$", "") & ColumnLetters(C2)
            If WholeRows Then Return If(RA, "$", "") & R1 & ":" & If(RA, "$", "") & R2
            Return One(R1, C1) & ":" & One(R2, C2)
        End Function

        Friend Shared Function ColumnLetters(C As Integer) As String
            Dim S = ""
            Do While C > 0
                S = ChrW(AscW("A"c) + (C - 1) Mod 26) & S
                C = (C - 1) \ 26
            Loop
            Return S
        End Function

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, 1, C1, MaxRows, C2)
            End Get
        End Property

        Public Sub [Select]()
            Sheet.X.Select(ExcelCellBase.GetAddress(R1, C1, R2, C2), True)
            Sheet.Book.Active = Sheet
        End Sub

        ''' <summary>Deletes whole columns or whole rows; the cells after them move up or left.</summary>
        Public Sub Delete()
            If WholeColumns Then
                Sheet.TouchColumns()
                Sheet.X.DeleteColumn(C1, C2 - C1 + 1)
            ElseIf WholeRows Then
                Sheet.X.DeleteRow(R1, R2 - R1 + 1)
            Else
                ' Excel's Range.Delete also deletes part of a row or column and shifts the cells.
                ' Here such a range throws NotSupportedException.
                Throw New NotSupportedException("Only whole rows or columns are deleted.")
            End If
        End Sub

        Public Sub Merge()
            XR.Merge = True
        End Sub

        ' ---- formats ----

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                ' For several cells whose formats differ, Excel gives Null; here NumberFormat is
                ' always the first cell's format.
                Return First.Style.Numberformat.Format
            End Get
            Set(value As Object)
                XR.Style.Numberformat.Format = CStr(value)
            End Set
        End Property

        Public WriteOnly Property HorizontalAlignment As Object
            Set(value As Object)
                Select Case CInt(value)
                    Case XlHAlign.xlHAlignCenter : XR.Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
                    Case XlHAlign.xlHAlignLeft : XR.Style.HorizontalAlignment = ExcelHorizontalAlignment.Left
                    Case XlHAlign.xlHAlignGeneral : XR.Style.HorizontalAlignment = ExcelHorizontalAlignment.General
                    ' Excel also takes xlHAlignRight, xlHAlignJustify and the other XlHAlign
                    ' values. Here any value but center, left and general throws
                    ' ArgumentException.
                    Case Else : Throw New ArgumentException("HorizontalAlignment " & CStr(value) & " is not handled.")
                End Select
            End Set
        End Property

        Public WriteOnly Property VerticalAlignment As Object
            Set(value As Object)
                ' Excel also takes top, bottom and the other XlVAlign values. Here any value but
                ' center throws ArgumentException.
                If CInt(value) <> XlVAlign.xlVAlignCenter Then Throw New ArgumentException("VerticalAlignment " & CStr(value) & " is not handled.")
                XR.Style.VerticalAlignment = ExcelVerticalAlignment.Center
            End Set
        End Property

        ''' <summary>Row height in points; on all cells it becomes the sheet's default row height.</summary>
        Public Property RowHeight As Object
            Get
                ' Excel gives Null when the rows' heights differ; here this is always the first
                ' row's height. ColumnWidth likewise reads only the first column.
                Return Sheet.X.Row(R1).Height
            End Get
            Set(value As Object)
                If WholeColumns Then
                    Sheet.X.DefaultRowHeight = CDbl(value)
                Else
                    For R = R1 To R2 : Sheet.X.Row(R).Height = CDbl(value) : Next
                End If
            End Set
        End Property

        ''' <summary>Column width in characters; on all cells it is every column's width.</summary>
        Public Property ColumnWidth As Object
            Get
                Return Sheet.Column(C1).Width
            End Get
            Set(value As Object)
                Dim W = CDbl(value)
                If WholeRows Then
                    Sheet.X.DefaultColWidth = W
                    Dim All = Sheet.SheetColumns()
                    If All IsNot Nothing Then
                        All.Width = W
                    ElseIf Sheet.X.Dimension IsNot Nothing Then
                        For C = 1 To Sheet.X.Dimension.End.Column : Sheet.Column(C).Width = W : Next
                    End If
                Else
                    For C = C1 To C2 : Sheet.Column(C).Width = W : Next
                End If
            End Set
        End Property

        ''' <summary>Fits the columns to the widest value in them.</summary>
        Public Sub AutoFit()
            Dim Last = C2
            If WholeRows Then Last = If(Sheet.X.Dimension Is Nothing, 0, Sheet.X.Dimension.End.Column)
            For C = C1 To Last
                Sheet.Column(C).AutoFit()
            Next
        End Sub
    End Class

    Public Class Font
        Private ReadOnly Owner As Range

        Friend Sub New(Owner As Range)
            Me.Owner = Owner
        End Sub

        ''' <summary>
        ''' Excel's Font.Name, Size and Bold can also be read; here they are write-only.
        ''' </summary>
        Public WriteOnly Property Name As Object
            Set(value As Object)
                Owner.XR.Style.Font.Name = CStr(value)
            End Set
        End Property

        Public WriteOnly Property Size As Object
            Set(value As Object)
                Owner.XR.Style.Font.Size = CSng(value)
            End Set
        End Property

        Public WriteOnly Property Bold As Object
            Set(value As Object)
                Owner.XR.Style.Font.Bold = CBool(value)
            End Set
        End Property
    End Class

    ''' <summary>Interior of a range (its fill) or of a chart series.</summary>
    Public Class Interior
        Private ReadOnly Owner As Range
        Friend Fill As System.Drawing.Color?

        Friend Sub New(Owner As Range)
            Me.Owner = Owner
        End Sub

        ''' <summary>The fill colour, as VB's RGB() gives it (red in the low byte).</summary>
        Public WriteOnly Property Color As Object
            Set(value As Object)
                ' Excel's Interior.Color can also be read; here it is write-only.
                Fill = ToColor(value)
                If Owner Is Nothing Then Return
                Owner.XR.Style.Fill.PatternType = ExcelFillStyle.Solid
                Owner.XR.Style.Fill.BackgroundColor.SetColor(Fill.Value)
            End Set
        End Property

        ''' <summary>An Excel colour number (RGB(): &amp;HBBGGRR).</summary>
        Friend Shared Function ToColor(V As Object) As System.Drawing.Color
            Dim N = CInt(V)
            Return System.Drawing.Color.FromArgb(N And &HFF, (N >> 8) And &HFF, (N >> 16) And &HFF)
        End Function
    End Class

End Namespace
