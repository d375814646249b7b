' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): Application and Workbooks.
' There is no Excel here; workbooks are real .xlsx files read and written through EPPlus 4.5.3.3.
Imports OfficeOpenXml

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>Excel.Application: the workbooks it has open and its worksheet functions.</summary>
    Public Class Application
        Private ReadOnly _workbooks As New Workbooks()
        Private ReadOnly _functions As New WorksheetFunction()

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property WorksheetFunction As WorksheetFunction
            Get
                Return _functions
            End Get
        End Property

        ''' <summary>Ends the session: workbooks still open are closed without saving.</summary>
        Public Sub Quit()
            For Each B In _workbooks.Open_.ToArray()
                B.Close(False)
            Next
        End Sub
    End Class

    ''' <summary>Application.Workbooks: Add makes a new workbook, Open reads an .xlsx file.</summary>
    Public Class Workbooks
        Friend ReadOnly Open_ As New List(Of Workbook)

        ''' <summary>A new workbook with three empty worksheets, Sheet1 to Sheet3, as Excel makes one.</summary>
        Public Function Add() As Workbook
            Dim B As New Workbook(Me, New ExcelPackage(), Nothing)
            For I = 1 To 3
                B.NewWorksheet(B.Items.Count)
            Next
            Open_.Add(B)
            Return B
        End Function

        Public Function Open(Filename As String) As Workbook
            Dim F As New IO.FileInfo(Filename)
            If Not F.Exists Then Throw New IO.FileNotFoundException("'" & Filename & "' could not be found.", Filename)
            Dim B As New Workbook(Me, New ExcelPackage(F), F)
            Open_.Add(B)
            Return B
        End Function
    End Class

End Namespace
