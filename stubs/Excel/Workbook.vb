' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): Workbook, its Worksheets and Charts.
' The cells live in an EPPlus package; chart sheets are kept as Chart objects and written into the
' package, in their place among the sheets, when the workbook is saved.
Imports OfficeOpenXml

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Keeps the cells and the sheets read from a file in an EPPlus package, and keeps Items in tab
    ''' order. A new chart sheet is only a Chart object until Close saves the workbook. At that
    ''' point WriteCharts adds each new chart sheet to the package, moves every sheet into the order
    ''' of Items and marks the active sheet as the tab the file opens on. Close then disposes the
    ''' package.
    ''' </summary>
    Public Class Workbook
        Friend ReadOnly Pkg As ExcelPackage
        Friend ReadOnly File As IO.FileInfo
        Friend ReadOnly Owner As Workbooks
        ''' <summary>All sheets in tab order: Worksheet and Chart objects.</summary>
        Friend ReadOnly Items As New List(Of Object)
        Friend Active As Object
        Private ReadOnly _worksheets As Sheets
        Private ReadOnly _charts As Charts

        Friend Sub New(Owner As Workbooks, Pkg As ExcelPackage, File As IO.FileInfo)
            Me.Owner = Owner : Me.Pkg = Pkg : Me.File = File
            _worksheets = New Sheets(Me) : _charts = New Charts(Me)
            For Each WS In Pkg.Workbook.Worksheets
                If TypeOf WS Is ExcelChartsheet Then
                    Items.Add(New Chart(Me, WS.Name) With {.Written = WS})
                Else
                    Items.Add(New Worksheet(Me, WS, False))
                End If
            Next
        End Sub

        ''' <summary>Worksheets (also Worksheets(index or name)): the worksheets, chart sheets not counted.</summary>
        Public ReadOnly Property Worksheets(Optional Index As Object = Nothing) As Object
            Get
                If Index Is Nothing Then Return _worksheets
                Return _worksheets(Index)
            End Get
        End Property

        Public ReadOnly Property Charts As Charts
            Get
                Return _charts
            End Get
        End Property

        ''' <summary>Close(SaveChanges, Filename): with SaveChanges True the workbook is written to
        ''' Filename, or to the file it was opened from.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing)
            Try
                ' When SaveChanges is left out, Excel asks the user whether to save a changed
                ' workbook, but this stub closes without saving. When there is no file name to
                ' save to, Excel asks for one, but this stub throws.
                If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                    WriteCharts()
                    If Filename IsNot Nothing AndAlso CStr(Filename) <> "" Then
                        Pkg.SaveAs(New IO.FileInfo(CStr(Filename)))
                    ElseIf File IsNot Nothing Then
                        Pkg.Save()
                    Else
                        Throw New InvalidOperationException("The workbook has no file name to save to.")
                    End If
                End If
            Finally
                Owner.Open_.Remove(Me)
                Pkg.Dispose()
            End Try
        End Sub

        ' ---- used by the collections ----

        Friend Function WorksheetItems() As List(Of Worksheet)
            Return Items.OfType(Of Worksheet)().ToList()
        End Function

        Friend Function NewWorksheet(Position As Integer) As Worksheet
            Dim WS As New Worksheet(Me, Pkg.Workbook.Worksheets.Add(FreeName("Sheet")), True)
            Items.Insert(Position, WS)
            Return WS
        End Function

        ''' <summary>Where a sheet added with Before / After goes; with neither, before the active sheet.</summary>
        Friend Function Position(Before As Object, After As Object) As Integer
            If Before IsNot Nothing Then Return IndexOf(Before)
            If After IsNot Nothing Then Return IndexOf(After) + 1
            If Active IsNot Nothing AndAlso Items.Contains(Active) Then Return Items.IndexOf(Active)
            Return 0
        End Function

        Private Function IndexOf(Sheet As Object) As Integer
            Dim I = Items.IndexOf(Sheet)
            If I < 0 Then Throw New ArgumentException("The sheet given for Before / After is not in this workbook.")
            Return I
        End Function

        ''' <summary>The first of Prefix1, Prefix2, ... that no sheet has.</summary>
        Friend Function FreeName(Prefix As String) As String
            Dim N = 1
            Do While NameUsed(Prefix & N, Nothing) : N += 1 : Loop
            Return Prefix & N
        End Function

        Friend Function NameUsed(Name As String, Except As Object) As Boolean
            For Each S In Items
                If S IsNot Except AndAlso String.Equals(SheetName(S), Name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Private Shared Function SheetName(S As Object) As String
            If TypeOf S Is Worksheet Then Return DirectCast(S, Worksheet).X.Name
            Return DirectCast(S, Chart).Name
        End Function

        ''' <summary>Excel's rules for a sheet name: 1 to 31 characters, none of : \ / ? * [ ], unique.</summary>
        Friend Sub CheckName(Name As String, Sheet As Object)
            If String.IsNullOrEmpty(Name) OrElse Name.Length > 31 OrElse Name.IndexOfAny(":\/?*[]".ToCharArray()) >= 0 _
               OrElse Name.StartsWith("'") OrElse Name.EndsWith("'") Then
                Throw New ArgumentException("You typed an invalid name for a sheet or chart: " & Name)
            End If
            If NameUsed(Name, Sheet) Then Throw New ArgumentException("That name is already taken: " & Name)
        End Sub

        Friend Sub Remove(Sheet As Object)
            If Items.Count <= 1 Then Throw New InvalidOperationException("A workbook must contain at least one visible sheet.")
            Items.Remove(Sheet)
            If Active Is Sheet Then Active = Nothing
            If TypeOf Sheet Is Worksheet Then
                Pkg.Workbook.Worksheets.Delete(DirectCast(Sheet, Worksheet).X)
            ElseIf DirectCast(Sheet, Chart).Written IsNot Nothing Then
                Pkg.Workbook.Worksheets.Delete(DirectCast(Sheet, Chart).Written)
            End If
        End Sub

        ''' <summary>Writes the new chart sheets into the package and puts all sheets in tab order.</summary>
        Private Sub WriteCharts()
            For Each C In Items.OfType(Of Chart)()
                ' A chart sheet read from a file is not written again, so series, types or titles
                ' set on it after opening do not reach the saved file, unlike in Excel. Only a new
                ' Name is passed on to the package.
                If C.Written Is Nothing Then C.Write(Pkg)
            Next
            For Each S In Items
                Pkg.Workbook.Worksheets.MoveToEnd(SheetName(S))
            Next
            ' The active sheet is the tab the file opens on.
            Dim A = If(Active, Items(0))
            For Each S In Items
                Dim X = If(TypeOf S Is Worksheet, DirectCast(S, Worksheet).X, DirectCast(S, Chart).Written)
                Dim V = TryCast(X.WorksheetXml.GetElementsByTagName("sheetView", MainNs).Item(0), Xml.XmlElement)
                If V IsNot Nothing Then V.SetAttribute("tabSelected", If(S Is A, "1", "0"))
            Next
            Dim BookView = TryCast(Pkg.Workbook.WorkbookXml.GetElementsByTagName("workbookView", MainNs).Item(0), Xml.XmlElement)
            If BookView IsNot Nothing Then BookView.SetAttribute("activeTab", Items.IndexOf(A).ToString())
        End Sub

        Private Const MainNs = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
    End Class

    ''' <summary>Workbook.Worksheets: Count, Item (by number from 1 or by name) and Add(Before, After).</summary>
    Public Class Sheets
        Private ReadOnly Book As Workbook

        Friend Sub New(Book As Workbook)
            Me.Book = Book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Book.WorksheetItems().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim L = Book.WorksheetItems()
                If TypeOf Index Is String Then
                    For Each WS In L
                        If String.Equals(WS.X.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return WS
                    Next
                ElseIf IsNumeric(Index) AndAlso CInt(Index) >= 1 AndAlso CInt(Index) <= L.Count Then
                    Return L(CInt(Index) - 1)
                End If
                Throw New IndexOutOfRangeException("Subscript out of range: no worksheet " & CStr(Index) & ".")
            End Get
        End Property

        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
            Dim WS = Book.NewWorksheet(Book.Position(Before, After))
            Book.Active = WS
            Return WS
        End Function
    End Class

    ''' <summary>Workbook.Charts: Add(Before, After) makes a new chart sheet.</summary>
    Public Class Charts
        Private ReadOnly Book As Workbook

        Friend Sub New(Book As Workbook)
            Me.Book = Book
        End Sub

        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Chart
            Dim C As New Chart(Book, Book.FreeName("Chart"))
            Book.Items.Insert(Book.Position(Before, After), C)
            Book.Active = C
            Return C
        End Function
    End Class

End Namespace
