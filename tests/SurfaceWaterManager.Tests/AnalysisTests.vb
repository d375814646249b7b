Imports SurfaceWaterManager.My

''' <summary>Analysis > Loading, Mass Balance, Trophic State Index: the computed values.</summary>
Public Class AnalysisTests

    ''' <summary>A new database with project "Lake", stations Inlet (1) and Outlet (2), flow in m³/s and
    ''' a station category Chemistry (4) with the given parameters (name, unit ID, LimitH).</summary>
    Private Function Lake(Name As String, ParamArray P() As Object) As fMain
        Dim Main As fMain = NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, 'Lake', 'Lake', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'Inlet', 0, 0, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'Outlet', 0, 0, '', 0, Null)")
        ' Category 3's parameters get unit ID 4, so the flow values inserted through Flow are read
        ' in the m³/s that the summary names.
        Execute("UPDATE CategoryD SET UnitID = 4 WHERE CategoryID = 3")
        Execute("INSERT INTO Category VALUES (4, 0, 'Chemistry', 'B', 'C', 'D', 'E')")
        Dim Cols As String = ""
        ' P is read in triples (name, unit ID, LimitH), so its length must be a multiple of three
        ' or P(I + 2) runs past the end.
        For I = 0 To P.Length - 1 Step 3
            Execute("INSERT INTO CategoryD VALUES (4, 0, '" & P(I) & "', " & P(I + 1) & ", '', " & P(I + 2) & ", 0, 0, '', Null)")
            ' Each parameter adds a value column and a "<" yes/no column, in argument order. The
            ' Trophic test's three parameters give 6 fixed plus 6 columns, the 12 values its
            ' inserts list.
            Cols &= ", [" & P(I) & "] double, [" & P(I) & "<] yesno"
        Next
        ' The table takes the name of category 4, Chemistry, and the column order fixes the order
        ' of values in every Chemistry insert below.
        Execute("CREATE TABLE Chemistry (ID long PRIMARY KEY, ProjectID byte, StationID integer, [Date] date, DepthF single, DepthT single" & Cols & ")")
        Return Main
    End Function

    Private Sub Flow(ID As Integer, Station As Integer, D As String, Q As Double)
        ' Str always writes a period as the decimal sign, so 1.5 stays valid SQL whatever the
        ' culture.
        Execute("INSERT INTO Flow VALUES (" & ID & ", 1, " & Station & ", #" & D & "#, Null, Null, " & Str(Q) & ", 0)")
    End Sub

    Private Function Points(Graph As C1.Win.C1Chart.C1Chart, Label As String) As Double()
        ' Y values are rounded to three places so that sums such as 0.1 x 2 x 86.4 compare equal
        ' despite floating-point error. First throws when no series has the label.
        Return Graph.ChartGroups(0).ChartData.SeriesList.First(Function(S) S.Label = Label).PointData.Select(Function(P) Math.Round(CDbl(P.Y), 3)).ToArray()
    End Function

    <Fact>
    Public Sub LoadingIsConcentrationTimesFlowWithTheLimitAtTheSameFlow()
        Dim Main As fMain = Lake("Loading", "Total Phosphorus", 5, 0.15)
        ' Inlet: 0.08 and 0.12 mg/L at two depths on Jan 15 (mean 0.10), 0.20 on Feb 15, none on Mar 15.
        Execute("INSERT INTO Chemistry VALUES (1, 1, 1, #1/15/2020#, 0, 1, 0.08, 0)")
        Execute("INSERT INTO Chemistry VALUES (2, 1, 1, #1/15/2020#, 1, 2, 0.12, 0)")
        Execute("INSERT INTO Chemistry VALUES (3, 1, 1, #2/15/2020#, 0, 1, 0.2, 0)")
        Execute("INSERT INTO Chemistry VALUES (4, 1, 2, #1/15/2020#, 0, 1, 0.06, 0)")
        ' The Mar 15 flow has no Inlet sample, so Inlet gets two points. The limit line uses each
        ' sampled date's flow: 0.15 x 2 x 86.4 = 25.92 and 0.15 x 1.5 x 86.4 = 19.44.
        Flow(1, 1, "1/15/2020", 2) : Flow(2, 1, "2/15/2020", 1.5) : Flow(3, 1, "3/15/2020", 3) : Flow(4, 2, "1/15/2020", 4)
        ' Items 0, 1 and 2 of rAnalysis open the Loading, Mass Balance and Trophic State Index
        ' forms, as the three tests use them.
        CType(Main.rAnalysis.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fAnalysisL = MyProject.Forms.fAnalysisL
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        ' kg/day = mg/L x m³/s x 86.4: 0.10 x 2 x 86.4, 0.20 x 1.5 x 86.4; 0.06 x 4 x 86.4. Limit 0.15 mg/L.
        Assert.Equal({17.28, 25.92}, Points(F.Graph, "Inlet"))
        Assert.Equal({20.736}, Points(F.Graph, "Outlet"))
        Assert.Equal({25.92, 19.44}, Points(F.Graph, "Limit (Inlet)"))
        ' The limit series is told apart from the data series by its fill colour, MiscColor(12).
        Assert.Equal(MiscColor(12), F.Graph.ChartGroups(0).ChartData.SeriesList.First(Function(S) S.Label = "Limit (Inlet)").FillStyle.Color1)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub MassBalanceIsInflowLessOutflowPerMonthAndYear()
        Dim Main As fMain = Lake("Balance", "Total Phosphorus", 5, 0)
        ' Inlet (inflow): 0.1 mg/L x 2 m³/s on Jan 15, 0.2 x 2 on Jan 25, 0.1 x 1 on Feb 10.
        ' Outlet (outflow): 0.05 x 3 on Jan 20, 0.05 x 2 on Feb 10.
        Execute("INSERT INTO Chemistry VALUES (1, 1, 1, #1/15/2020#, 0, 1, 0.1, 0)")
        Execute("INSERT INTO Chemistry VALUES (2, 1, 1, #1/25/2020#, 0, 1, 0.2, 0)")
        Execute("INSERT INTO Chemistry VALUES (3, 1, 1, #2/10/2020#, 0, 1, 0.1, 0)")
        Execute("INSERT INTO Chemistry VALUES (4, 1, 2, #1/20/2020#, 0, 1, 0.05, 0)")
        Execute("INSERT INTO Chemistry VALUES (5, 1, 2, #2/10/2020#, 0, 1, 0.05, 0)")
        Flow(1, 1, "1/15/2020", 2) : Flow(2, 1, "1/25/2020", 2) : Flow(3, 1, "2/10/2020", 1)
        Flow(4, 2, "1/20/2020", 3) : Flow(5, 2, "2/10/2020", 2)
        CType(Main.rAnalysis.Items(1).View, ToolStripItem).PerformClick()
        Dim F As fAnalysisM = MyProject.Forms.fAnalysisM
        F.tvP.SelectedNode = F.tvP.Nodes(0).Nodes(0)
        F.TV.Nodes(0).Nodes(0).Checked = True
        ' Going by the test's comments, TV holds the inflow stations and TV2 the outflow stations.
        ' Nodes(1) is the second station, Outlet.
        F.TV2.Nodes(0).Nodes(1).Checked = True
        F.bView.PerformClick()
        Dim DT As DataTable = F.gData.DataSource
        ' Rows is a function, so it reads DT again after the time unit changes below. Column 3 is
        ' inflow less outflow, which is 12.96 for Jan and 0 for Feb.
        Dim Rows = Function() DT.Rows.Cast(Of DataRow).Select(Function(R) {R(0), Math.Round(R(1), 3), Math.Round(R(2), 3), Math.Round(R(3), 3)}).ToArray()
        ' kg/day = mg/L x m³/s x 86.4. Jan: inflow (17.28 + 34.56) / 2, outflow 12.96; Feb: 8.64 and 8.64.
        Assert.Equal({New Object() {"Jan 2020", 25.92, 12.96, 12.96}, New Object() {"Feb 2020", 8.64, 8.64, 0.0}}, Rows())
        ' Index 1 groups by year. The yearly inflow averages the three samples, not the two
        ' monthly means: 60.48 / 3 = 20.16, and 20.16 - 10.8 = 9.36.
        F.lsTimeU.SelectedIndex = 1
        ' 2020: inflow (17.28 + 34.56 + 8.64) / 3, outflow (12.96 + 8.64) / 2.
        Assert.Equal({New Object() {"2020", 20.16, 10.8, 9.36}}, Rows())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub TrophicStateIndexIsCarlsonsFromTheThreeParameters()
        Dim Main As fMain = Lake("Trophic", "Secchi Depth", 0, 0, "Chlorophyll a", 6, 0, "Total Phosphorus", 5, 0)
        ' Inlet: Secchi depth in m, chlorophyll-a in µg/L, total phosphorus in mg/L (x 1000 to µg/L).
        Execute("INSERT INTO Chemistry VALUES (1, 1, 1, #6/1/2020#, 0, 1, 2, 0, 10, 0, 0.03, 0)")
        Execute("INSERT INTO Chemistry VALUES (2, 1, 1, #7/1/2020#, 0, 1, 1, 0, 20, 0, 0.05, 0)")
        CType(Main.rAnalysis.Items(2).View, ToolStripItem).PerformClick()
        Dim F As fAnalysisT = MyProject.Forms.fAnalysisT
        F.TV.Nodes(0).Checked = True
        Watch()
        F.bView.PerformClick()
        ' With no parameter picked, one click yields exactly one message, the one for Secchi
        ' depth.
        Assert.Equal({"Please select Secchi depth."}, Messages.ToArray())
        F.lsSD.SelectedIndex = F.lsSD.FindStringExact("Secchi Depth")
        F.lsChl.SelectedIndex = F.lsChl.FindStringExact("Chlorophyll a")
        F.lsTP.SelectedIndex = F.lsTP.FindStringExact("Total Phosphorus")
        F.bView.PerformClick()
        ' TSI(SD) = 60 - 14.41 ln SD; TSI(Chl) = 9.81 ln Chl + 30.6; TSI(TP) = 14.42 ln TP + 4.15.
        Assert.Equal({60 - 14.41 * Math.Log(2), 60.0}.Select(Function(X) Math.Round(X, 3)), Points(F.Graph, "TSI (SD) - Inlet"))
        Assert.Equal({9.81 * Math.Log(10) + 30.6, 9.81 * Math.Log(20) + 30.6}.Select(Function(X) Math.Round(X, 3)), Points(F.Graph, "TSI (Chl) - Inlet"))
        Assert.Equal({14.42 * Math.Log(30) + 4.15, 14.42 * Math.Log(50) + 4.15}.Select(Function(X) Math.Round(X, 3)), Points(F.Graph, "TSI (TP) - Inlet"))
        ' The four category bands, 40 / 50 / 70, in MiscColor(13).
        Dim Z = F.Graph.ChartArea.PlotArea.AlarmZones
        ' Three upper extents bound the first three of the four zones. The fourth zone's extent is
        ' not checked.
        Assert.Equal({40.0, 50.0, 70.0}, {Z(0).UpperExtent, Z(1).UpperExtent, Z(2).UpperExtent})
        ' Masking with &HFFFFFF compares only the RGB part, so a zone colour that differs from
        ' MiscColor(13) only in alpha still passes.
        Assert.True(Enumerable.Range(0, 4).All(Function(I) (Z(I).BackColor.ToArgb() And &HFFFFFF) = (MiscColor(13).ToArgb() And &HFFFFFF)))
        F.bClose.PerformClick()
    End Sub
End Class
