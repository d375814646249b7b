Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports C1.Win.C1Chart
Imports C1.Win.C1Input
Imports C1.Win.C1Ribbon
Imports C1.Win.C1TrueDBGrid
Imports Microsoft.VisualBasic.PowerPacks

''' <summary>
''' Shared helpers for the program's forms. They fill C1 combo boxes and tree views from database
''' queries, and run statements through whichever of three adapters DBType selects: ConnectionOpen,
''' then ExecuteQuery, then ConnectionClose, as SaveColor does. They also lay out C1 charts:
''' time-axis labels, the regression equation, Y range, series colour and saving as JPG. SaveGraph
''' and Dialog_FileOk pass the chosen path through the shared FileName, and Enable resets the Cancel
''' flag that ViewSatellite's wait loop polls. The module fields I, I2 and I3 are loop counters
''' shared by most methods, so none of them may be changed from inside another method's loop.
''' </summary>
Module mProcedure
    Private I, I2, I3 As Integer

    Public Sub AddGroup(lsGroup As C1.Win.C1List.C1Combo)
        Dim DT As New DataTable

        ' The WHERE text closes a parenthesis that QLen has to open. Only rows passing that "> 0"
        ' test are kept, sorted by group.
        GetData(DT, QSQL2("SELECT DISTINCT [Group] FROM Station WHERE" & QLen & "[Group]) > 0 ORDER BY [Group]"), True)

        ' Items are appended without clearing the combo, so a second call lists every group twice.
        For I = 0 To DT.Rows.Count - 1
            lsGroup.AddItem(CStr(DT.Rows(I)("Group")))
        Next
        DT.Dispose()
    End Sub

    Public Sub AddLine(lsLine As C1.Win.C1List.C1Combo)
        lsLine.AddItem("Straight")
        lsLine.AddItem("Curve")
        ' Index 0 (Straight) is the default.
        lsLine.SelectedIndex = 0
    End Sub

    Public Sub AddStratification(lsStratification As C1.Win.C1List.C1Combo)
        lsStratification.AddItem("Epilimnion")
        lsStratification.AddItem("Metalimnion")
        lsStratification.AddItem("Hypolimnion")
        lsStratification.AddItem("Isothermal")
        lsStratification.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The indices are Date 0, Month 1, Year 2 and Decade 3 when both flags are True. ViewTime and
    ''' ViewTime2 read SelectedIndex by those numbers, so leaving out Year moves Decade down to
    ''' index 2.
    ''' </summary>
    Public Sub AddTimeLabel(lsTimeI As C1.Win.C1List.C1Combo, Optional Y As Boolean = True, Optional D As Boolean = True)
        lsTimeI.AddItem("Date")
        lsTimeI.AddItem("Month")
        If Y Then lsTimeI.AddItem("Year")
        If D Then lsTimeI.AddItem("Decade")
        ' Selects Year when it was added, otherwise Month.
        lsTimeI.SelectedIndex = CInt(IIf(Y, 2, 1))
    End Sub

    ''' <summary>
    ''' The order is Date, Month, Year. ViewTime and ViewTime2 compare this index with lsTimeI's
    ''' index, which matches unit numbers 0, 1, 2 only when D is True.
    ''' </summary>
    Public Sub AddTimeUnit(lsTimeU As C1.Win.C1List.C1Combo, Optional D As Boolean = True, Optional Y As Boolean = True)
        If D Then lsTimeU.AddItem("Date")
        lsTimeU.AddItem("Month")
        If Y Then lsTimeU.AddItem("Year")
        ' Index 1 (Month) when both ends are present. Otherwise index 0, which is Month when D is
        ' False and Date when only Y is False.
        lsTimeU.SelectedIndex = CInt(IIf(D And Y, 1, 0))
    End Sub

    ''' <summary>
    ''' Opens a full colour dialog preset to the series' current fill. On acceptance it recolours
    ''' both fill and symbol, and copies the colour back through ParameterC so the caller can store
    ''' it, for example with SaveColor.
    ''' </summary>
    Public Sub ChangeColor(Graph As C1Chart, ByRef ParameterC As Color, Optional Series As Integer = 0)
        Dim C As New ColorDialog

        C.FullOpen = True

        With Graph.ChartGroups(0).ChartData(Series)
            C.Color = .FillStyle.Color1

            ' Any result other than Cancel counts as acceptance.
            If C.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                If Not IsNothing(ParameterC) Then ParameterC = C.Color

                .FillStyle.Color1 = C.Color
                .SymbolStyle.Color = C.Color
            End If
        End With

        C.Dispose()
    End Sub

    ''' <summary>
    ''' DBType 0 uses DBA, 1 uses DBAS and any other value DBAO. This must match the adapter
    ''' ExecuteQuery used, since both go through the same SelectCommand.Connection.
    ''' </summary>
    Public Sub ConnectionClose()
        If DBType = 0 Then
            DBA.SelectCommand.Connection.Close()
        ElseIf DBType = 1 Then
            DBAS.SelectCommand.Connection.Close()
        Else
            DBAO.SelectCommand.Connection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Must run before ExecuteQuery, which never opens the connection itself. Pair it with
    ''' ConnectionClose.
    ''' </summary>
    Public Sub ConnectionOpen()
        If DBType = 0 Then
            DBA.SelectCommand.Connection.Open()
        ElseIf DBType = 1 Then
            DBAS.SelectCommand.Connection.Open()
        Else
            DBAO.SelectCommand.Connection.Open()
        End If
    End Sub

    ''' <summary>
    ''' Stands in for the dialog's own overwrite prompt, which SaveGraph turns off. Answering No
    ''' sets e.Cancel, so the dialog stays open and FileName keeps its earlier value. sender is
    ''' late-bound, so it must expose FileName.
    ''' </summary>
    Public Sub Dialog_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If File.Exists(sender.FileName) Then e.Cancel = (MsgBox("File already exists." & vbNewLine & "Do you want to replace existing file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No)

        ' SaveGraph reads this shared FileName after ShowDialog returns. An empty value there
        ' means nothing was chosen.
        If Not e.Cancel Then FileName = sender.FileName
    End Sub

    ''' <summary>
    ''' Flag True is the idle state: the status shows the active database and the progress controls
    ''' are hidden. Flag False shows Title, with the Esc hint only when Title is not empty, and
    ''' reveals the progress bar. Every call resets progress to 0 and clears Cancel.
    ''' </summary>
    Public Sub Enable(Flag As Boolean, Optional Title As String = "")
        With fMain
            .lStatus.Text = CStr(IIf(Flag, "Active Database: " & DBFile, Title & IIf(Title = "", "", "... (press Esc to cancel)")))
            .lStatus.SmallImage = CType(IIf(Flag, .rMenu.SmallImage, Nothing), Image)

            .rProgressL1.Visible = Not Flag
            .rProgressL2.Visible = Not Flag
            .rProgress.Visible = Not Flag

            ' Lets the status bar and progress controls repaint before the caller's long work
            ' blocks the UI thread.
            My.Application.DoEvents()

            .rProgress.Value = 0

            ' Cleared on every call so an Esc pressed during an earlier operation does not abort
            ' the next one. ViewSatellite's wait loop polls this flag.
            Cancel = False
        End With
    End Sub

    Public Sub ExecuteQuery(CT As String, ParamArray P() As Object)
        Dim I As Integer

        ' P holds the values of the ? placeholders of CT, in order.
        If DBType = 0 Then
            DBA.SelectCommand.CommandText = CT
            ' The command object is shared, so the previous call's parameters must be dropped. For
            ' type 0 the ? marks stay in the text and bind by position.
            DBA.SelectCommand.Parameters.Clear()
            For I = 0 To UBound(P) : DBA.SelectCommand.Parameters.AddWithValue("P" & I, P(I)) : Next

            DBA.SelectCommand.ExecuteNonQuery()
        ElseIf DBType = 1 Then
            ' The rewrites are plain text and need the exact spacing shown. "=True" written
            ' without a space is left unchanged.
            CT = Replace(CT, "DELETE * FROM", "DELETE FROM")
            CT = Replace(CT, "= True", "= 1")
            CT = Replace(CT, "= False", "= 0")
            DBAS.SelectCommand.Parameters.Clear()
            ' Replace with start 1 and count 1 changes only the first remaining ?, so the nth ?
            ' becomes @P(n-1). A ? inside a string literal would also be renamed.
            For I = 0 To UBound(P) : CT = Replace(CT, "?", "@P" & I, 1, 1) : DBAS.SelectCommand.Parameters.AddWithValue("@P" & I, P(I)) : Next

            DBAS.SelectCommand.CommandText = CT

            DBAS.SelectCommand.ExecuteNonQuery()
        Else
            CT = Replace(CT, "DELETE * FROM", "DELETE FROM")
            CT = Replace(CT, "= True", "= 1")
            CT = Replace(CT, "= False", "= 0")
            DBAO.SelectCommand.Parameters.Clear()
            ' The text gets ":P" plus the index, while the parameter itself is added under "P"
            ' plus the index.
            For I = 0 To UBound(P) : CT = Replace(CT, "?", ":P" & I, 1, 1) : DBAO.SelectCommand.Parameters.Add("P" & I, P(I)) : Next

            DBAO.SelectCommand.CommandText = CT

            DBAO.SelectCommand.ExecuteNonQuery()
        End If
    End Sub

    ' The start of the period of a row of DateF1(IU): its date, month or year (IU 0, 1, 2).
    Public Function RowDate(R As DataRow, IU As Integer) As Date
        ' Only IU 0 reads the Date column. Any other IU needs Year and Month columns. For Year
        ' 2010 and Month 7, IU 1 gives 1 Jul 2010, and IU 2 or any other value gives 1 Jan 2010.
        If IU = 0 Then Return CDate(R("Date"))

        If IU = 1 Then Return DateSerial(CInt(R("Year")), CInt(R("Month")), 1)

        Return DateSerial(CInt(R("Year")), 1, 1)
    End Function

    Public Sub SaveColor(CategoryID As Integer, Parameter As String, ParameterC As Color)
        ' ExecuteQuery needs the connection open beforehand.
        ConnectionOpen()

        ' The colour is stored as its signed ARGB integer, so Color.Red is saved as -65536. The
        ' name is embedded in double quotes and passed through QSQL. No P values are given, so no
        ' parameters are bound.
        ExecuteQuery("UPDATE CategoryD SET Color = " & ParameterC.ToArgb & " WHERE CategoryID = " & CategoryID & QSQL(" AND Name = """ & Parameter & """"))

        ConnectionClose()
    End Sub

    Public Sub SaveGraph(Graph As C1Chart)
        ' Cleared first so that closing the dialog without a valid choice leaves it empty and the
        ' check below exits.
        FileName = ""

        Dim F As New SaveFileDialog

        ' Dialog_FileOk does the overwrite check and sets FileName.
        AddHandler F.FileOk, AddressOf Dialog_FileOk

        F.Filter = "JPG Files (*.jpg)|*.JPG"
        F.Title = "Save Graph As Image"
        ' The chart header is the suggested file name.
        F.FileName = Graph.Header.Text
        ' Turned off because Dialog_FileOk asks its own replace question, which avoids two
        ' prompts.
        F.OverwritePrompt = False

        F.ShowDialog()
        F.Dispose()

        If FileName = "" Then Exit Sub

        ' The user already confirmed replacing, so the old file is removed before SaveImage writes
        ' the new one.
        If File.Exists(FileName) Then File.Delete(FileName)

        Graph.SaveImage(FileName, Imaging.ImageFormat.Jpeg)

        ' Reset so a later dialog cannot pick up this path.
        FileName = ""
    End Sub

    ''' <summary>
    ''' Copies the area of G1 under sMap, one pixel wider and taller than the shape, into a new
    ''' bitmap through device contexts. It saves that as Satellite.JPG under ADPath. It disposes G1,
    ''' which the caller owns, so the caller must not use it afterwards.
    ''' </summary>
    Public Sub SaveSatellite(sMap As RectangleShape, G1 As Graphics)
        ' Built from G1 so the bitmap takes G1's resolution.
        Dim B1 As Bitmap = New Bitmap(sMap.Width + 1, sMap.Height + 1, G1)
        Dim P1 As IntPtr, P2 As IntPtr
        Dim G2 As Graphics = Graphics.FromImage(B1)

        P1 = G1.GetHdc
        P2 = G2.GetHdc

        ' The source starts at the shape's Left and Top and lands at 0,0 in the bitmap.
        BitBlt(P2, 0, 0, sMap.Width + 1, sMap.Height + 1, P1, sMap.Left, sMap.Top, &HCC0020)

        ' Both device contexts have to be released before the Graphics objects are used again or
        ' disposed.
        G1.ReleaseHdc(P1)
        G2.ReleaseHdc(P2)

        B1.Save(ADPath & "Satellite.JPG", Imaging.ImageFormat.Jpeg)

        ' Disposes the Graphics passed in by the caller.
        G1.Dispose()
        G2.Dispose()
        B1.Dispose()
    End Sub

    ''' <summary>Where a report's 500-point map box starts: at Top, or at 75 on a new page when the box would run past
    ''' the bottom of the page.</summary>
    Public Function MapTop(PDF As C1.C1Pdf.C1PdfDocument, Top As Single) As Single
        ' With a PageRectangle.Bottom of 792, Top 300 gives 800, which is past 792, so a new page
        ' starts and the box is placed at 75. Top 250 gives 750 and is kept.
        If Top + 500 > PDF.PageRectangle.Bottom Then PDF.NewPage() : Return 75
        Return Top
    End Function

    ''' <summary>
    ''' Stretches the chart frame to the form, leaving 15 px on the right and 44 below. It sizes the
    ''' tree view and filter panel to the frame and puts the buttons in one row 9 px above the
    ''' bottom. bExport, bChangeColor and bSaveColor may be Nothing. Example: Width 1000 and frame
    ''' Left 250 give a frame width of 735.
    ''' </summary>
    Public Sub SetGraph(Width As Integer, Height As Integer, sGraph As RectangleShape, Graph As C1Chart, _
        sTV As RectangleShape, TV As TreeView, pFilter As Panel, bView As C1Button, bExport As C1Button, bSaveGraph As C1Button, bChangeColor As C1Button, bSaveColor As C1Button, bClose As C1Button)
        With sGraph
            .Width = Width - .Left - 15
            .Height = Height - .Top - 44

            ' The chart is one pixel larger than the frame in each direction.
            Graph.Width = .Width + 1
            Graph.Height = .Height + 1

            ' Keeps the X-axis title 19 px above the bottom of the frame.
            Graph.ChartLabels("X").AttachMethodData.Y = .Height - 19

            ' The tree view ends where the filter panel begins, and both stay inside the frame's
            ' height.
            sTV.Height = .Height - sTV.Top - pFilter.Height + 1

            TV.Height = sTV.Height - 3

            ' The panel's bottom lines up with the frame's bottom edge.
            pFilter.Top = .Top + .Height - pFilter.Height + 1

            ' Right-aligns Close with the frame. The other buttons keep their Left and only take
            ' bView's Top.
            bClose.Left = .Left + .Width - bClose.Width + 1
        End With

        bView.Top = Height - bView.Height - 9

        If Not IsNothing(bExport) Then bExport.Top = bView.Top

        bSaveGraph.Top = bView.Top

        If Not IsNothing(bChangeColor) Then bChangeColor.Top = bView.Top

        If Not IsNothing(bSaveColor) Then bSaveColor.Top = bView.Top

        bClose.Top = bView.Top
    End Sub

    ''' <summary>
    ''' Rebinds a designed grid to DT while keeping its designed columns. It records each column's
    ''' caption, field, widths, value items, alignment, lock and visibility. It then binds, clears
    ''' the columns and rebuilds the same number of columns with those settings. Columns of DT that
    ''' have no designed column are not shown.
    ''' </summary>
    Public Sub SetGrid(Grid As C1TrueDBGrid, DT As DataTable, Optional UpperCase As Boolean = True)
        Dim DataC(), DataF() As String, DataL() As ValueItems, DataW(), DisplayW() As Integer, DisplayA() As C1.Win.C1TrueDBGrid.AlignHorzEnum
        Dim DisplayL(), DisplayV() As Boolean

        ' Index of the last designed column, held in the shared I3.
        I3 = Grid.Columns.Count - 1

        ReDim DataC(I3), DataF(I3), DataL(I3), DataW(I3), DisplayW(I3), DisplayA(I3), DisplayL(I3), DisplayV(I3)

        For I = 0 To I3
            DataC(I) = Grid.Columns(I).Caption
            DataF(I) = Grid.Columns(I).DataField
            DataW(I) = Grid.Columns(I).DataWidth
            DataL(I) = Grid.Columns(I).ValueItems

            With Grid.Splits(0).DisplayColumns(I)
                DisplayW(I) = .Width
                DisplayA(I) = .Style.HorizontalAlignment
                DisplayL(I) = .Locked
                DisplayV(I) = .Visible
            End With
        Next

        ' Columns are cleared and rebuilt after binding, from the copies taken above.
        Grid.DataSource = DT

        Grid.Columns.Clear()

        For I = 0 To I3
            Grid.Columns.Add(New C1DataColumn)

            Grid.Columns(I).Caption = DataC(I)
            Grid.Columns(I).DataField = DataF(I)
            Grid.Columns(I).DataWidth = DataW(I)
            Grid.Columns(I).ValueItems = DataL(I)

            With Grid.Splits(0).DisplayColumns(I)
                .Width = DisplayW(I)

                ' Every heading is centred and given the fixed border and divider colour, whatever
                ' the designer had set.
                .HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                .HeadingStyle.Borders.Color = Color.FromArgb(155, 175, 205)

                .Style.HorizontalAlignment = DisplayA(I)
                .ColumnDivider.Color = Color.FromArgb(155, 175, 205)

                .Locked = DisplayL(I)

                .Visible = DisplayV(I)
            End With

            ' Takes DT's own casing for the field. Designed "stationid" becomes "StationID" when
            ' DT has that column. With no match the designed name stays.
            For I2 = 0 To DT.Columns.Count - 1
                If LCase(DT.Columns(I2).ColumnName) = LCase(DataF(I)) Then
                    Grid.Columns(I).DataField = DT.Columns(I2).ColumnName

                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' WS is a late-bound Excel worksheet. It is renamed, then given Calibri 10 throughout, fixed
    ''' row height and column width, and vertical centring. Rows 1 and 2 become bold and centred
    ''' header rows, and the selection ends at cell A3, where data starts.
    ''' </summary>
    Public Sub SetWorksheet(WS As Object, N As String)
        WS.Name = N

        ' The sheet is selected first, because Excel can only select cells on the active sheet.
        WS.Select()

        WS.Cells.Select()

        WS.Cells.Font.Name = "Calibri"
        WS.Cells.Font.Size = 10

        WS.Cells.RowHeight = 14.25
        WS.Cells.Columns.ColumnWidth = 6.43
        WS.Cells.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        WS.Rows("1:2").Font.Bold = True
        WS.Rows("1:2").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter

        WS.Cells(3, 1).Select()
    End Sub

    ''' <summary>
    ''' Adds one node per category whose own table holds a count above zero for at least one of its
    ''' CategoryD parameters, with children only for those parameters. HasS keeps categories with a
    ''' ColumnS value. Concentration keeps Unit.Type 3 and leaves out CategoryID 11. Nodes are
    ''' appended without clearing TV.
    ''' </summary>
    Public Sub ViewParameter(TV As TreeView, Optional HasS As Boolean = False, Optional Concentration As Boolean = False)
        Dim DT3 As New DataTable, DT4 As New DataTable, DT5 As New DataTable, Items As String, HasD As Boolean, nTable As TreeNode

        GetData(DT3, "SELECT * FROM Category" & IIf(HasS, " WHERE" & QLen & "ColumnS) > 0", ""), True)

        For I = 0 To DT3.Rows.Count - 1
            With DT3.Rows(I)
                GetData(DT5, "SELECT CategoryD.Name," & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & ", Color FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryID = " & .Item("ID") & IIf(Concentration, " AND Unit.Type = 3 AND CategoryID <> 11", "") & " ORDER BY " & QSign("Column"), False)

                If DT5.Rows.Count > 0 Then
                    Items = ""
                    HasD = False

                    For I2 = 0 To DT5.Rows.Count - 1
                        ' For parameters pH and DO this builds ", Count([pH]) AS [pH], Count([DO])
                        ' AS [DO]". Mid(Items, 2) then drops the leading comma.
                        Items = Items & ", Count([" & DT5.Rows(I2)("Name") & "]) AS [" & DT5.Rows(I2)("Name") & "]"
                    Next

                    GetData(DT4, QSQL2("SELECT" & Mid(Items, 2) & " FROM [" & .Item("Name") & "]"), False)

                    For I2 = 0 To DT5.Rows.Count - 1
                        ' The count query returns a single row. DBNull or zero means no data, and
                        ' the first parameter with data is enough to show the category.
                        If DT4.Rows(0).Item(CStr(DT5.Rows(I2)("Name"))) Is DBNull.Value OrElse DT4.Rows(0).Item(CStr(DT5.Rows(I2)("Name"))) <= 0 Then Continue For

                        HasD = True

                        Exit For
                    Next

                    If HasD Then
                        ' The key is "S" or "", then "Dp" or two spaces, then the ID. ID 7 with
                        ' only ColumnS set gives "S  7".
                        nTable = TV.Nodes.Add(CStr(IIf(.Item("ColumnS") & "" = "", "", "S") & IIf(.Item("ColumnDpF") & "" = "" And .Item("ColumnDpT") & "" = "", "  ", "Dp") & .Item("ID")), CStr(.Item("Name")), 2, 2)

                        For I2 = 0 To DT5.Rows.Count - 1
                            If DT4.Rows(0).Item(CStr(DT5.Rows(I2)("Name"))) Is DBNull.Value OrElse DT4.Rows(0).Item(CStr(DT5.Rows(I2)("Name"))) <= 0 Then Continue For

                            ' The child key is the ID padded to three digits followed by the unit,
                            ' so ID 7 with unit mg/L gives "007mg/L".
                            nTable.Nodes.Add(CStr(Format(.Item("ID"), "000") & DT5.Rows(I2)("Unit")), CStr(DT5.Rows(I2)("Name")), 3, 3)
                        Next
                    End If
                End If
            End With
        Next

        ' DT4 and DT5 are reused across categories, so they are disposed only after the loop.
        DT4.Dispose()
        DT5.Dispose()
        DT3.Dispose()
    End Sub

    Public Sub ViewRange(Graph As C1Chart, cRangeV As CheckBox, tValue1 As C1.Win.C1Input.C1NumericEdit, tValue2 As C1.Win.C1Input.C1NumericEdit)
        With Graph.ChartArea.AxisY
            ' Each end is fixed only when the box is checked and its field holds a value. Checked,
            ' with tValue1 10 and tValue2 empty, gives Min 10 and an automatic Max.
            .AutoMin = Not cRangeV.Checked Or IsDBNull(tValue1.Value)
            .AutoMax = Not cRangeV.Checked Or IsDBNull(tValue2.Value)

            If Not .AutoMin Then .Min = CDbl(tValue1.Value)
            If Not .AutoMax Then .Max = CDbl(tValue2.Value)
        End With
    End Sub

    ''' <summary>
    ''' Queries stations with ID as raw WHERE text into the caller's DTS. It writes an HTML page to
    ''' HTMLS that puts one styled placemark per station and centres the view on the mean
    ''' coordinates at range 85000. It then loads the page into WB and waits about five seconds
    ''' while pumping messages, or less if Cancel is set.
    ''' </summary>
    Public Sub ViewSatellite(DTS As DataTable, WB As System.Windows.Forms.WebBrowser, ID As String)
        Dim SW As StreamWriter
        Dim X, Y As String, T As Double, TS As Integer, XT, YT As Single

        GetData(DTS, "SELECT * FROM Station WHERE " & ID & " ORDER BY Name", False)

        ' The page is rewritten on every call.
        If File.Exists(HTMLS) Then File.Delete(HTMLS)

        SW = New StreamWriter(HTMLS)

        SW.WriteLine("<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.0 Transitional//EN' 'http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd'>")
        SW.WriteLine("<html>")
        SW.WriteLine()
        SW.WriteLine("<meta name='viewport' content='initial-scale=1.0, user-scalable=no' />")
        SW.WriteLine()
        SW.WriteLine("<style type='text/css'>")
        SW.WriteLine(vbTab & "html {height: 100%}")
        SW.WriteLine(vbTab & "body {height: 100%; margin: 0px; padding: 0px}")
        SW.WriteLine(vbTab & "#map_canvas {height: 100%}")
        SW.WriteLine("</style>")
        SW.WriteLine()
        SW.WriteLine("<head>")
        SW.WriteLine(vbTab & "<script src='http://www.google.com/jsapi?key=YOUR_GOOGLE_API_KEY'></script>")
        SW.WriteLine(vbTab & "<script>")
        SW.WriteLine(vbTab & vbTab & "google.load('earth', '1');")
        SW.WriteLine()
        SW.WriteLine(vbTab & vbTab & "function init() {google.earth.createInstance('map3d', initCallback, failureCallback)}")
        SW.WriteLine()
        SW.WriteLine(vbTab & vbTab & "function initCallback(object) {")
        SW.WriteLine(vbTab & vbTab & vbTab & "var ge = object;")
        SW.WriteLine(vbTab & vbTab & vbTab & "ge.getWindow().setVisibility(true);")
        SW.WriteLine()
        SW.WriteLine(vbTab & vbTab & vbTab & "var placemark;")
        SW.WriteLine(vbTab & vbTab & vbTab & "var icon = ge.createIcon('');")
        SW.WriteLine(vbTab & vbTab & vbTab & "icon.setHref('http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png');")
        SW.WriteLine(vbTab & vbTab & vbTab & "var style = ge.createStyle('');")
        SW.WriteLine(vbTab & vbTab & vbTab & "style.getIconStyle().setIcon(icon);")
        SW.WriteLine(vbTab & vbTab & vbTab & "style.getIconStyle().setScale(1.2);")
        SW.WriteLine(vbTab & vbTab & vbTab & "style.getIconStyle().getColor().set('ff3232fa');")
        SW.WriteLine(vbTab & vbTab & vbTab & "var point;")

        For I = 0 To DTS.Rows.Count - 1
            ' Commas become dots so both JavaScript and Val read a decimal written under a comma
            ' locale. Blank coordinates count as 0 and still pull the mean.
            X = Replace(DTS.Rows(I)("X") & "", ",", ".")
            Y = Replace(DTS.Rows(I)("Y") & "", ",", ".")

            If X = "" Then X = CStr(0)
            If Y = "" Then Y = CStr(0)

            TS += 1
            ' Val always reads "." as the decimal point, whatever the culture.
            XT += Val(X)
            YT += Val(Y)

            SW.WriteLine()
            SW.WriteLine(vbTab & vbTab & vbTab & "placemark = ge.createPlacemark('');")
            ' The name goes into a double-quoted JavaScript string as it stands.
            SW.WriteLine(vbTab & vbTab & vbTab & "placemark.setname(""" & DTS.Rows(I)("Name") & """);")
            SW.WriteLine()
            SW.WriteLine(vbTab & vbTab & vbTab & "point = ge.createPoint('');")
            ' X is passed as latitude and Y as longitude.
            SW.WriteLine(vbTab & vbTab & vbTab & "point.setLatitude(" & X & ");")
            SW.WriteLine(vbTab & vbTab & vbTab & "point.setLongitude(" & Y & ");")
            SW.WriteLine()
            SW.WriteLine(vbTab & vbTab & vbTab & "placemark.setGeometry(point);")
            SW.WriteLine()
            SW.WriteLine(vbTab & vbTab & vbTab & "ge.getFeatures().appendChild(placemark);")
            SW.WriteLine(vbTab & vbTab & vbTab & "placemark.setStyleSelector(style);")
        Next


        SW.WriteLine()
        SW.WriteLine(vbTab & vbTab & vbTab & "var view = ge.createLookAt('');")
        ' Two stations with X 10 and 12 give 11. With no rows, TS is 0 and the view is set to 0,
        ' 0. The quotient is converted with the current culture, hence the second comma
        ' replacement.
        SW.WriteLine(vbTab & vbTab & vbTab & "view.set(" & IIf(TS = 0, 0, Replace(XT / TS, ",", ".")) & ", " & IIf(TS = 0, 0, Replace(YT / TS, ",", ".")) & ", 0, ge.ALTITUDE_RELATIVE_TO_GROUND, 0, 0, 85000);")
        SW.WriteLine(vbTab & vbTab & vbTab & "ge.getView().setAbstractview(view);")
        SW.WriteLine(vbTab & vbTab & "}")
        SW.WriteLine()
        SW.WriteLine(vbTab & vbTab & "function failureCallback(object) {}")
        SW.WriteLine(vbTab & "</script>")
        SW.WriteLine("</head>")
        SW.WriteLine()
        SW.WriteLine("<body onload='init()'>")
        SW.WriteLine(vbTab & "<div id='map3d' style='height: 100%; width: 100%'></div>")
        SW.WriteLine("</body>")
        SW.WriteLine()
        SW.WriteLine("</html>")

        SW.Close()

        WB.Navigate(HTMLS)

        T = DateAndTime.Timer

        ' DoEvents lets the browser load and lets Esc set Cancel. The loop ends after five seconds
        ' by Timer or as soon as Cancel is True.
        Do : My.Application.DoEvents() : Loop While DateAndTime.Timer - T <= 5 And Not Cancel

        fMain.lStatus.Text = "Generating report... (press Esc to cancel)"
    End Sub

    ''' <summary>
    ''' Sets X-axis labels whose positions are days from the first row. ReportM puts a date at about
    ''' every tenth of the span. Otherwise it labels each month with its short name. An empty DT
    ''' clears the labels and exits before the axis titles are touched.
    ''' </summary>
    Public Sub ViewTime(Graph As C1Chart, DT As DataTable, lsTimeU As C1.Win.C1List.C1Combo, ReportM As Boolean, Optional IContinue As Boolean = True)
        Dim DS, LN, D3, LR As Integer, T1 As Date, T2 As Date
        Dim XL As ValueLabelsCollection, PA As PlotArea

        LR = DT.Rows.Count - 1

        XL = Graph.ChartArea.AxisX.ValueLabels

        XL.Clear()

        If LR < 0 Then Exit Sub

        If ReportM Then
            D3 = CInt(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(DT.Rows(LR)("Date"))))

            ' A 45-day span gives step 4, so labels fall on days 0, 4 and so on up to 44. Spans
            ' under 10 days get step 1.
            LN = CInt(IIf(D3 \ 10 = 0, 1, D3 \ 10))

            For I = 0 To D3 Step LN
                XL.Add(I, CStr(DateAdd(DateInterval.Day, I, CDate(DT.Rows(0)("Date")))))
            Next
        Else
            T1 = DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1)

            ' When the unit is Date and the first row is not the 1st, the first label goes to the
            ' next month start. DS is the gap in days: 20 Jan to 1 Feb gives 12.
            If lsTimeU.SelectedIndex = 0 AndAlso DateAndTime.Day(CDate(DT.Rows(0)("Date"))) > 1 Then
                ' December rolls into January of the next year, so 15 Dec 2019 becomes 1 Jan 2020.
                T1 = CDate(IIf(Month(CDate(DT.Rows(0)("Date"))) = 12, DateSerial(CInt(DT.Rows(0)("Year") + 1), 1, 1), DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month") + 1), 1)))

                DS = CInt(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), T1))
            End If

            D3 = CInt(DateDiff(DateInterval.Month, T1, DateSerial(CInt(DT.Rows(LR)("Year")), CInt(DT.Rows(LR)("Month")), 1)))

            LN = CInt(IIf(D3 \ 10 = 0, 1, D3 \ 10))

            For I = 0 To D3 Step LN
                T2 = DateAdd(DateInterval.Month, I, T1)
                ' Adding DS turns days from T1 into days from the first row, the axis origin.
                XL.Add(DateDiff(DateInterval.Day, T1, T2) + DS, MonthName(Month(T2), True))
            Next
        End If

        Graph.ChartArea.AxisX.AnnotationRotation = CInt(IIf(ReportM, -30, 0))

        ' Forces a layout, so the PlotArea read below has current size and position before the
        ' titles are centred.
        Graph.GetImage()

        XL = Nothing

        PA = Graph.ChartArea.PlotArea

        ' Centres the Y title on the plot height, using the label's Width as its extent along that
        ' height.
        Graph.ChartLabels("Y").AttachMethodData.Y = PA.Location.Y + (PA.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2

        Graph.ChartLabels("X").Text = "Time Unit (" & lsTimeU.Text & ")"
        Graph.ChartLabels("X").AttachMethodData.X = PA.Location.X + (PA.Size.Width - Graph.ChartLabels("X").Size.Width) / 2

        PA = Nothing
    End Sub

    ''' <summary>
    ''' Same labelling as the other overload, but lsTimeI picks Date, Month, Year or Decade steps.
    ''' lsTimeU gives the data unit, or Date when cTimeU is False. D5 caps the label count: 12 or 7
    ''' for Date and Month, 17 or 10 for Year and Decade, the larger when MaxLabel is 10.
    ''' </summary>
    Public Sub ViewTime(Graph As C1Chart, DT As DataTable, lsTimeU As C1.Win.C1List.C1Combo, lsTimeI As C1.Win.C1List.C1Combo, Optional cTimeU As Boolean = True, Optional MaxLabel As Byte = 10)
        Dim MM, YY As Date, D3 As Integer, D4 As Integer, D5 As Integer, DS As Integer, LR As Integer
        Dim TimeU As Byte, XL As ValueLabelsCollection, PA As PlotArea

        TimeU = CByte(IIf(cTimeU, lsTimeU.SelectedIndex, 0))

        LR = DT.Rows.Count - 1 : D5 = CInt(IIf(lsTimeI.SelectedIndex < 2, CInt(IIf(MaxLabel = 10, 12, 7)), CInt(IIf(MaxLabel = 10, 17, 10))))

        ' The label interval may not be finer than the data unit. A Year unit with Month chosen
        ' moves the combo to Year.
        If cTimeU And lsTimeI.SelectedIndex < TimeU Then lsTimeI.SelectedIndex = TimeU

        XL = Graph.ChartArea.AxisX.ValueLabels

        XL.Clear()

        If LR < 0 Then Exit Sub

        Select Case lsTimeI.SelectedIndex
            Case 0
                D3 = CInt(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(DT.Rows(LR)("Date"))))

                D4 = CInt(IIf(D3 \ D5 = 0, 1, D3 \ D5))

                For I = 0 To D3 Step D4
                    XL.Add(I, CStr(DateAdd(DateInterval.Day, I, CDate(DT.Rows(0)("Date")))))
                Next
            Case 1
                ' Labels read like "Jan 2020". The start rule is the same as for the ReportM False
                ' case of the other overload.
                YY = DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1)

                If TimeU = 0 AndAlso DateAndTime.Day(CDate(DT.Rows(0)("Date"))) > 1 Then
                    YY = CDate(IIf(Month(CDate(DT.Rows(0)("Date"))) = 12, DateSerial(CInt(DT.Rows(0)("Year") + 1), 1, 1), DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month") + 1), 1)))

                    DS = CInt(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), YY))
                End If

                D3 = CInt(DateDiff(DateInterval.Month, YY, DateSerial(CInt(DT.Rows(LR)("Year")), CInt(DT.Rows(LR)("Month")), 1)))

                D4 = CInt(IIf(D3 \ D5 = 0, 1, D3 \ D5))

                For I = 0 To D3 Step D4
                    MM = DateAdd(DateInterval.Month, I, YY)
                    XL.Add(DateDiff(DateInterval.Day, YY, MM) + DS, MonthName(Month(MM), True) & " " & CStr(Year(MM)))
                Next
            Case 2
                YY = DateSerial(CInt(DT.Rows(0)("Year")), 1, 1)

                ' Unit Month, Year 2018, Month 4 gives YY 1 Jan 2019. DS is the 275 days from 1
                ' Apr 2018, or from the first date itself when the unit is Date.
                If TimeU < 2 AndAlso CInt(DT.Rows(0)("Month")) > 1 Then
                    YY = DateSerial(CInt(DT.Rows(0)("Year") + 1), 1, 1)

                    If TimeU = 0 Then
                        DS = CInt(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), YY))
                    Else
                        DS = CInt(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1), YY))
                    End If
                End If

                D3 = CInt(DT.Rows(LR)("Year") - Year(YY))

                D4 = CInt(IIf(D3 \ D5 = 0, 1, D3 \ D5))

                For I = 0 To D3 Step D4
                    MM = DateAdd(DateInterval.Year, I, YY)
                    XL.Add(DateDiff(DateInterval.Day, YY, MM) + DS, CStr(Year(MM)))
                Next
            Case 3
                ' Rounds the first year up to a decade start: 2013 becomes 2020, and 2020 stays.
                ' DS is measured from the first date, the first month start or 1 January,
                ' according to the unit, and only when the first year is not already a decade
                ' start.
                YY = DateSerial(((CInt(DT.Rows(0)("Year")) + 9) \ 10) * 10, 1, 1)

                If TimeU = 0 Then
                    If CInt(DT.Rows(0)("Year")) <> Year(YY) Then DS = CInt(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), YY))
                ElseIf TimeU = 1 Then
                    If CInt(DT.Rows(0)("Year")) <> Year(YY) Then DS = CInt(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1), YY))
                ElseIf CInt(DT.Rows(0)("Year")) <> Year(YY) Then
                    DS = CInt(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), 1, 1), YY))
                End If

                ' Last year 2045 with YY 2020 gives 2, so labels 2020, 2030 and 2040.
                D3 = (CInt(DT.Rows(LR)("Year")) - Year(YY)) \ 10

                D4 = CInt(IIf(D3 \ D5 = 0, 1, D3 \ D5))

                For I = 0 To D3 Step D4
                    MM = DateAdd(DateInterval.Year, I * 10, YY)
                    XL.Add(DateDiff(DateInterval.Day, YY, MM) + DS, CStr(Year(MM)))
                Next
        End Select

        ' Date and month labels are slanted, and year and decade labels stay level.
        Graph.ChartArea.AxisX.AnnotationRotation = CInt(IIf(lsTimeI.SelectedIndex < 2, -30, 0))

        Graph.GetImage()

        XL = Nothing

        PA = Graph.ChartArea.PlotArea

        Graph.ChartLabels("Y").AttachMethodData.Y = PA.Location.Y + (PA.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2

        Graph.ChartLabels("X").Text = "Time Unit (" & IIf(cTimeU, lsTimeU.Text, "Date") & ")"
        Graph.ChartLabels("X").AttachMethodData.X = PA.Location.X + (PA.Size.Width - Graph.ChartLabels("X").Size.Width) / 2

        PA = Nothing
    End Sub

    ''' <summary>
    ''' Places a label wherever the data changes, not at fixed steps. ReportM labels each new date.
    ''' Otherwise it labels each new month, with offsets from the first date when the unit is Date
    ''' and from the first row's month start otherwise.
    ''' </summary>
    Public Sub ViewTime2(Graph As C1Chart, DT As DataTable, lsTimeU As C1.Win.C1List.C1Combo, ReportM As Boolean)
        Dim DD As Date = Nothing, LR As Integer, XL As ValueLabelsCollection, PA As PlotArea

        LR = DT.Rows.Count - 1

        XL = Graph.ChartArea.AxisX.ValueLabels

        XL.Clear()

        If LR < 0 Then Exit Sub

        If ReportM Then
            For I = 0 To LR
                ' DD starts at the minimum date, so row 0 is always labelled. Only changes from
                ' the previous row count, so equal dates spread apart are labelled again.
                If DD <> DT.Rows(I)("Date") Then
                    DD = CDate(DT.Rows(I)("Date"))

                    XL.Add(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), DD), CStr(DD))
                End If
            Next
        Else
            I2 = CInt(DT.Rows(0)("Month"))

            ' The first month gets a label unless the unit is Date and the first row falls after
            ' the 1st.
            If lsTimeU.SelectedIndex <> 0 OrElse DateAndTime.Day(CDate(DT.Rows(0)("Date"))) = 1 Then XL.Add(0, MonthName(I2, True))

            For I = 1 To LR
                ' Only the month number is compared, so rows that move from January of one year to
                ' January of the next add no label.
                If I2 <> DT.Rows(I)("Month") Then
                    I2 = CInt(DT.Rows(I)("Month"))

                    If lsTimeU.SelectedIndex = 0 Then
                        XL.Add(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(DT.Rows(I)("Date"))), MonthName(I2, True))
                    Else
                        XL.Add(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1), DateSerial(CInt(DT.Rows(I)("Year")), I2, 1)), MonthName(I2, True))
                    End If
                End If
            Next
        End If

        Graph.ChartArea.AxisX.AnnotationRotation = CInt(IIf(ReportM, -30, 0))

        Graph.GetImage()

        XL = Nothing

        PA = Graph.ChartArea.PlotArea

        Graph.ChartLabels("Y").AttachMethodData.Y = PA.Location.Y + (PA.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2

        Graph.ChartLabels("X").Text = "Time Unit (" & lsTimeU.Text & ")"
        Graph.ChartLabels("X").AttachMethodData.X = PA.Location.X + (PA.Size.Width - Graph.ChartLabels("X").Size.Width) / 2

        PA = Nothing
    End Sub

    ''' <summary>
    ''' Labels data changes with lsTimeI's step, after raising the step to at least the unit. The
    ''' month and year cases label the first period only when it starts on its first day or month.
    ''' Otherwise the first label is at the first change. A Month or Year unit resets the trackers
    ''' to 0 so row 0 is always labelled.
    ''' </summary>
    Public Sub ViewTime2(Graph As C1Chart, DT As DataTable, lsTimeU As C1.Win.C1List.C1Combo, lsTimeI As C1.Win.C1List.C1Combo)
        Dim DD As Date = Nothing, TimeU As Byte = CByte(lsTimeU.SelectedIndex), LR As Integer, XL As ValueLabelsCollection, PA As PlotArea

        LR = DT.Rows.Count - 1

        If lsTimeI.SelectedIndex < TimeU Then lsTimeI.SelectedIndex = TimeU

        XL = Graph.ChartArea.AxisX.ValueLabels

        XL.Clear()

        If LR < 0 Then Exit Sub

        Select Case lsTimeI.SelectedIndex
            Case 0
                For I = 0 To LR
                    If DD <> DT.Rows(I)("Date") Then
                        DD = CDate(DT.Rows(I)("Date"))

                        XL.Add(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), DD), CStr(DD))
                    End If
                Next
            Case 1
                I2 = 0 : I3 = 0

                If TimeU = 0 Then
                    I2 = CInt(DT.Rows(0)("Month"))
                    I3 = CInt(DT.Rows(0)("Year"))

                    If DateAndTime.Day(CDate(DT.Rows(0)("Date"))) = 1 Then XL.Add(0, MonthName(I2, True) & " " & CStr(I3))
                End If

                For I = CInt(IIf(TimeU = 0, 1, 0)) To LR
                    ' Year is compared as well, so consecutive rows in the same month of different
                    ' years still get separate labels.
                    If I2 <> DT.Rows(I)("Month") Or I3 <> DT.Rows(I)("Year") Then
                        I2 = CInt(DT.Rows(I)("Month"))
                        I3 = CInt(DT.Rows(I)("Year"))

                        If TimeU = 0 Then
                            XL.Add(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(DT.Rows(I)("Date"))), MonthName(I2, True) & " " & CStr(I3))
                        Else
                            XL.Add(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1), DateSerial(I3, I2, 1)), MonthName(I2, True) & " " & CStr(I3))
                        End If
                    End If
                Next
            Case 2
                I2 = 0

                If TimeU < 2 Then
                    I2 = CInt(DT.Rows(0)("Year"))

                    ' The first year is labelled at 0 only when the first row is January.
                    If DT.Rows(0)("Month") = 1 Then XL.Add(0, CStr(I2))
                End If

                For I = CInt(IIf(TimeU < 2, 1, 0)) To LR
                    If I2 <> DT.Rows(I)("Year") Then
                        I2 = CInt(DT.Rows(I)("Year"))

                        If TimeU = 0 Then
                            XL.Add(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(DT.Rows(I)("Date"))), CStr(I2))
                        ElseIf TimeU = 1 Then
                            XL.Add(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1), DateSerial(I2, CInt(DT.Rows(I)("Month")), 1)), CStr(I2))
                        ElseIf TimeU = 2 Then
                            XL.Add(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), 1, 1), DateSerial(I2, 1, 1)), CStr(I2))
                        End If
                    End If
                Next
            Case 3
                ' A first year on a decade boundary, such as 2020, is labelled at 0. The tracker
                ' is then floored to its decade, so 2013 becomes 2010.
                I2 = CInt(DT.Rows(0)("Year"))

                If I2 Mod 10 = 0 Then XL.Add(0, CStr(I2))
                I2 = (I2 \ 10) * 10

                For I = 1 To DT.Rows.Count - 1
                    If I2 <> (DT.Rows(I)("Year") \ 10) * 10 Then
                        I2 = CInt((DT.Rows(I)("Year") \ 10) * 10)

                        If TimeU = 0 Then
                            XL.Add(DateDiff(DateInterval.Day, CDate(DT.Rows(0)("Date")), CDate(DT.Rows(I)("Date"))), CStr(I2))
                        ElseIf TimeU = 1 Then
                            XL.Add(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), CInt(DT.Rows(0)("Month")), 1), DateSerial(CInt(DT.Rows(I)("Year")), CInt(DT.Rows(I)("Month")), 1)), CStr(I2))
                        ElseIf TimeU = 2 Then
                            ' For the Year unit, the label sits at 1 January of the decade start,
                            ' so a row in 2021 puts "2020" at the offset of 1 Jan 2020.
                            XL.Add(DateDiff(DateInterval.Day, DateSerial(CInt(DT.Rows(0)("Year")), 1, 1), DateSerial(I2, 1, 1)), CStr(I2))
                        End If
                    End If
                Next
        End Select

        Graph.ChartArea.AxisX.AnnotationRotation = CInt(IIf(lsTimeI.SelectedIndex < 2, -30, 0))

        Graph.GetImage()

        XL = Nothing

        PA = Graph.ChartArea.PlotArea

        Graph.ChartLabels("Y").AttachMethodData.Y = PA.Location.Y + (PA.Size.Height - Graph.ChartLabels("Y").Size.Width) / 2

        Graph.ChartLabels("X").Text = "Time Unit (" & lsTimeU.Text & ")"
        Graph.ChartLabels("X").AttachMethodData.X = PA.Location.X + (PA.Size.Width - Graph.ChartLabels("X").Size.Width) / 2

        PA = Nothing
    End Sub

    ''' <summary>
    ''' Adds project nodes keyed "P" plus ID with station children keyed "S" plus StationID, without
    ''' clearing TV. Rows are sorted by project name, so each project's rows come together. A
    ''' project with no stations gets a null StationID from the left join and no children.
    ''' </summary>
    Public Sub ViewTree(TV As TreeView)
        Dim DT As New DataTable, nProject As TreeNode = Nothing, Project As String = Nothing

        GetData(DT, "SELECT DISTINCT Project.ID, Project.Name, Station.ID AS StationID, Station.Name AS StationN FROM Project LEFT JOIN Station ON Project.ID = Station.ProjectID ORDER BY Project.Name, Station.Name", True)

        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                ' Project starts as Nothing, which compares as empty, so row 0 always makes a
                ' node. Option Compare Text makes the name comparison case-insensitive.
                If Project <> .Item("Name") Then
                    Project = CStr(.Item("Name"))

                    nProject = TV.Nodes.Add(CStr("P" & .Item("ID")), CStr(.Item("Name")), 0, 0)
                End If

                If Not IsDBNull(.Item("StationID")) Then nProject.Nodes.Add(CStr("S" & .Item("StationID")), CStr(.Item("StationN")), 1, 1)
            End With
        Next

        DT.Dispose()
    End Sub

    Public Sub ViewTree(TV As TreeView, Table As String)
        Dim DT As New DataTable

        ' Lists only projects referenced by Table's ProjectID, one node each, appended to TV.
        GetData(DT, QSQL2("SELECT DISTINCT Project.ID, Project.Name FROM " & Table & " LEFT JOIN Project ON " & Table & ".ProjectID = Project.ID ORDER BY Project.Name"), True)

        For I = 0 To DT.Rows.Count - 1
            TV.Nodes.Add(CStr("P" & DT.Rows(I)("ID")), CStr(DT.Rows(I)("Name")), 0, 0)
        Next

        DT.Dispose()
    End Sub

    Public Sub ViewTree(TV As TreeView, cGroup As CheckBox, lsGroup As C1.Win.C1List.C1Combo)
        Dim DT As New DataTable, nProject As TreeNode = Nothing, Project As String = Nothing

        TV.Nodes.Clear()

        ' Check boxes appear only when the stations are not filtered to one group.
        TV.CheckBoxes = Not cGroup.Checked

        ' With the box checked, only stations whose [Group] equals the combo text are listed. The
        ' WHERE then drops projects with no station in that group.
        GetData(DT, "SELECT Project.ID, Project.Name, Station.ID AS StationID, Station.Name AS StationN FROM Project LEFT JOIN Station ON Project.ID = Station.ProjectID" & IIf(cGroup.Checked, QSQL2(QSQL(" WHERE Station.[Group] = """ & lsGroup.Text & """")), "") & " ORDER BY Project.Name, Station.Name", True)

        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                If Project <> .Item("Name") Then
                    Project = CStr(.Item("Name"))

                    nProject = TV.Nodes.Add(CStr("P" & .Item("ID")), CStr(.Item("Name")), 0, 0)
                End If

                If Not IsDBNull(.Item("StationID")) Then nProject.Nodes.Add(CStr("S" & .Item("StationID")), CStr(.Item("StationN")), 1, 1)
            End With
        Next

        DT.Dispose()
    End Sub

    Public Sub ViewTree(TV As TreeView, cGroup As CheckBox, lsGroup As C1.Win.C1List.C1Combo, Table As String, Optional WithDate As Boolean = True)
        Dim DT As New DataTable, nProject As TreeNode = Nothing, nStation As TreeNode = Nothing, Project As String = Nothing, Station As String = Nothing, HasD As Boolean

        ' And binds tighter than Or, so Date is selected for zooplankton tables only with
        ' WithDate, but for phytoplankton tables or QSign("Field") always. Like is
        ' case-insensitive here under Option Compare Text.
        HasD = WithDate And Table Like "*Zooplankton*" Or Table Like "*Phytoplankton*" Or Table = QSign("Field")

        TV.Nodes.Clear()

        TV.CheckBoxes = Not cGroup.Checked

        GetData(DT, QSQL2("SELECT DISTINCT Project.ID, Project.Name, Station.ID AS StationID, Station.Name AS StationN" & IIf(HasD, ", [Date]", "") & " FROM (" & Table & " LEFT JOIN Station ON " & Table & ".StationID = Station.ID) LEFT JOIN Project ON Station.ProjectID = Project.ID" & IIf(cGroup.Checked, QSQL(" WHERE Station.[Group] = """ & lsGroup.Text & """"), "") & " ORDER BY Project.Name, Station.Name" & IIf(HasD, ",[Date] DESC", "")), True)

        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                If Project <> .Item("Name") Then
                    Project = CStr(.Item("Name"))
                    ' Resetting Station lets a station name that repeats under the next project
                    ' still get its own node.
                    Station = Nothing

                    nProject = TV.Nodes.Add(CStr("P" & .Item("ID")), CStr(.Item("Name")), 0, 0)
                End If

                If Not IsDBNull(.Item("StationN")) AndAlso Station <> .Item("StationN") Then
                    Station = CStr(.Item("StationN"))

                    nStation = nProject.Nodes.Add(CStr("S" & .Item("StationID")), CStr(.Item("StationN")), 1, 1)
                End If

                ' Date nodes, keyed "D" plus the date, are added only when WithDate is True. They
                ' come newest first because of the DESC sort.
                If HasD And WithDate AndAlso Not IsDBNull(.Item("Date")) Then nStation.Nodes.Add(CStr("D" & .Item("Date")), CStr(.Item("Date")), 2, 2)
            End With
        Next

        DT.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the trend's term count from lsDegree, where index 0 means degree 1. It shows R² and
    ''' writes the equation into labels RegressionFV0 to RegressionFV10, highest power first,
    ''' skipping terms that round to zero. Labels RegressionFVX2 to RegressionFVX10 show the
    ''' exponents. Each label is placed just right of the one before it.
    ''' </summary>
    Public Sub ViewTrend(Graph As C1Chart, lsDegree As C1.Win.C1List.C1Combo)
        Dim X() As Double, L1, L2 As C1.Win.C1Chart.Label, L3 As Integer

        Dim XV() As Byte = Nothing

        ' The equation starts one pixel right of the RegressionF label.
        L3 = CInt(Graph.ChartLabels("RegressionF").AttachMethodData.X + Graph.ChartLabels("RegressionF").Size.Width + 1)

        ' Clears every term and hides every exponent label, so a lower degree leaves no leftovers.
        For I = 0 To 10
            Graph.ChartLabels("RegressionFV" & CStr(I)).Text = ""

            If I > 1 Then Graph.ChartLabels("RegressionFVX" & CStr(I)).Visible = False
        Next

        Graph.ChartLabels("RegressionCV").Text = ""

        I = lsDegree.SelectedIndex + 1

        I2 = -1
        ReDim X(I)

        With Graph.ChartGroups(0).ChartData.TrendsList(0)
            ' Set before reading the statistics, so they belong to the chosen degree. If no
            ' statistics are available, the labels stay blank.
            .RegressionOptions.NumTerms = I + 1

            If IsNothing(.RegressionStatistics) Then Return

            ' Walks from the highest power down, so XV lists the nonzero powers in descending
            ' order. Rounding to four places decides which terms count as zero.
            For I3 = I To 0 Step -1
                X(I3) = Math.Round(.RegressionStatistics.Coeffs(I3), 4)

                If Math.Abs(X(I3)) > 0 Then
                    I2 += 1

                    ReDim Preserve XV(I2)

                    XV(I2) = CByte(I3)
                End If
            Next

            Graph.ChartLabels("RegressionCV").Text = CStr(Math.Round(.RegressionStatistics.Rsq, 4))
        End With

        ' Every coefficient rounded to zero, so no equation is shown.
        If I2 = -1 Then Return

        L1 = Graph.ChartLabels("RegressionFV" & CStr(XV(0)))

        ' The first term has no sign prefix. For degree 2 with coefficients 1.5, 0 and -0.25, XV
        ' is {2, 0}. That gives "y = -0.25x" with exponent 2, then " + 1.5".
        L1.Text = "y = " & CStr(X(XV(0))) & IIf(XV(0) > 0, "x", "")
        L1.AttachMethodData.X = L3

        If XV(0) > 1 Then
            Graph.ChartLabels("RegressionFVX" & CStr(XV(0))).AttachMethodData.X = L3 + L1.Size.Width - 5
            Graph.ChartLabels("RegressionFVX" & CStr(XV(0))).Visible = True
        End If

        L1 = Nothing

        For I3 = 1 To I2
            L2 = Graph.ChartLabels("RegressionFV" & CStr(XV(I3)))

            L2.Text = IIf(X(XV(I3)) < 0, " - ", " + ") & CStr(Math.Abs(X(XV(I3)))) & IIf(XV(I3) > 0, "x", "")
            ' Each term overlaps the previous label by 5 px. It moves further right past that
            ' term's exponent label, less 2 px, when that power is above 1.
            L2.AttachMethodData.X = Graph.ChartLabels("RegressionFV" & CStr(XV(I3 - 1))).AttachMethodData.X + Graph.ChartLabels("RegressionFV" & CStr(XV(I3 - 1))).Size.Width - 5

            If XV(I3 - 1) > 1 Then L2.AttachMethodData.X += Graph.ChartLabels("RegressionFVX" & CStr(XV(I3 - 1))).Size.Width - 2

            If XV(I3) > 1 Then
                Graph.ChartLabels("RegressionFVX" & CStr(XV(I3))).AttachMethodData.X = L2.AttachMethodData.X + L2.Size.Width - 5
                Graph.ChartLabels("RegressionFVX" & CStr(XV(I3))).Visible = True
            End If

            L2 = Nothing
        Next
    End Sub
End Module
