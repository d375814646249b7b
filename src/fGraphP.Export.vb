' Exports the depth profiles shown on the form to a new Excel workbook. It writes a "Data" sheet
' with one depth column and up to two parameter columns from DT, plus an optional separate
' depth/value pair from DT2, then adds one scatter chart sheet per parameter. Rows are written one
' cell at a time while the message loop is pumped, so Cancel can stop the run, and fMain's
' progress bar is updated as it goes. The normal end, the cancel path and the error handler all
' reach the shared ExportEnded label, which saves or discards the workbook, quits Excel and
' restores the thread culture.
Option Compare Text
Imports Microsoft.Office.Interop

Partial Public Class fGraphP
    Inherits System.Windows.Forms.Form

    Public Sub Export()
        'Declaration
        On Error GoTo Err
        Dim hd As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim iR As Byte
        Dim APP1
        Dim CHT2
        Dim WST, WSG
        ' Any error here, such as no selected node or a node with no parent, jumps to the Err
        ' handler because On Error is already active.
        Dim Title As String = TV.SelectedNode.Parent.Text + ", " + TV.SelectedNode.Text

        ' iR is the column of the third parameter's values. With HasP2 the layout is A depth, B
        ' P(0), C P(1), D blank, E depth, F P(2), so iR=6. Without it the layout is A, B, C blank,
        ' D depth, E value, so iR=5.
        iR = IIf(HasP2, 6, 5)
        Dim iRowD = 3
        Dim iRowPH = 3
        ' The culture is switched for the whole export and restored in the cleanup block,
        ' including after a cancel or an error.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        'Creating excel file
        APP1 = New Excel.Application
        WSG = APP1.Workbooks.Add
        CHT2 = WSG.Charts.Add(, WSG.Worksheets(1))
        CHT2.Name = "Graph (" & lsParameter.Text & ")"
        CHT2.ChartType = Excel.XlChartType.xlXYScatterLines
        CHT2.HasLegend = False

        'Making sure only two sheet is created
        For I = WSG.Worksheets.Count To 2 Step -1
            ' The loop counts down so that deleting a sheet never shifts the index of a sheet not
            ' yet visited. Only worksheet 1 is left, besides the chart sheets.
            WSG.Worksheets(I).Delete()
        Next

        'Data
        WST = WSG.Worksheets(1)
        WST.Name = "Data"
        WST.Select()
        WST.Cells.Select()
        WST.Cells.Font.Name = "Calibri"
        WST.Cells.Font.Size = 10
        WST.Cells.RowHeight = 14.25
        WST.Cells.Columns.ColumnWidth = 6.43
        WST.Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
        WST.Rows("1:2").Font.Bold = True
        WST.Rows("1:2").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        WST.Range("A1:A2").Interior.Color = RGB(149, 179, 215)
        WST.Range("B1:" & IIf(HasP2, "C2", "B2")).Interior.Color = RGB(194, 214, 154)
        WST.Columns("A:" & IIf(HasP2, "C", "B")).ColumnWidth = 10
        ' Chr(iR + 63) is the letter of column iR-1, and Chr(iR + 64) is the letter of column iR.
        ' For iR=6 these are "E" and "F". These headers are colored even when HasP3 is False.
        WST.Range(Chr(iR + 63) & "1:" & Chr(iR + 63) & "2").Interior.Color = RGB(149, 179, 215)
        WST.Range(Chr(iR + 64) & "1:" & Chr(iR + 64) & "2").Interior.Color = RGB(194, 214, 154)
        WST.Columns(Chr(iR + 63) & ":" & Chr(iR + 64)).ColumnWidth = 10

        'Data
        WST.Cells(3, 1).Select()
        WST.Cells(1, 1) = "Depth"
        WST.Cells(2, 1) = "m"

        WST.Cells(1, 2) = P(0)
        WST.Cells(2, 2) = Unit(lsParameter.SelectedIndex)
        If HasP2 Then
            WST.Cells(1, 3) = P(1)
            WST.Cells(2, 3) = Unit(lsParameter2.SelectedIndex)
        End If
        If HasP3 Then
            WST.Cells(1, iR - 1) = "Depth"
            WST.Cells(2, iR - 1) = "m"
            WST.Cells(1, iR) = P(2)
            WST.Cells(2, iR) = lsParameter3.Columns(4).Text
        End If

        'Error Proofing
        I2 = RC + IIf(HasP3, DT2.Rows.Count, 0) + 1

        'Data Table
        For I = 0 To RC
            ' Each value is rounded to 4 places and any comma in its text becomes a point. Depth
            ' is not checked for DBNull, but a null parameter leaves its cell empty.
            WST.Cells(iRowD, 1) = Replace(Math.Round(DT.Rows(I).Item("Depth"), 4), ",", ".")
            If Not IsDBNull(DT.Rows(I).Item(P(0))) Then WST.Cells(iRowD, 2) = Replace(Math.Round(DT.Rows(I).Item(P(0)), 4), ",", ".")
            If HasP2 AndAlso Not IsDBNull(DT.Rows(I).Item(P(1))) Then
                WST.Cells(iRowD, 3) = Replace(Math.Round(DT.Rows(I).Item(P(1)), 4), ",", ".")
            End If

            ' DoEvents lets the form process input, so a cancel request can set Cancel. The check
            ' that follows then skips straight to cleanup, where the workbook is closed unsaved.
            My.Application.DoEvents()
            If Cancel Then GoTo ExportEnded
            fMain.rProgress.Value = (I + 1) / I2 * fMain.rProgress.Maximum
            iRowD += 1
        Next

        If HasP3 Then
            For I = 0 To DT2.Rows.Count - 1
                ' DT2 rows start again at row 3 in their own columns, so their count is
                ' independent of DT's.
                WST.Cells(iRowPH, iR - 1) = Replace(Math.Round(DT2.Rows(I).Item("Depth"), 4), ",", ".")
                If Not IsDBNull(DT2.Rows(I).Item(P(2))) Then WST.Cells(iRowPH, iR) = Replace(Math.Round(DT2.Rows(I).Item(P(2)), 4), ",", ".")

                My.Application.DoEvents()
                If Cancel Then GoTo ExportEnded
                fMain.rProgress.Value = (I + DT.Rows.Count + 1) / I2 * fMain.rProgress.Maximum
                iRowPH += 1
            Next
        End If

        'Chart
        If RC >= 0 Then
            ' A series is added only if the loop wrote at least one row. Values take depth and
            ' XValues take the parameter, so depth runs along the vertical axis. iRowD-1 is the
            ' last row written.
            CHT2.SeriesCollection.NewSeries()
            CHT2.SeriesCollection(1).MarkerStyle = Excel.XlMarkerStyle.xlMarkerStyleCircle
            CHT2.SeriesCollection(1).Values = "=Data!" & WST.Cells(3, 1).Address(False, False) & ":" & WST.Cells(iRowD - 1, 1).Address(False, False)
            CHT2.SeriesCollection(1).XValues = "=Data!" & WST.Cells(3, 2).Address(False, False) & ":" & WST.Cells(iRowD - 1, 2).Address(False, False)
        End If
        CHT2.SetElement(2)
        CHT2.ChartTitle.Text = P(0) & Chr(13) & Title
        CHT2.SetElement(301)
        CHT2.Axes(Excel.XlAxisType.xlCategory).AxisTitle.Text = P(0) & " (" & Unit(lsParameter.SelectedIndex) & ")"
        CHT2.SetElement(309)
        CHT2.Axes(Excel.XlAxisType.xlValue).AxisTitle.Text = "Depth (m)"

        'Second chart
        If HasP2 Then
            ' CHT2 is reused for the new chart. It plots the same depth column A against column C.
            CHT2 = WSG.Charts.Add(, WSG.Worksheets(1))
            CHT2.Name = "Graph (" & P(1) & ")"
            CHT2.ChartType = Excel.XlChartType.xlXYScatterLines
            CHT2.HasLegend = False
            If RC >= 0 Then
                CHT2.SeriesCollection.NewSeries()
                CHT2.SeriesCollection(1).MarkerStyle = Excel.XlMarkerStyle.xlMarkerStyleCircle
                CHT2.SeriesCollection(1).Values = "=Data!" & WST.Cells(3, 1).Address(False, False) & ":" & WST.Cells(iRowD - 1, 1).Address(False, False)
                CHT2.SeriesCollection(1).XValues = "=Data!" & WST.Cells(3, 3).Address(False, False) & ":" & WST.Cells(iRowD - 1, 3).Address(False, False)
            End If
            CHT2.SetElement(2)
            CHT2.ChartTitle.Text = P(1) & Chr(13) & Title
            CHT2.SetElement(301)
            CHT2.Axes(Excel.XlAxisType.xlCategory).AxisTitle.Text = P(1) & " (" & Unit(lsParameter2.SelectedIndex) & ")"
            CHT2.SetElement(309)
            CHT2.Axes(Excel.XlAxisType.xlValue).AxisTitle.Text = "Depth (m)"
        End If

        'Third chart
        If HasP3 Then
            CHT2 = WSG.Charts.Add(, WSG.Worksheets(1))
            CHT2.Name = "Graph (" & P(2) & ")"
            CHT2.ChartType = Excel.XlChartType.xlXYScatterLines
            CHT2.HasLegend = False
            If DT2.Rows.Count > 0 Then
                CHT2.SeriesCollection.NewSeries()
                CHT2.SeriesCollection(1).MarkerStyle = Excel.XlMarkerStyle.xlMarkerStyleCircle
                CHT2.SeriesCollection(1).Values = "=Data!" & WST.Cells(3, iR - 1).Address(False, False) & ":" & WST.Cells(iRowPH - 1, iR - 1).Address(False, False)
                ' This range ends at iRowPH-1, the last DT2 row written.
                CHT2.SeriesCollection(1).XValues = "=Data!" & WST.Cells(3, iR).Address(False, False) & ":" & WST.Cells(iRowPH - 1, iR).Address(False, False)
            End If
            CHT2.SetElement(2)
            CHT2.ChartTitle.Text = P(2) & Chr(13) & Title
            CHT2.SetElement(301)
            CHT2.Axes(Excel.XlAxisType.xlCategory).AxisTitle.Text = P(2) & " (" & lsParameter3.Columns(4).Text & ")"
            CHT2.SetElement(309)
            CHT2.Axes(Excel.XlAxisType.xlValue).AxisTitle.Text = "Depth (m)"
        End If

ExportEnded:
        fMain.rProgress.Value = 0
        If WSG IsNot Nothing Then
            If Cancel Then
                WSG.Close(False)
            Else
                ' The workbook is saved to FileName only when the run was not cancelled.
                WSG.Close(True, FileName)
            End If
        End If
        If APP1 IsNot Nothing Then APP1.Quit()

        System.Threading.Thread.CurrentThread.CurrentCulture = hd
        If Not Cancel Then MsgBox("Exporting graph finished.", MsgBoxStyle.Information)
        Exit Sub
Err:
        MsgBox(Err.Description)
        ' Setting Cancel makes cleanup discard the workbook and skip the success message.
        Cancel = True
        GoTo ExportEnded
    End Sub

End Class
