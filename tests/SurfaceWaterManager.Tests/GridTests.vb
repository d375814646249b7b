Imports System.Reflection
Imports C1.Win.C1TrueDBGrid
Imports SurfaceWaterManager.My

''' <summary>The grid jobs (issue 5) driven through the forms' own grids: cells typed and ended as a user does.</summary>
Public Class GridTests

    ''' <summary>The DataGridView the grid shows its rows in.</summary>
    Private Shared Function View(G As C1TrueDBGrid) As DataGridView
        Return G.Controls.OfType(Of DataGridView)().First()
    End Function

    ''' <summary>Moves to a cell (row, column by name) of the grid, types Text into it and ends the edit.</summary>
    Private Shared Sub TypeIn(G As C1TrueDBGrid, Row As Integer, Col As String, Text As String)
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
    Private Shared Sub Leave(G As C1TrueDBGrid, Row As Integer)
        Dim D = View(G)
        D.CurrentCell = D(D.CurrentCellAddress.X, Row)
        Application.DoEvents()
    End Sub


    ''' <summary>Picks the line starting with Text from the drop-down list of a cell (row, column index).</summary>
    Private Shared Sub Pick(G As C1TrueDBGrid, Row As Integer, Col As Integer, Text As String)
        Dim D = View(G)
        D.Focus()
        D.CurrentCell = D(Col, Row)
        Application.DoEvents()
        D.BeginEdit(True)
        Application.DoEvents()
        Dim L = G.Controls.OfType(Of ListBox)().First(Function(X) X.Visible)
        L.SelectedIndex = L.Items.Cast(Of Object).ToList().FindIndex(Function(I) CStr(I).StartsWith(Text))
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

    <Fact>
    Public Sub ProjectsDuplicateNameIsRefused()
        Dim Main As fMain = NewDatabase("ProjectsDup")
        Click(Main.rProjectP)
        Dim F As fProjectP = MyProject.Forms.fProjectP
        Dim DT As DataTable = F.gData.DataSource
        Watch()
        TypeIn(F.gData, 0, "Name", "Lake A")
        Leave(F.gData, 1)
        TypeIn(F.gData, 1, "Name", "lake a")
        Assert.Equal({"Category already exists."}, Messages)
        Assert.Equal({"Lake A"}, DT.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("Name"))).ToArray())
        F.bSave.PerformClick()
        Assert.Equal({"Lake A"}, Query("SELECT Name FROM Project").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToArray())
        F.bClose.PerformClick()
    End Sub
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
End Class
