' Exports the form's data table to a new Excel workbook as a "Data" sheet and an XY scatter chart
' with one series per run of consecutive rows that share a time group. IU picks the grouping key:
' date when 0, month and year when 1, year otherwise. Export walks DT rows 0 to RC, writing one
' sheet row per row whose Distance is present, and closes a series whenever the key changes. It
' adds the final series and the titles after the loop. Normal completion, cancellation and errors
' all reach the Finished cleanup, which saves to FileName, quits Excel and restores the thread
' culture.
Option Compare Text

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class fGraphD
   Inherits Form

   Public Sub Export()
      On Error GoTo Err_Export
      Dim objCulture As System.Globalization.CultureInfo
      objCulture = System.Threading.Thread.CurrentThread.CurrentCulture
      Dim objAppExcel As Object
      Dim objBook As Object
      Dim objChart As Object
      Dim objSheetData As Object
      Dim lC As Boolean
      Dim lRecord As Integer = 3
      Dim lGraph As Integer = 3
      Dim lMonth As Byte
      Dim lYear As Integer
      Dim lDate As Date
      Dim rR As DataRow
      ' The en-US culture keeps numbers and dates passed to Excel in one format; the original
      ' culture is put back in the cleanup.
      System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
      objAppExcel = New Excel.Application
      objBook = objAppExcel.Workbooks.Add
      objChart = objBook.Charts.Add(, objBook.Worksheets(1))
      objChart.Name = "Graph"
      objChart.ChartType = Microsoft.Office.Interop.Excel.XlChartType.xlXYScatterLines
      ' Deletes every worksheet except the first, counting down because each deletion shifts the
      ' indexes of later sheets.
      I = objBook.Worksheets.Count
      While I >= 2
         objBook.Worksheets(I).Delete()
         I -= 1
      End While
      objSheetData = objBook.Worksheets(1)
      objSheetData.Name = "Data"
      objSheetData.Select()
      objSheetData.Cells.Select()
      objSheetData.Cells.Font.Name = "Calibri"
      objSheetData.Cells.Font.Size = 10
      objSheetData.Cells.RowHeight = 14.25
      objSheetData.Cells.Columns.ColumnWidth = 6.43
      objSheetData.Cells.VerticalAlignment = XlVAlign.xlVAlignCenter
      objSheetData.Rows("1:2").Font.Bold = True
      objSheetData.Rows("1:2").HorizontalAlignment = XlHAlign.xlHAlignCenter
      objSheetData.Range("A1:C2").Interior.Color = RGB(149, 179, 215)
      objSheetData.Range("D1:D2").Interior.Color = RGB(194, 214, 154)
      objSheetData.Columns("A:D").ColumnWidth = 10
      objSheetData.Columns("B").ColumnWidth = 20.71
      objSheetData.Cells(3, 1).Select()
      objSheetData.Cells(1, 1) = lsTimeU.Text
      objSheetData.Cells(1, 2) = "Station Name"
      objSheetData.Cells(1, 3) = "Distance"
      objSheetData.Cells(2, 3) = "miles"
      objSheetData.Cells(1, 4) = Parameter
      objSheetData.Cells(2, 4) = Mid(tvP.SelectedNode.Name, 4)
      I2 = 1
      ' RC is the last row index, so a negative value means no rows. The tracking values are
      ' seeded from row 0 so that the first written row does not count as a group change.
      If RC >= 0 Then
         lYear = DT.Rows(0).Item("Year")
         If IU = 0 Then
            lDate = DT.Rows(0).Item("Date")
         ElseIf IU = 1 Then
            lMonth = DT.Rows(0).Item("Month")
         End If
      End If
      ' Rows with a null Distance are skipped without advancing lRecord, so sheet rows stay
      ' contiguous.
      For I = 0 To RC
         If IsDBNull(DT.Rows(I).Item("Distance")) Then Continue For
         rR = DT.Rows(I)
         If IU = 0 Then
            ' lC is True when this row starts a new group. The series added below then covers only
            ' the previous group's rows.
            lC = (lDate <> rR.Item("Date"))
            If lC Then
               lDate = rR.Item("Date")
            End If
            objSheetData.Cells(lRecord, 1) = Format(lDate, "M-d-yyyy")
         ElseIf IU = 1 Then
            lC = ((lMonth <> rR.Item("Month")) Or (lYear <> rR.Item("Year")))
            If lC Then
               lMonth = rR.Item("Month")
               lYear = rR.Item("Year")
            End If
            ' The leading apostrophe makes Excel store the label as text instead of converting it
            ' to a date.
            objSheetData.Cells(lRecord, 1) = "'" & MonthName(rR.Item("Month"), True) & " " & rR.Item("Year")
         Else
            lC = (lYear <> rR.Item("Year"))
            If lC Then
               lYear = rR.Item("Year")
            End If
            objSheetData.Cells(lRecord, 1) = rR.Item("Year")
         End If
         objSheetData.Cells(lRecord, 2) = rR.Item("StationN")
         ' The value is rounded to 4 decimals, and any comma is replaced so the cell receives a
         ' period decimal separator.
         objSheetData.Cells(lRecord, 3) = Replace(Math.Round(rR.Item("Distance"), 4), ",", ".")
         ' A null parameter value leaves the column D cell empty.
         If Not IsDBNull(DT.Rows(I).Item(Parameter)) Then objSheetData.Cells(lRecord, 4) = Replace(Math.Round(DT.Rows(I).Item(Parameter), 4), ",", ".")
         rR = Nothing
         ' Worked example: sheet rows 3 and 4 hold date A and row 5 holds date B. At row 5 a
         ' series is named from A3 and uses C3:C4 against D3:D4. lGraph then becomes 5.
         If lC Then
            objChart.SeriesCollection.NewSeries()
            With objChart.SeriesCollection(I2)
               .MarkerStyle = XlMarkerStyle.xlMarkerStyleCircle
               .Name = "=Data!" & objSheetData.Cells(lGraph, 1).Address(False, False)
               .XValues = "=Data!" & objSheetData.Cells(lGraph, 3).Address(False, False) & ":" & objSheetData.Cells(lRecord - 1, 3).Address(False, False)
               .Values = "=Data!" & objSheetData.Cells(lGraph, 4).Address(False, False) & ":" & objSheetData.Cells(lRecord - 1, 4).Address(False, False)
            End With
            lGraph = lRecord
            I2 += 1
         End If
         ' DoEvents lets the UI set Cancel while the loop is running.
         My.Application.DoEvents()
         If Cancel Then GoTo Finished
         ' Worked example: with RC = 9 and I = 4, the bar is set to 5/10 of its Maximum.
         fMain.rProgress.Value = (I + 1) / (RC + 1) * fMain.rProgress.Maximum
         lRecord += 1
      Next I
      ' Adds the last group's series, which no key change closed inside the loop.
      If RC >= 0 Then
         objChart.SeriesCollection.NewSeries()
         With objChart.SeriesCollection(I2)
            .MarkerStyle = XlMarkerStyle.xlMarkerStyleCircle
            .Name = "=Data!" & objSheetData.Cells(lGraph, 1).Address(False, False)
            .XValues = "=Data!" & objSheetData.Cells(lGraph, 3).Address(False, False) & ":" & objSheetData.Cells(lRecord - 1, 3).Address(False, False)
            .Values = "=Data!" & objSheetData.Cells(lGraph, 4).Address(False, False) & ":" & objSheetData.Cells(lRecord - 1, 4).Address(False, False)
         End With
         lGraph = lRecord
         I2 += 1
      End If
      objChart.SetElement(2)
      objChart.ChartTitle.Text = Graph.Header.Text
      objChart.SetElement(301)
      objChart.Axes(XlAxisType.xlCategory).AxisTitle.Text = Graph.ChartLabels("X").Text
      objChart.SetElement(309)
      objChart.Axes(XlAxisType.xlValue).AxisTitle.Text = Graph.ChartLabels("Y").Text
' The workbook is saved to FileName even after a cancel or an error, so a partial export is still
' written.
Finished:
      fMain.rProgress.Value = 0
      If objBook IsNot Nothing Then objBook.Close(True, FileName)
      If objAppExcel IsNot Nothing Then objAppExcel.Quit()
      objChart = Nothing
      objSheetData = Nothing
      objBook = Nothing
      objAppExcel = Nothing
      System.Threading.Thread.CurrentThread.CurrentCulture = objCulture
      If Not Cancel Then
         MsgBox("Exporting graph finished.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
      End If
      Exit Sub
' Shows the error text, then sets Cancel so the finish message is not shown, and runs the same
' cleanup.
Err_Export:
      MsgBox(Err.Description)
      Cancel = True
      GoTo Finished
   End Sub
End Class
