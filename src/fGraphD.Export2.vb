' Exports the rows of DT2 to a new Excel workbook through COM interop. It writes station name,
' distance and the selected parameter onto a Data sheet, then plots the written cells as one XY
' scatter series on a chart sheet. Finally it saves the workbook to FileName and quits Excel.
' Normal, cancelled and error paths all end at ExitSub, which restores the thread culture.
Option Compare Text
Imports C1.Win.C1Chart
Imports Microsoft.Office.Interop
Partial Public Class fGraphD
    Inherits System.Windows.Forms.Form

    Public Sub Export2()
        On Error GoTo ERRHAND
        Dim oChart As Object
        Dim CurrentCulture As System.Globalization.CultureInfo

        ' The saved culture is put back at ExitSub, so the temporary en-US setting lasts only for
        ' the export.
        CurrentCulture = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Dim oExcel As Object
        Dim oBook As Object
        Dim oSheet As Object

        oExcel = New Excel.Application
        oBook = oExcel.Workbooks.Add
        oChart = oBook.Charts.Add(, oBook.Worksheets(1))
        oChart.Name = "Graph"
        oChart.ChartType = Excel.XlChartType.xlXYScatterLines
        oChart.HasLegend = False
        I = oBook.Worksheets.Count
        ' Counting down from the last sheet keeps the remaining indices valid while deleting,
        ' leaving only the first worksheet.
        Do While I >= 2
            oBook.Worksheets(I).Delete
            I = I - 1
        Loop
        oSheet = oBook.Worksheets(1)
        oSheet.Name = "Data"
        oSheet.Select()
        oSheet.Cells.Select()
        oSheet.Cells.Font.Name = "Calibri"
        oSheet.Cells.Font.Size = 10
        oSheet.Cells.RowHeight = 14.25
        oSheet.Cells.Columns.ColumnWidth = 6.43
        oSheet.Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
        oSheet.Rows("1:2").Font.Bold = True
        oSheet.Rows("1:2").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        oSheet.Range("A1:B2").Interior.Color = RGB(149, 179, 215)
        oSheet.Range("C1:C2").Interior.Color = RGB(194, 214, 154)
        oSheet.Columns("A").ColumnWidth = 20.71
        oSheet.Columns("B:C").ColumnWidth = 10
        oSheet.Cells(3, 1).Select()
        oSheet.Cells(1, 1) = "Station Name"
        oSheet.Cells(1, 2) = "Distance"
        oSheet.Cells(2, 2) = "miles"
        oSheet.Cells(1, 3) = Parameter
        ' Row 2 holds the units under each header, here the selected node name without its first
        ' three characters.
        oSheet.Cells(2, 3) = Mid(tvP.SelectedNode.Name, 4)
        Dim i3 As Integer
        Dim rowd As DataRow
        ' Data starts below the two header rows, and i3 advances only for written rows. If source
        ' row 1 has no distance, source rows 0 and 2 land on sheet rows 3 and 4.
        i3 = 3
        For I = 0 To RC2
            If IsDBNull(DT2.Rows(I).Item("Distance")) Then Continue For
            rowd = DT2.Rows(I)
            oSheet.Cells(i3, 1) = rowd("StationN")
            ' Values are rounded to four decimals, and any comma becomes a period, so 1,23456 is
            ' written as 1.2346.
            oSheet.Cells(i3, 2) = Replace(Math.Round(rowd.Item("Distance"), 4), ",", ".")
            If Not IsDBNull(DT2.Rows(I).Item(Parameter)) Then
                oSheet.Cells(i3, 3) = Replace(Math.Round(DT2.Rows(I).Item(Parameter), 4), ",", ".")
            End If
            rowd = Nothing
            ' DoEvents lets the UI set Cancel mid-loop.
            My.Application.DoEvents()
            If Cancel Then GoTo ExitSub
            ' For example, I = 4 with RC2 = 9 sets the bar to half its maximum.
            fMain.rProgress.Value = (I + 1) / (RC2 + 1) * fMain.rProgress.Maximum
            i3 = i3 + 1
        Next I

        oChart.SeriesCollection.NewSeries
        Dim oSerie as Object
        oSerie = oChart.SeriesCollection(1)
        oSerie.MarkerStyle = IIf(Me.cViewP.Checked = True, Excel.XlMarkerStyle.xlMarkerStyleCircle, Excel.XlMarkerStyle.xlMarkerStyleNone)
        oSerie.Name = "=Data!" & oSheet.Cells(1, 3).Address(False, False)
        ' i3 - 1 is the last row written, so both ranges cover exactly the exported rows.
        oSerie.XValues = "=Data!" & oSheet.Cells(3, 2).Address(False, False) & ":" & oSheet.Cells(i3 - 1, 2).Address(False, False)
        oSerie.Values = "=Data!" & oSheet.Cells(3, 3).Address(False, False) & ":" & oSheet.Cells(i3 - 1, 3).Address(False, False)
        oSerie = Nothing

        oChart.SetElement(2)
        oChart.ChartTitle.Text = Me.Graph2.Header.Text
        oChart.SetElement(301)
        oChart.Axes(Excel.XlAxisType.xlCategory).AxisTitle.Text = Me.Graph2.ChartLabels("X").Text
        oChart.SetElement(309)
        oChart.Axes(Excel.XlAxisType.xlValue).AxisTitle.Text = Me.Graph2.ChartLabels("Y").Text

ExitSub:
        fMain.rProgress.Value = 0
        ' This saves to FileName even after a cancel or error, keeping any rows already written.
        If oBook IsNot Nothing Then oBook.Close(True, FileName)
        If oExcel IsNot Nothing Then oExcel.Quit
        oChart = Nothing
        oSheet = Nothing
        oBook = Nothing
        oExcel = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = CurrentCulture
        If Not Cancel Then MsgBox("Exporting graph finished.", MsgBoxStyle.Information)
        Exit Sub
ERRHAND:
        MsgBox(Err.Description)
        ' Setting Cancel suppresses the completion message at ExitSub.
        Cancel = True
        GoTo ExitSub
    End Sub

End Class
