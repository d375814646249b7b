' Builds a new Excel workbook from the form's data table DT through late-bound COM calls: a "Data"
' worksheet holding one column per checked item in lsParameter, and a stacked-area chart sheet
' whose series point at those cells. Rows 0 through RC of DT are written, IU chooses how each
' row's date is built, and FileName is where the workbook is saved on close. Cancel is shared
' state: it is checked after every row and set by the error handler, and both the normal and
' failing paths end at Finish, which saves, quits Excel and restores the thread culture.
Option Compare Text
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    Public Sub Export()
        On Error GoTo EH
        Dim CultureInfo As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is switched to en-US so the date strings and number-to-text conversions
        ' written into cells use M-d-yyyy order and dot decimals; the saved culture is put back at
        ' Finish.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Dim nWorksheet As Integer = 3
        Dim nSeries As Integer = lsParameter.CheckedItems.Count
        Dim Address As String
        Dim xls As Object = New Excel.Application

        Dim wb As Object = xls.Workbooks.Add
        ' Passing the first worksheet as Before puts the chart sheet ahead of the data sheet.
        Dim ch As Object = wb.Charts.Add(, wb.Worksheets(1))
        With ch
            .Name = "Graph"
            .ChartType = Excel.XlChartType.xlAreaStacked
        End With

        ' Deletion runs from the highest index down so the remaining indexes stay valid; only
        ' worksheet 1 survives.
        I = wb.Worksheets.Count
        Do While I >= 2
            wb.Worksheets(I).Delete()
            I = I - 1
        Loop

        Dim ws1 As Object = wb.Worksheets(1)
        With ws1
            .Name = "Data"
            .Select()
            .Cells.Select()

            With .Cells.Font
                .Name = "Calibri"
            End With
            With .Cells.Font
                .Size = 10
            End With
            .Cells.RowHeight = 14.25
            .Cells.Columns.ColumnWidth = 6.43
            .Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
            With .Rows("1:2")
                .Font.Bold = True
            End With
            With .Rows("1:2")
                .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            End With
            With .Range("A1:A2").Interior
                .Color = RGB(149, 179, 215)
            End With
            ' With the column relative and the row absolute, the address looks like "C$1". For
            ' nSeries = 2 it is column 3, and cutting before the "$" leaves just "C".
            Address = .Cells(1, nSeries + 1).Address(, False)
            Address = Mid(Address, 1, InStr(Address, "$", CompareMethod.Text) - 1)
            With .Range("B1:" & Address & "2").Interior
                .Color = RGB(194, 214, 154)
            End With
            .Columns("A:" & Address).ColumnWidth = 10
            .Cells(3, 1).Select()
            .Cells(1, 1) = lsTimeU.Text
            For I = 0 To nSeries - 1
                .Cells(1, I + 2) = lsParameter.CheckedItems(I)
                .Cells(2, I + 2) = Unit
            Next
            ' Output starts at row 3 because rows 1 and 2 hold the names and units.
            For I = 0 To RC
                Select Case IU
                    Case 0
                        .Cells(nWorksheet, 1) = Format(DT.Rows(I)("Date"), "M-d-yyyy")
                    Case 1
                        .Cells(nWorksheet, 1) = Format(DateSerial(DT.Rows(I)("Year"), DT.Rows(I)("Month"), 1), "M-d-yyyy")
                    Case Else
                        .Cells(nWorksheet, 1) = Format(DateSerial(DT.Rows(I)("Year"), 1, 1), "M-d-yyyy")
                End Select
                For I3 = 0 To nSeries - 1
                    ' DBNull values are skipped, so those cells stay blank.
                    If Not IsDBNull(DT.Rows(I).Item(lsParameter.CheckedItems(I3))) Then
                        .Cells(nWorksheet, I3 + 2) = Replace(Math.Round(DT.Rows(I).Item(lsParameter.CheckedItems(I3)), 4), ",", ".")
                    End If
                Next
                My.Application.DoEvents()
                If Cancel = True Then GoTo Finish
                ' For example, RC = 9 and I = 4 set the bar to 5/10 of its Maximum.
                fMain.rProgress.Value = (I + 1) / (RC + 1) * fMain.rProgress.Maximum
                nWorksheet = nWorksheet + 1
            Next

            ' After the loop, nWorksheet is one past the last written row, hence the decrement.
            ' With RC below 0, no series are created.
            If RC >= 0 Then
                nWorksheet = nWorksheet - 1
                If IU = 1 Then
                    .Range("A3:A" & nWorksheet).NumberFormat = "MMM yyyy"
                ElseIf IU = 2 Then
                    .Range("A3:A" & nWorksheet).NumberFormat = "yyyy"
                End If
                .Range("A3:A" & nWorksheet).HorizontalAlignment = IIf(IU = 1, Excel.XlHAlign.xlHAlignLeft, Excel.XlHAlign.xlHAlignCenter)

                I3 = 1
                For I = 0 To nSeries - 1
                    ' Series indexes are 1-based, so I3 runs one ahead of I.
                    ch.SeriesCollection.NewSeries()
                    ch.SeriesCollection(I3).Name = "=Data!" & ws1.Cells(1, I + 2).Address(False, False)
                    ch.SeriesCollection(I3).Values = "=Data!" & ws1.Cells(3, I + 2).Address(False, False) & ":" & ws1.Cells(nWorksheet, I + 2).Address(False, False)
                    I3 = I3 + 1
                Next
                ' Category values are assigned to the first series only.
                With ch.SeriesCollection(1)
                    .XValues = "=Data!" & ws1.Cells(3, 1).Address(False, False) & ":" & ws1.Cells(nWorksheet, 1).Address(False, False)
                End With

                ch.SetElement(2)
                ch.ChartTitle.Text = Graph.Header.Text
                ch.SetElement(301)
                With ch.Axes(Excel.XlAxisType.xlCategory)
                    .CategoryType = Excel.XlCategoryType.xlTimeScale
                End With
                ch.Axes(Excel.XlAxisType.xlCategory).AxisTitle.Text = lsTimeU.Text
                ch.SetElement(309)
                ch.Axes(Excel.XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels.Item("Y").Text

            End If
        End With

Finish:
        fMain.rProgress.Value = 0
        If wb IsNot Nothing Then wb.Close(True, FileName)
        If xls IsNot Nothing Then xls.Quit()

        ch = Nothing
        ws1 = Nothing
        wb = Nothing
        xls = Nothing
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo
        If Cancel = False Then
            MsgBox("Exporting graph finished.", MsgBoxStyle.Information)
        End If
        Exit Sub
' Setting Cancel suppresses the success message, and the jump to Finish still closes the workbook
' and restores the culture.
EH:     MsgBox(Err.Description)
        Cancel = True
        GoTo Finish
    End Sub

End Class
