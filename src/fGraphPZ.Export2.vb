' Exports the checked parameters of this form to a new Excel workbook with a "Data" worksheet and
' a "Graph" chart sheet, then saves it under FileName. Export2 writes a two-row header, then fills
' rows either from DT over rows 0 to RC (when i2 is 0 and RC is above 0) or as one row from the
' first row of DTP. Raw values go to columns 2 to n+1 and their percentage shares to n+2 to 2n+1,
' and the chart series point at those cells by address. Progress goes to fMain.rProgress and
' Cancel is checked after each step. Both normal and failing runs end at L0, which saves, quits
' Excel and restores the culture.
Option Compare Text

Imports Microsoft.Office.Interop

Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    Sub Export2()
        ' Any failure jumps to L1, which reports it, sets Cancel and still runs the L0 cleanup.
        On Error GoTo L1

        Dim Sheet3, XLApplication As Object
        ' Kept so L0 can put the caller's culture back.
        Dim cs As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim n As Integer, i2 As Byte
        ' Data starts at row 3 because rows 1 and 2 hold parameter names and units.
        Dim iRow As Integer = 3
        Dim Total As Double

        n = lsParameter.CheckedItems.Count
        i2 = lsPercentage.SelectedIndex

        'set culture info to English - will use "." as separator for decimal numbers
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")

        Dim XLColumn As String
        Dim XLBook, XLSheet As Object
        XLApplication = New Excel.Application
        XLBook = XLApplication.Workbooks.Add
        ' The chart sheet is added after the first worksheet. Chart sheets are not in Worksheets,
        ' so the loop below deletes only the extra worksheets.
        Sheet3 = XLBook.Charts.Add(, XLBook.Worksheets(1))

        Sheet3.Name = "Graph"
        Sheet3.ChartType = IIf(i2 = 1, Excel.XlChartType.xlPie, Excel.XlChartType.xlAreaStacked100)

        ' Deleting from the end keeps the indexes of sheets not yet visited valid.
        For I = XLBook.Worksheets.Count To 2 Step -1
            XLBook.Worksheets(I).Delete()
        Next

        XLSheet = XLBook.Worksheets(1)
        XLSheet.Name = "Data"
        XLSheet.Select()
        XLSheet.Cells.Select()
        XLSheet.Cells.Font.Name = "Calibri"
        XLSheet.Cells.Font.Size = 10
        XLSheet.Cells.RowHeight = 14.25
        XLSheet.Cells.Columns.ColumnWidth = 6.43
        XLSheet.Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
        XLSheet.Rows("1:2").Font.Bold = True
        XLSheet.Rows("1:2").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

        XLSheet.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
        ' With the row absolute and the column relative, n = 3 gives column 7 as "G$1", and the
        ' text before "$" leaves "G".
        XLColumn = XLSheet.Cells(1, n * 2 + 1).Address(, False)
        XLColumn = Mid(XLColumn, 1, InStr(XLColumn, "$") - 1)
        XLSheet.Range("B1:" & XLColumn & "2").Interior.Color = RGB(194, 214, 154)

        XLSheet.Columns("A:" & XLColumn).ColumnWidth = 10

        XLSheet.Cells(3, 1).Select()
        XLSheet.Cells(1, 1) = IIf(i2 = 0, lsTimeU.Text, "Time Unit")

        'header line
        For I = 0 To n - 1
            ' For n = 2, values go to B and C under their units, and percentages go to D and E
            ' under "%".
            XLSheet.Cells(1, I + 2) = lsParameter.CheckedItems(I)
            XLSheet.Cells(2, I + 2) = Unit
            XLSheet.Cells(1, n + I + 2) = lsParameter.CheckedItems(I)
            XLSheet.Cells(2, n + I + 2) = "%"
        Next

        If i2 = 0 And RC > 0 Then
            For I = 0 To RC
                'write X values - date
                If IU = 0 Then
                    XLSheet.Cells(iRow, 1) = Format(DT.Rows(I)("Date"), "M-d-yyyy")
                ElseIf IU = 1 Then
                    XLSheet.Cells(iRow, 1) = Format(DateSerial(DT.Rows(I)("Year"), DT.Rows(I)("Month"), 1), "M-d-yyyy")
                Else
                    XLSheet.Cells(iRow, 1) = Format(DateSerial(DT.Rows(I)("Year"), 1, 1), "M-d-yyyy")
                End If

                ' DBNull cells stay blank. A percentage is the value over "~Total_" times 100, so
                ' 25 of 200 gives 12.5.
                For I3 = 0 To n - 1
                    'this part average value 
                    If Not IsDBNull(DT.Rows(I)(lsParameter.CheckedItems(I3))) Then XLSheet.Cells(iRow, I3 + 2) = Replace(Math.Round(DT.Rows(I)(lsParameter.CheckedItems(I3)), 4), ",", ".")
                    'this part percentage
                    If Not IsDBNull(DT.Rows(I)(lsParameter.CheckedItems(I3))) Then XLSheet.Cells(iRow, n + I3 + 2) = Replace(Math.Round(DT.Rows(I)(lsParameter.CheckedItems(I3)) / DT.Rows(I)("~Total_") * 100, 2), ",", ".")
                Next

                ' DoEvents lets Cancel change during the loop. With RC = 9 and I = 4, progress is
                ' 5/10 of Maximum.
                My.Application.DoEvents()
                If Cancel = True Then GoTo L0
                fMain.rProgress.Value = (I + 1) / (RC + 1) * fMain.rProgress.Maximum

                iRow = iRow + 1
            Next

            ' The loop leaves iRow one past the last row written. With RC = 9, rows 3 to 12 are
            ' filled and iRow becomes 12.
            iRow = iRow - 1

            If IU = 1 Then
                XLSheet.Range("A3:A" & iRow).NumberFormat = "MMM yyyy"
            ElseIf IU = 2 Then
                XLSheet.Range("A3:A" & iRow).NumberFormat = "yyyy"
            End If
            XLSheet.Range("A3:A" & iRow).HorizontalAlignment = IIf(IU = 1, Excel.XlHAlign.xlHAlignLeft, Excel.XlHAlign.xlHAlignCenter)

            'for the first n series .. all data
            I3 = 1
            ' One series per parameter, using only the raw value columns and named from row 1.
            For I = 0 To n - 1
                Sheet3.SeriesCollection().NewSeries
                Sheet3.SeriesCollection(I3).Name = "=Data!" & XLSheet.Cells(1, I + 2).Address(False, False)
                Sheet3.SeriesCollection(I3).Values = "=Data!" & XLSheet.Cells(3, I + 2).Address(False, False) & ":" & XLSheet.Cells(iRow, I + 2).Address(False, False)
                I3 = I3 + 1
            Next

            ' Only series 1 gets XValues, and the category axis uses them for all series.
            Sheet3.SeriesCollection(1).XValues = "=Data!" & XLSheet.Cells(3, 1).Address(False, False) & ":" & XLSheet.Cells(iRow, 1).Address(False, False)
            Sheet3.SetElement(301)
            Sheet3.Axes(Excel.XlAxisType.xlCategory).CategoryType = Excel.XlCategoryType.xlTimeScale
            Sheet3.Axes(Excel.XlAxisType.xlCategory).AxisTitle.Text = lsTimeU.Text
            Sheet3.SetElement(309)
            Sheet3.Axes(Excel.XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels("Y").Text
        Else
            ' Single-row case: Total sums the non-null values, so with 30 and 10 the shares are 75
            ' and 25.
            XLSheet.Cells(3, 1) = D
            'total first
            For I3 = 0 To n - 1
                If Not IsDBNull(DTP.Rows(0)(lsParameter.CheckedItems(I3))) Then Total = Total + DTP.Rows(0)(lsParameter.CheckedItems(I3))
            Next

            'this part average value 
            For I3 = 0 To n - 1
                If Not IsDBNull(DTP.Rows(0)(lsParameter.CheckedItems(I3))) Then XLSheet.Cells(iRow, I3 + 2) = Replace(Math.Round(DTP.Rows(0)(lsParameter.CheckedItems(I3)), 4), ",", ".")
                If Not IsDBNull(DTP.Rows(0)(lsParameter.CheckedItems(I3))) Then XLSheet.Cells(iRow, n + I3 + 2) = Replace(Math.Round(DTP.Rows(0)(lsParameter.CheckedItems(I3)) / Total * 100, 2), ",", ".")

                My.Application.DoEvents()
                If Cancel = True Then GoTo L0
                fMain.rProgress.Value = (I3 + 1) / n * fMain.rProgress.Maximum
            Next

            ' For a pie chart (i2 = 1), one series takes names from row 1 and values from row 3.
            ' With n = 3 these are B1:D1 and B3:D3.
            If i2 = 1 Then
                Sheet3.SeriesCollection().NewSeries
                Sheet3.SeriesCollection(1).XValues = "=Data!" & XLSheet.Cells(1, 2).Address(False, False) & ":" & XLSheet.Cells(1, n + 1).Address(False, False)
                Sheet3.SeriesCollection(1).Values = "=Data!" & XLSheet.Cells(3, 2).Address(False, False) & ":" & XLSheet.Cells(3, n + 1).Address(False, False)
            Else
                'for the first n series .. all data
                I3 = 1
                ' Otherwise each parameter becomes its own series over its single row-3 cell.
                For I = 0 To n - 1
                    Sheet3.SeriesCollection().NewSeries
                    Sheet3.SeriesCollection(I3).Name = "=Data!" & XLSheet.Cells(1, I + 2).Address(False, False)
                    Sheet3.SeriesCollection(I3).Values = "=Data!" & XLSheet.Cells(3, I + 2).Address(False, False) & ", Data!" & XLSheet.Cells(3, I + 2).Address(False, False)
                    I3 = I3 + 1
                Next
                Sheet3.SetElement(350)
            End If
        End If

        Sheet3.SetElement(2)
        ' D is added on a second line except in the time-series case.
        Sheet3.ChartTitle.Text = Graph.Header.Text & IIf(i2 = 0 And RC > 0, "", vbCr & D)

L0:
        fMain.rProgress.Value = 0
        ' Close with True saves the workbook to FileName before Excel quits and the references are
        ' dropped.
        If XLBook IsNot Nothing Then XLBook.Close(True, FileName)

        If XLApplication IsNot Nothing Then XLApplication.Quit()
        Sheet3 = Nothing
        XLSheet = Nothing
        XLBook = Nothing
        XLApplication = Nothing

        Threading.Thread.CurrentThread.CurrentCulture = cs

        ' An error sets Cancel, so a failed run shows only its error message.
        If Not Cancel Then MsgBox("Exporting graph finished.", MsgBoxStyle.Information)

        Exit Sub

L1:
        MsgBox(Err.Description)
        Cancel = True
        GoTo L0

    End Sub

End Class
