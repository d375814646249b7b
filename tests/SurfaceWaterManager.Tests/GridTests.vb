Imports System.Reflection
Imports C1.Win.C1TrueDBGrid
Imports SurfaceWaterManager.My

''' <summary>The grid jobs driven through the forms' own grids: cells typed and ended as a user does.</summary>
Public Class GridTests

    ''' <summary>The DataGridView the grid shows its rows in.</summary>
    Private Shared Function View(G As C1TrueDBGrid) As DataGridView
        Return G.Controls.OfType(Of DataGridView)().First()
    End Function

    ''' <summary>Moves to a cell (row, column by name) of the grid, types Text into it and ends the edit.</summary>
    Friend Shared Sub TypeIn(G As C1TrueDBGrid, Row As Integer, Col As String, Text As String)
        Dim D = View(G)
        D.Focus()
        D.CurrentCell = D(G.Columns.ToList().IndexOf(G.Columns(Col)), Row)
        Application.DoEvents()
        D.BeginEdit(True)
        D.EditingControl.Text = Text
        D.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>Moves to another row, so the grid stores the row being left.</summary>
    Friend Shared Sub Leave(G As C1TrueDBGrid, Row As Integer)
        Dim D = View(G)
        D.CurrentCell = D(D.CurrentCellAddress.X, Row)
        Application.DoEvents()
    End Sub

    ''' <summary>Picks the line holding Text from the drop-down list of a cell (row, column index).</summary>
    Private Shared Sub Pick(G As C1TrueDBGrid, Row As Integer, Col As Integer, Text As String)
        Dim D = View(G)
        D.Focus()
        D.CurrentCell = D(Col, Row)
        Application.DoEvents()
        D.BeginEdit(True)
        Application.DoEvents()
        Dim L = G.Controls.OfType(Of ListBox)().First(Function(X) X.Visible)
        L.SelectedIndex = L.Items.Cast(Of Object).ToList().FindIndex(Function(I) CStr(I).Contains(Text))
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(L, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a button the way the mouse does: the grid loses the focus first (storing its row).</summary>
    Private Shared Sub Press(B As Button)
        B.Focus()
        Application.DoEvents()
        B.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks the heading of a column (by index) of the grid.</summary>
    Private Shared Sub ClickHeading(G As C1TrueDBGrid, Col As Integer)
        Dim E As New DataGridViewCellMouseEventArgs(Col, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(View(G), {E})
        Application.DoEvents()
    End Sub

    ''' <summary>The texts a column (by data field) of the grid shows, row by row.</summary>
    Private Shared Function Shown(G As C1TrueDBGrid, Field As String) As String()
        Dim D = View(G)
        Dim C = G.Columns.ToList().FindIndex(Function(X) X.DataField = Field)
        Return Enumerable.Range(0, D.RowCount - If(G.AllowAddNew, 1, 0)).Select(Function(R) CStr(D(C, R).FormattedValue)).ToArray()
    End Function

    ''' <summary>A new database with project 1 "Lake A" and its stations 1 "S1" and 2 "S2", (with Rows rows of station 1 in Field), and Data > Field open on them.</summary>
    Private Shared Function OpenField(Name As String, Optional Rows As Integer = 0) As fData
        Dim Main As fMain = NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""River A"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 1, ""S2"")")
        For I = 1 To Rows
            Execute("INSERT INTO Field (ID, StationID, [Date], Temperature) VALUES (" & I & ", 1, " & DateToS(DateSerial(2020, 3, I)) & ", " & I & ")")
        Next
        Main.GetData()
        Return ShowField()
    End Function

    ''' <summary>Data > Field, showing the rows of every project ticked in its tree.</summary>
    Private Shared Function ShowField() As fData
        Dim Main As fMain = MainWindow()
        Click(Main.rData, 1)
        Dim F As fData = Main.ActiveMdiChild
        For Each N As TreeNode In F.TV.Nodes
            N.Checked = True
        Next
        F.bView.PerformClick()
        Return F
    End Function

    ''' <summary>Project > Projects: a name already in use is refused as it is typed.</summary>
    <Fact>
    Public Sub ProjectsDuplicateNameIsRefused()
        Dim Main As fMain = NewDatabase("ProjectsDup")
        Click(Main.rProjectP)
        Dim F As fProjectP = MyProject.Forms.fProjectP
        Dim DT As DataTable = F.gData.DataSource
        Watch()
        TypeIn(F.gData, 0, "Name", "Lake A")
        Leave(F.gData, 1)
        ' The same name in another case, on the new row: the code's message, and the row is not added.
        TypeIn(F.gData, 1, "Name", "lake a")
        Assert.Equal({"Category already exists."}, Messages)
        Assert.Equal({"Lake A"}, DT.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("Name"))).ToArray())
        Press(F.bSave)
        Assert.Equal({"Lake A"}, Query("SELECT Name FROM Project").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Project > Stations: a station typed in goes to the project picked on the left.</summary>
    <Fact>
    Public Sub StationIsAddedToTheProjectPicked()
        Dim Main As fMain = NewDatabase("Stations")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""River A"", """")")
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""River B"", """")")
        Click(Main.rProjectS)
        Dim F As fProjectS = MyProject.Forms.fProjectS
        Leave(F.gDataP, 1)
        TypeIn(F.gData, 0, "Name", "North Bay")
        TypeIn(F.gData, 0, "X", "-12.5")
        TypeIn(F.gData, 0, "Distance", "3")
        Watch()
        Press(F.bSave)
        Dim R = Query("SELECT ProjectID, Name, X, Distance FROM Station").Rows
        Assert.Equal(1, R.Count)
        Assert.Equal({"2", "North Bay", "-12.5", "3"}, R(0).ItemArray.Select(Function(V) CStr(V)).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Project > Parameters: a parameter with a unit from the list, and its column in the category's table.</summary>
    <Fact>
    Public Sub ParameterWithAUnitFromTheListAddsItsColumn()
        Dim Main As fMain = NewDatabase("Parameters")
        Click(Main.rProjectPr)
        Dim F As fProjectPr = MyProject.Forms.fProjectPr
        Dim Categories As DataTable = F.gData.DataSource
        Leave(F.gData, Categories.Rows.IndexOf(Categories.Select("Name = 'Zooplankton Biomass'")(0)))
        Dim Parameters As DataTable = F.gDataD.DataSource
        Dim Row = Parameters.Rows.Count
        TypeIn(F.gDataD, Row, "Name", "Daphnia")
        Pick(F.gDataD, Row, 5, "mg/L")
        Watch()
        Press(F.bSaveD)
        Dim R = Query("SELECT UnitID FROM CategoryD WHERE CategoryID = 11 AND Name = 'Daphnia'").Rows
        Assert.Equal(5, CInt(R(0)(0)))
        Assert.Contains("Daphnia", Query("SELECT * FROM [Zooplankton Biomass]").Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName))
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Data > Field: rows added with a station from the list, a "&lt;" value saved as below-limit, a heading click sorts.</summary>
    <Fact>
    Public Sub DataRowsWithABelowLimitValueAreSavedAndSorted()
        Dim F As fData = OpenField("Data")
        Assert.True(F.gData.Splits(0).DisplayColumns(1).Locked)
        Pick(F.gData, 0, 2, "S1")
        TypeIn(F.gData, 0, "Date", "2020-03-05")
        TypeIn(F.gData, 0, "Temperature", "8")
        Pick(F.gData, 1, 2, "S2")
        TypeIn(F.gData, 1, "Date", "2020-03-05")
        TypeIn(F.gData, 1, "Temperature", "<0,50")
        Watch()
        Press(F.bSave)
        Dim R = Query("SELECT StationID, Temperature, [Temperature<] FROM Field ORDER BY StationID").Rows
        Assert.Equal({"1", "8", "False", "2", "0.5", "True"}, R.Cast(Of DataRow).SelectMany(Function(X) X.ItemArray).Select(Function(V) CStr(V)).ToArray())
        F.bClose.PerformClick()
        F = ShowField()
        Assert.Equal({"8", "<0.5"}, Shown(F.gData, "Temperature"))
        ClickHeading(F.gData, 6)
        Assert.Equal({"<0.5", "8"}, Shown(F.gData, "Temperature"))
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Data > Field: Set Station gives the selected rows the station picked in fSet.</summary>
    <Fact>
    Public Sub SetStationChangesTheSelectedRows()
        Dim F = OpenField("SetStation", 3)
        Dim D = View(F.gData)
        D.Rows(0).Selected = True
        D.Rows(2).Selected = True
        Watch(Function(Dialog)
                  Dim S As fSet = Dialog
                  S.TV.SelectedNode = S.TV.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(N) N.Text = "S2")
                  S.bOk.PerformClick()
                  Return True
              End Function)
        F.bSetPS.PerformClick()
        Press(F.bSave)
        Assert.Equal({2, 1, 2}, Query("SELECT StationID FROM Field ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(R) CInt(R(0))).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Data > Stratification: Set Station asks for a station and gives it to the selected rows.</summary>
    <Fact>
    Public Sub StratificationSetStationChangesTheSelectedRows()
        Dim Main As fMain = NewDatabase("StratificationSet")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""River A"", """")")
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""River B"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (3, 2, ""S3"")")
        For M = 3 To 5
            Execute("INSERT INTO Metalimnion VALUES (1, 1, " & DateToS(DateSerial(2020, M, 5)) & ", 1, 2)")
        Next
        Main.GetData()
        Click(Main.rData, 0)
        Dim F As fDataS = MyProject.Forms.fDataS
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        View(F.gData).Rows(0).Selected = True
        View(F.gData).Rows(2).Selected = True
        Dim Title As String = Nothing
        Watch(Function(Dialog)
                  Dim S As fSet = Dialog
                  Title = S.lTitle.Text
                  S.TV.SelectedNode = S.TV.Nodes(1).Nodes(0)
                  S.bOk.PerformClick()
                  Return True
              End Function)
        F.bSet.PerformClick()
        Press(F.bSave)
        Assert.Equal("Please select station for selected data", Title)
        Assert.Equal({"3 2020-03-05", "1 2020-04-05", "3 2020-05-05"}, Query("SELECT StationID, [Date] FROM Metalimnion ORDER BY [Date]").Rows.Cast(Of DataRow).
            Select(Function(R) $"{R(0)} {CDate(R(1)):yyyy-MM-dd}").ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Data > Stratification: a row deleted and saved, then another row's depth saved.</summary>
    <Fact>
    Public Sub StratificationSavesAgainAfterADelete()
        Dim Main As fMain = NewDatabase("StratificationTwice")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""River A"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        For M = 3 To 5
            Execute("INSERT INTO Metalimnion VALUES (Null, 1, " & DateToS(DateSerial(2020, M, 5)) & ", 1, 2)")
        Next
        Main.GetData()
        Click(Main.rData, 0)
        Dim F As fDataS = MyProject.Forms.fDataS
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        View(F.gData).Rows(2).Selected = True
        F.bDelete.PerformClick()
        Watch()
        Press(F.bSave)
        TypeIn(F.gData, 0, "DepthT", "3")
        Press(F.bSave)
        Assert.Equal({"3", "2"}, Query("SELECT DepthT FROM Metalimnion ORDER BY [Date]").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToArray())
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Project > Template: a parameter's column letter already in use is refused.</summary>
    <Fact>
    Public Sub TemplateRefusesALetterInUse()
        Dim Main As fMain = NewDatabase("Letters")
        Execute("INSERT INTO CategoryD VALUES (1, 0, 'Oxygen', 0, 'mg/L', 0, 0, 0, 'G', Null)")
        Click(Main.rProjectT)
        Dim F As fProjectT = MyProject.Forms.fProjectT
        Watch()
        TypeIn(F.gData, 1, "Column", "f")
        Assert.Equal({"Column 'F' is already used."}, Messages)
        Assert.Equal("G", CType(F.gData.DataSource, DataTable).Rows(1)("Column"))
        F.bClose.PerformClick()
    End Sub

    ''' <summary>Data > Stratification: a row's station from the list and a depth with a decimal comma are saved.</summary>
    <Fact>
    Public Sub StratificationRowTakesTheStationPickedAndADepth()
        Dim Main As fMain = NewDatabase("Stratification")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""River A"", """")")
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""River B"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 2, ""S2"")")
        Execute("INSERT INTO Metalimnion VALUES (1, 1, " & DateToS(#3/5/2020#) & ", 1, 2)")
        Main.GetData()
        Click(Main.rData, 0)
        Dim F As fDataS = MyProject.Forms.fDataS
        F.TV.Nodes(0).Checked = True
        F.bView.PerformClick()
        Pick(F.gData, 0, 1, "S2")
        TypeIn(F.gData, 0, "DepthT", "2,5")
        Watch()
        Press(F.bSave)
        Assert.Equal({"2", "1", "2.5"}, Query("SELECT StationID, DepthF, DepthT FROM Metalimnion").Rows(0).ItemArray.Select(Function(V) CStr(V)).ToArray())
        F.bClose.PerformClick()
    End Sub
End Class
