Imports System.Reflection
Imports SurfaceWaterManager.My

''' <summary>
''' Graph > Distance Plot, Stratification, Zooplankton Concentration, Color Profile,
''' Calculate Stratification, and Save As Image, each through its form's own controls.
''' </summary>
Public Class GraphTests3
    Implements IDisposable

    ''' <summary>Closes the main window, whose progress bar the exports painted, as ExcelTests does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance of the class for each test and disposes it after that test,
        ' so the main window is closed after every test, not once for the class.
        MyProject.Forms.fMain.Close()
    End Sub

    ''' <summary>
    ''' Chart series are compared by value in the asserts; this assumes the series' PointData holds
    ''' PointF items in drawing order.
    ''' </summary>
    Private Function Points(S As C1.Win.C1Chart.ChartDataSeries) As PointF()
        Return S.PointData.Cast(Of PointF).ToArray()
    End Function

    Private Sub AddField(ID As Integer, Station As Integer, D As Date, Depth As Double, Temperature As Double)
        ' A Field row here is a single-depth sample, because the same depth goes into DepthF and
        ' DepthT. Str writes a period as the decimal point whatever the culture, so fractional
        ' depths stay valid SQL.
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (" & ID & ", " & Station & ", " & DateToS(D) & ", " &
                Str(Depth) & ", " & Str(Depth) & ", " & Str(Temperature) & ")")
    End Sub

    Private Sub AddMetalimnion(Station As Integer, D As Date, DepthF As Double, DepthT As Double)
        ' The insert names no columns, so the values depend on the table's column order: first
        ' column Null, then station, date, depth from and depth to.
        Execute("INSERT INTO Metalimnion VALUES (Null, " & Station & ", " & DateToS(D) & ", " & Str(DepthF) & ", " & Str(DepthT) & ")")
    End Sub

    ''' <summary>The Metalimnion rows as "station date from to", in station and date order.</summary>
    Private Function Metalimnion() As String()
        ' The depths use the default Double formatting, so 3.0 shows as "3" and an isothermal row
        ' reads like "2 2021-07-01 0 0".
        Return Query("SELECT StationID, [Date], DepthF, DepthT FROM Metalimnion ORDER BY StationID, [Date]").Rows.Cast(Of DataRow).
            Select(Function(R) $"{R(0)} {CDate(R(1)):yyyy-MM-dd} {R(2)} {R(3)}").ToArray()
    End Function

    ''' <summary>The object behind a modal dialog form (a colour or file dialog).</summary>
    Private Function Owner(D As Form) As Object
        ' The watcher callbacks receive the form that hosts a dialog, and the dialog object sits
        ' in that form's non-public "owner" field. If the field is absent, the null-conditional
        ' yields Nothing, so callers' TryCast gives Nothing and they return False.
        Return D.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(D)
    End Function

    ''' <summary>
    ''' Lake A with S1, S2, S3 at 0, 5 and 12 km; Temperature (coloured teal in the colour profile) on
    ''' 1 June (S2 at two depths) and 1 July (no S2).
    ''' </summary>
    Private Function LakeAlongDistance(Name As String) As fMain
        ' The returned main window is the one the later graph steps open their forms in.
        Dim Main As fMain = NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        ' Each tuple is (station ID, distance in km); the station name is "S" followed by its ID.
        For Each S In {(1, 0), (2, 5), (3, 12)}
            Execute($"INSERT INTO Station (ID, ProjectID, Name, Distance) VALUES ({S.Item1}, 1, ""S{S.Item1}"", {S.Item2})")
        Next
        ' ToArgb gives a signed integer with the alpha byte set, so the colour is stored as a
        ' negative number.
        Execute("UPDATE CategoryD SET Color = " & Color.Teal.ToArgb & " WHERE CategoryID = 1 AND Name = ""Temperature""")
        ' June has S1 20, S2 18 at 0 m and 16 at 2 m, and S3 15. July has S1 22 and S3 19, with no
        ' S2 row, so July's series misses S2.
        AddField(1, 1, #6/1/2021#, 0, 20)
        AddField(2, 2, #6/1/2021#, 0, 18)
        AddField(3, 2, #6/1/2021#, 2, 16)
        AddField(4, 3, #6/1/2021#, 0, 15)
        AddField(5, 1, #7/1/2021#, 0, 22)
        AddField(6, 3, #7/1/2021#, 0, 19)
        Return Main
    End Function

    Private Function ViewDistancePlot(Main As fMain) As fGraphD
        GraphTests2.OpenGraph(Main, "Distance Plot")
        Dim F As fGraphD = MyProject.Forms.fGraphD
        ' This takes the first node under the first category. The header assertion in the first
        ' test shows it is Temperature.
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.TV.Nodes(0).Checked = True
        ' Index 0 is the Date time unit, so each sampling date becomes its own series.
        F.lsTimeU.SelectedIndex = 0
        F.bView.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub DistancePlotDrawsADatePerSeriesAndTheStationMeans()
        Dim F = ViewDistancePlot(LakeAlongDistance("Distance"))
        Dim Series = F.Graph.ChartGroups(0).ChartData.SeriesList
        ' Labels come from CStr of the dates, so they follow the current culture, in date order.
        Assert.Equal({CStr(#6/1/2021#), CStr(#7/1/2021#)}, Series.Cast(Of C1.Win.C1Chart.ChartDataSeries).Select(Function(S) S.Label).ToArray())
        ' S2's two June samples, 18 and 16, are averaged into one point: 17 at 5 km.
        Assert.Equal({New PointF(0, 20), New PointF(5, 17), New PointF(12, 15)}, Points(Series(0)))
        Assert.Equal({New PointF(0, 22), New PointF(12, 19)}, Points(Series(1)))
        Assert.Equal("Temperature Distance Plot", F.Graph.Header.Text)

        ' The average plot: each station's mean, in the parameter's colour; the stations are marked
        ' in the colour profile's Distance Plot : Station colour.
        Dim Average = F.Graph2.ChartGroups(0).ChartData(0)
        ' Each station's mean is taken over all its samples. S1 is (20+22)/2 = 21, S2 is (18+16)/2
        ' = 17, and S3 is (15+19)/2 = 17.
        Assert.Equal({New PointF(0, 21), New PointF(5, 17), New PointF(12, 17)}, Points(Average))
        ' The fill is the Teal stored for Temperature in CategoryD by LakeAlongDistance.
        Assert.Equal(Color.Teal.ToArgb, Average.FillStyle.Color1.ToArgb)
        ' The first eleven chart labels are skipped, and the station marks are taken as the labels
        ' after them.
        Dim Marks = F.Graph.ChartLabels.LabelsCollection.Cast(Of C1.Win.C1Chart.Label).Skip(11).ToArray()
        Assert.Equal({"S1", "S2", "S3"}, Marks.Select(Function(L) L.Text).ToArray())
        ' Index 8 of MiscColor is the same Distance Plot : Station entry that
        ' ColorProfileSavesTheColoursPicked sets through row 8 of gDataM.
        Assert.All(Marks, Sub(L) Assert.Equal(MiscColor(8), L.Style.ForeColor))
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Presses an export button, answers its file dialog and reads the Data sheet's rows from row 3.</summary>
    Private Function ExportedRows(Button As Button, Columns As Integer) As String()
        ' A "N"-format Guid makes the file name unique, so runs never reuse one another's export.
        Dim File As String = Path.Combine(Path.GetTempPath(), "Export-" & Guid.NewGuid().ToString("N") & ".xlsx")
        ' The watcher answers the export's file dialog with this path.
        Watch(Function(D) Choose(D, File))
        Button.PerformClick()
        ' Only the completion message may appear, so any warning raised during the export fails
        ' the test.
        Assert.Equal({"Exporting graph finished."}, Messages)
        Using P As New OfficeOpenXml.ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Data")
            ' This reads rows 3 through Dimension.End.Row, which is End.Row - 2 rows. If End.Row
            ' is 5, that gives rows 3, 4 and 5. Each row becomes the displayed Text of its first
            ' Columns cells, joined by spaces.
            Return Enumerable.Range(3, S.Dimension.End.Row - 2).Select(Function(R) String.Join(" ", Enumerable.Range(1, Columns).Select(Function(C) S.Cells(R, C).Text))).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub DistancePlotExportByYearWritesTheYearsMeans()
        Dim F = ViewDistancePlot(LakeAlongDistance("DistanceYear"))
        ' The time unit is changed after View, so these rows show the export reading the list at
        ' the moment its button is pressed.
        F.lsTimeU.SelectedIndex = 2
        ' By year, each station gets one mean for 2021: S1 21, S2 17 and S3 17, the same as the
        ' average plot.
        Assert.Equal({"2021 S1 0 21", "2021 S2 5 17", "2021 S3 12 17"}, ExportedRows(F.bExport, 4))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub DistancePlotExportsLeaveOutAStationWithoutADistance()
        Dim Main = LakeAlongDistance("DistanceNone")
        ' S4 is inserted without a Distance, and its 30 °C sample would change the means if it
        ' were exported.
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (4, 1, ""S4"")")
        AddField(7, 4, #6/1/2021#, 0, 30)
        Dim F = ViewDistancePlot(Main)
        F.lsGraph.SelectedIndex = 2
        ' S4's 1 June sample appears in neither export, so both the per-date rows and the station
        ' means skip a station with no distance.
        Assert.Equal({"6/1/2021 S1 0 20", "6/1/2021 S2 5 17", "6/1/2021 S3 12 15", "7/1/2021 S1 0 22", "7/1/2021 S3 12 19"}, ExportedRows(F.bExport, 4))
        Assert.Equal({"S1 0 21", "S2 5 17", "S3 12 17"}, ExportedRows(F.bExport2, 3))
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub SaveAsImageWritesTheGraphAsAJpegFile()
        Dim F = ViewDistancePlot(LakeAlongDistance("Image"))
        Dim File As String = Path.Combine(Path.GetTempPath(), "Distance-" & Guid.NewGuid().ToString("N") & ".jpg")
        Dim Offered As String = Nothing
        Watch(Function(D)
                  ' Only a dialog whose owner is a SaveFileDialog is answered. For any other form
                  ' the callback returns False.
                  Dim S = TryCast(Owner(D), SaveFileDialog)
                  If S Is Nothing Then Return False
                  ' The file name the dialog proposes is captured before answering, so the test
                  ' can check that it is taken from the graph header.
                  Offered = S.FileName
                  Return Choose(D, File)
              End Function)
        F.bSaveGraph.PerformClick()
        Assert.Equal("Temperature Distance Plot", Offered)
        Using Image As Image = Image.FromFile(File)
            ' ImageFormat equality compares the format Guid, so RawFormat can be asserted directly
            ' against Jpeg.
            Assert.Equal(Imaging.ImageFormat.Jpeg, Image.RawFormat)
            Assert.Equal(F.Graph.Size, Image.Size)
        End Using
        ' The image is disposed by the Using block before the delete, because Image.FromFile keeps
        ' the file locked while it is open.
        IO.File.Delete(File)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub StratificationStacksTheLayersDownToTheDeepestSample()
        Dim Main As fMain = NewDatabase("Stratification")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        ' June 3 to 4.5 m; July 4 to 4.5 m (drawn at least 1 m thick); August isothermal.
        Dim ID = 0
        ' Each tuple is (date, metalimnion top, metalimnion bottom, deepest sample depth).
        ' August's 0 and 0 mark an isothermal month.
        For Each S In {(#6/1/2021#, 3.0, 4.5, 10.0), (#7/1/2021#, 4.0, 4.5, 12.0), (#8/1/2021#, 0.0, 0.0, 8.0)}
            AddMetalimnion(1, S.Item1, S.Item2, S.Item3)
            ' Two samples are added for each month, 20 °C at the surface and 10 °C at the deepest
            ' depth, so IDs run 1 to 6.
            ID += 1 : AddField(ID, 1, S.Item1, 0, 20)
            ID += 1 : AddField(ID, 1, S.Item1, S.Item4, 10)
        Next
        GraphTests2.OpenGraph(Main, "Stratification")
        Dim F As fGraphS = MyProject.Forms.fGraphS
        ' Watch is armed before the first View, so the refusal message is captured while no
        ' project or station is ticked.
        Watch()
        F.bView.PerformClick()
        Assert.Equal({"Please select project or station."}, Messages)

        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        ' Months at their days from June; the bars add up to the deepest sample, 12 m.
        Dim Layers = F.Graph.ChartGroups(0).ChartData
        ' The x values are days from 1 June, so 1 July is 30 and 1 August is 61. The first layer
        ' is the depth down to the metalimnion top: 3 in June and 4 in July.
        Assert.Equal({New PointF(0, 3), New PointF(30, 4)}, Points(Layers(0)))
        ' July's metalimnion runs 4 to 4.5 m, only 0.5 m, but it is drawn 1 m thick.
        Assert.Equal({New PointF(0, 1.5), New PointF(30, 1)}, Points(Layers(1)))
        ' The last stratified layer fills to 12 m, the deepest sample of any month: 12 - 3 - 1.5 =
        ' 7.5 in June and 12 - 4 - 1 = 7 in July.
        Assert.Equal({New PointF(0, 7.5), New PointF(30, 7)}, Points(Layers(2)))
        ' The isothermal August appears only in the fourth series, as one full-depth bar.
        Assert.Equal({New PointF(61, 12)}, Points(Layers(3)))
        Assert.Equal(12.0, F.Graph.ChartArea.AxisY.Max)
        ' The bottom-line graph: the metalimnion's top and bottom and the deepest sample of each month.
        Dim Lines = F.Graph2.ChartGroups(0).ChartData
        Assert.Equal({New PointF(0, 3), New PointF(30, 4)}, Points(Lines(0)))
        ' July's bottom line is drawn at 5, its top of 4 plus the 1 m minimum, not at the stored
        ' 4.5.
        Assert.Equal({New PointF(0, 4.5), New PointF(30, 5)}, Points(Lines(1)))
        ' The deepest-sample line includes August, although its metalimnion is absent from the
        ' first two lines.
        Assert.Equal({New PointF(0, 10), New PointF(30, 12), New PointF(61, 8)}, Points(Lines(2)))
        ' Layers and lines in the colour profile's colours.
        Assert.Equal({MiscColor(1), MiscColor(2), MiscColor(3), MiscColor(4)}, Enumerable.Range(0, 4).Select(Function(I) Layers(I).FillStyle.Color1).ToArray())
        Assert.Equal({MiscColor(5), MiscColor(6), MiscColor(7)}, Enumerable.Range(0, 3).Select(Function(I) Lines(I).FillStyle.Color1).ToArray())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub StratificationByYearMarksTheDecadeItStartsIn()
        Dim Main As fMain = NewDatabase("StratificationDecade")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        ' Two years, 2020 and 2021, each with one metalimnion row and one sample at 10 m.
        AddMetalimnion(1, #6/1/2020#, 3, 5)
        AddMetalimnion(1, #6/1/2021#, 4, 6)
        AddField(1, 1, #6/1/2020#, 10, 8)
        AddField(2, 1, #6/1/2021#, 10, 8)
        GraphTests2.OpenGraph(Main, "Stratification")
        Dim F As fGraphS = MyProject.Forms.fGraphS
        F.TV.Nodes(0).Checked = True
        F.lsTimeU.SelectedIndex = 2
        F.lsTimeI.SelectedIndex = 3
        ' Both graphs mark 2020 where the first year starts.
        For Each G In {F.Graph, F.Graph2}
            ' With years as the time unit, x = 0 is the first year's start, and the 2020 decade
            ' mark is placed there on both graphs.
            Assert.Equal({"0 2020"}, G.ChartArea.AxisX.ValueLabels.Cast(Of C1.Win.C1Chart.ValueLabel).Select(Function(L) L.NumericValue & " " & L.Text).ToArray())
        Next
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub StratificationLayersMarkANewDecadeAtItsFirstRow()
        Dim Main As fMain = NewDatabase("StratificationDecades")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        ' 1 June 2022 lies 11 years after 1 June 2011, with the leap days of 2012, 2016 and 2020
        ' in between: 11 × 365 + 3 = 4018 days.
        Dim Dates = {#6/1/2011#, #6/1/2016#, #6/1/2022#}
        For I = 0 To 2
            AddMetalimnion(1, Dates(I), 3, 5)
            AddField(I + 1, 1, Dates(I), 10, 8)
        Next
        GraphTests2.OpenGraph(Main, "Stratification")
        Dim F As fGraphS = MyProject.Forms.fGraphS
        F.TV.Nodes(0).Checked = True
        F.lsTimeI.SelectedIndex = 3
        ' No mark for the 2010s, which began before the data; 2020 at 1 June 2022, 4018 days on, by Date and by Month.
        For Each U In {0, 1}
            F.lsTimeU.SelectedIndex = U
            ' The Date and Month units give the same single mark, so the mark's position does not
            ' depend on the unit.
            Assert.Equal({"4018 2020"}, F.Graph.ChartArea.AxisX.ValueLabels.Cast(Of C1.Win.C1Chart.ValueLabel).Select(Function(L) L.NumericValue & " " & L.Text).ToArray())
        Next
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub StratificationListsEachLakesStationsThoughTheyShareAName()
        Dim Main As fMain = NewDatabase("StratificationNames")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""Dam"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 2, ""Dam"")")
        AddMetalimnion(1, #6/1/2021#, 3, 5)
        AddMetalimnion(2, #6/1/2021#, 4, 6)
        GraphTests2.OpenGraph(Main, "Stratification")
        Dim F As fGraphS = MyProject.Forms.fGraphS
        ' Under each project, a station node's Name is "S" plus its ID and its Text is the station
        ' name. That keeps the two "Dam" stations apart.
        Assert.Equal({"Lake A: S1 Dam", "Lake B: S2 Dam"}, F.TV.Nodes.Cast(Of TreeNode).Select(Function(P) P.Text & ":" & String.Concat(P.Nodes.Cast(Of TreeNode).Select(Function(S) " " & S.Name & " " & S.Text))).ToArray())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub ZooplanktonConcentrationStacksTheParametersAndTheirShares()
        Dim Main As fMain = NewDatabase("Zooplankton")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        For Each P In {("Rotifers", "G", "Null"), ("Copepods", "H", CStr(Color.Orange.ToArgb))}
            ' The insert names no columns. It adds parameters to category 10 with template letters
            ' G and H; Rotifers gets a Null colour and Copepods gets Orange.
            Execute($"INSERT INTO CategoryD VALUES (10, 0, ""{P.Item1}"", 7, """", 0, 0, 0, ""{P.Item2}"", {P.Item3})")
            ' Each parameter needs its own Double column and a matching YesNo "<" column in the
            ' category table.
            Execute($"ALTER TABLE [Zooplankton Concentration] ADD COLUMN [{P.Item1}] Double, [{P.Item1}<] YesNo")
        Next
        ' January: two samples; February: a "<" Copepods value, counted as half.
        For Each R In {(1, #1/10/2021#, 30, 10, False), (2, #1/20/2021#, 50, 30, False), (3, #2/10/2021#, 20, 60, True)}
            Execute($"INSERT INTO [Zooplankton Concentration] (ID, StationID, [Date], DepthF, DepthT, Rotifers, Copepods, [Copepods<]) VALUES ({R.Item1}, 1, {DateToS(R.Item2)}, 0, 1, {R.Item3}, {R.Item4}, {R.Item5})")
        Next
        GraphTests2.OpenGraph(Main, "Zooplankton Concentration")
        ' Single picks the one open form tagged for this category and throws if there is none or
        ' more than one.
        Dim F As fGraphPZ = Main.MdiChildren.OfType(Of fGraphPZ).Single(Function(G) CStr(G.Tag) = "Zooplankton Concentration")
        Assert.Equal({"Rotifers", "Copepods"}, F.lsParameter.CheckedItems.Cast(Of Object).Select(Function(I) CStr(I)).ToArray())
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()

        ' Monthly means stacked per parameter, and each one's share of the month's total.
        Dim Series = F.Graph.ChartGroups(0).ChartData, Shares = F.Graph2.ChartGroups(0).ChartData
        Assert.Equal({"Rotifers", "Copepods"}, {Series(0).Label, Series(1).Label})
        ' January's Rotifers mean is (30+50)/2 = 40, and 1 February is day 31 from 1 January.
        Assert.Equal({New PointF(0, 40), New PointF(31, 20)}, Points(Series(0)))
        ' January's Copepods mean is (10+30)/2 = 20. February's "<60" value is halved to 30.
        Assert.Equal({New PointF(0, 20), New PointF(31, 30)}, Points(Series(1)))
        ' January's total is 40+20 = 60, so Rotifers' share is 40/60 = 66.667 %. February's total
        ' is 20+30 = 50, giving 40 %.
        Assert.Equal({66.667, 40.0}, Points(Shares(0)).Select(Function(P) Math.Round(P.Y, 3)).ToArray())
        Assert.Equal({33.333, 60.0}, Points(Shares(1)).Select(Function(P) Math.Round(P.Y, 3)).ToArray())
        Assert.Equal("Concentration (#/L)", F.Graph.ChartLabels("Y").Text)
        ' Copepods keep their colour from the colour profile in both graphs.
        Assert.Equal(Color.Orange.ToArgb, Series(1).FillStyle.Color1.ToArgb)
        Assert.Equal(Color.Orange.ToArgb, Shares(1).FillStyle.Color1.ToArgb)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub ColorProfileSavesTheColoursPicked()
        Dim Main As fMain = NewDatabase("ColorProfile")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 1, ""S2"")")
        Click(Main.rGraphCP)
        Dim F As fGraphCP = MyProject.Forms.fGraphCP
        ' Pick selects the row in column 1, arms a watcher that answers the colour dialog with C
        ' and OK, and then raises the protected OnMouseUp by reflection, as a mouse click on the
        ' cell would.
        Dim Pick = Sub(Grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, Row As Integer, C As Color)
                       Grid.Row = Row : Grid.Col = 1
                       Watch(Function(D)
                                 Dim Dialog = TryCast(Owner(D), ColorDialog)
                                 If Dialog Is Nothing Then Return False
                                 Dialog.Color = C
                                 D.DialogResult = DialogResult.OK
                                 Return True
                             End Function)
                       GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                   End Sub
        ' S2 of Lake A, the Field category's Temperature, and Distance Plot : Station.
        F.gDataSP.Row = 0
        ' Row 0 of gDataSP picked Lake A, so row 1 of gDataS is S2.
        Pick(F.gDataS, 1, Color.Green)
        F.gDataPC.Row = 0
        Pick(F.gDataP, 0, Color.Navy)
        ' Row 8 of gDataM is the Distance Plot : Station colour, which the DistanceStation column
        ' holds.
        Pick(F.gDataM, 8, Color.Purple)
        F.bSave.PerformClick()

        Assert.Equal(Color.Green.ToArgb, CInt(Query("SELECT Color FROM Station WHERE ID = 2").Rows(0)(0)))
        ' S1 was never picked, so its colour stays Null and is not written as a default.
        Assert.True(IsDBNull(Query("SELECT Color FROM Station WHERE ID = 1").Rows(0)(0)))
        Assert.Equal(Color.Navy.ToArgb, CInt(Query("SELECT Color FROM CategoryD WHERE CategoryID = 1 AND Name = ""Temperature""").Rows(0)(0)))
        Dim Misc = Query("SELECT * FROM [Misc Color]")
        ' Saving keeps a single Misc Color row, and Trend, which was not picked, stays Null.
        Assert.Equal(1, Misc.Rows.Count)
        Assert.Equal(Color.Purple.ToArgb, CInt(Misc.Rows(0)("DistanceStation")))
        Assert.True(IsDBNull(Misc.Rows(0)("Trend")))
        ' MiscColor returns the new value right after the save.
        Assert.Equal(Color.Purple.ToArgb, MiscColor(8).ToArgb)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub CalculateStratificationOfALakeWhoseStationHasTheOtherLakesName()
        Dim Main As fMain = NewDatabase("CalculateNames")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""Dam"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 2, ""Dam"")")
        For Each T In {(1, #6/1/2021#), (2, #7/1/2021#)}
            ' Station 1 (Lake A) gets IDs 1 and 2 on 1 June, and station 2 (Lake B) gets IDs 3 and
            ' 4 on 1 July. Both stations are 20 °C at 0 and 5 m, so both are isothermal.
            AddField(T.Item1 * 2 - 1, T.Item1, T.Item2, 0, 20)
            AddField(T.Item1 * 2, T.Item1, T.Item2, 5, 20)
        Next
        ' The calculation form is driven from inside the watcher, which ticks, calculates and
        ' closes it while Click waits on it.
        Watch(Function(D)
                  Dim F = TryCast(D, fGraphCS)
                  If F Is Nothing Then Return False
                  ' Node 1 is Lake B, so only Lake B's "Dam" may be calculated, even though Lake
                  ' A's station has the same name.
                  F.TV.Nodes(1).Checked = True
                  F.bCalculate.PerformClick()
                  F.Close()
                  Return True
              End Function)
        Click(Main.rGraphCS)
        Assert.Equal("Calculating stratification finished.", Messages.Last())
        ' Only Lake B's July row is written, as 0 0 for an isothermal profile. Lake A's station
        ' with the same name gets nothing.
        Assert.Equal({"2 2021-07-01 0 0"}, Metalimnion())
    End Sub

    <Fact>
    Public Sub CalculateStratificationFindsTheMetalimnionFromTheTemperatures()
        Dim Main As fMain = NewDatabase("CalculateStratification")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 1, ""S2"")")
        ' June: the temperature falls by more than 1 °C from 3 m and levels out (under 0.25 °C) after
        ' 5 m. July: isothermal. August, the last profile: the drop comes at its deepest sample.
        Dim ID = 0
        For Each T In {20, 20, 19.8, 18, 14, 10, 9.9, 9.8}
            ' The depth is the ID before it is incremented, so the June depths run 0 to 7 m.
            AddField(ID + 1, 1, #6/1/2021#, ID, T) : ID += 1
        Next
        For Each T In {15, 15, 14.8, 14.9}
            ' ID - 8 restarts the July depths at 0, giving 0 to 3 m, where the temperature changes
            ' by at most 0.2 °C.
            AddField(ID + 1, 1, #7/1/2021#, ID - 8, T) : ID += 1
        Next
        For Each T In {19, 19, 19, 19, 17}
            ' ID - 12 gives August 0 to 4 m, with the only 2 °C drop between 3 m and the deepest
            ' sample at 4 m.
            AddField(ID + 1, 1, #8/1/2021#, ID - 12, T) : ID += 1
        Next
        ' An adjusted row of S1 that the calculation replaces, and one of S2 (not selected) that stays.
        AddMetalimnion(1, #6/1/2021#, 1, 2)
        AddMetalimnion(2, #6/1/2021#, 2, 4)

        Watch(Function(D)
                  Dim F = TryCast(D, fGraphCS)
                  If F Is Nothing Then Return False
                  ' Only station S1 is ticked, so S2's row must survive unchanged.
                  F.TV.Nodes(0).Nodes(0).Checked = True
                  F.bCalculate.PerformClick()
                  F.Close()
                  Return True
              End Function)
        Click(Main.rGraphCS)
        ' Two messages are expected: a warning first, then the completion message.
        Assert.Equal(2, Messages.Count)
        Assert.StartsWith("Warning!!!", Messages(0))
        Assert.Equal("Calculating stratification finished.", Messages(1))
        ' S1's stored June row of 1 to 2 m is replaced by the calculated 3 to 5 m. July is
        ' isothermal, 0 0, and August gives 4 to 5 m.
        Assert.Equal({"1 2021-06-01 3 5", "1 2021-07-01 0 0", "1 2021-08-01 4 5", "2 2021-06-01 2 4"}, Metalimnion())
    End Sub
End Class
