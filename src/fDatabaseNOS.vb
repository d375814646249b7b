Option Compare Text

Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' MS SQL database: creates a new one on a server with the template's structure and rows (Open False,
''' Database > New, default or by wizard) or connects to an existing one (Open True, Database > Open).
''' The active database changes only once the server has answered.
''' </summary>
Public Class fDatabaseNOS
    Public Wizard As Boolean
    Public Open As Boolean

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.Close()
    End Sub

    Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
        If IsEmpty(tServer) OrElse IsEmpty(tDatabase) OrElse (Not cWindows.Checked AndAlso IsEmpty(tUser)) Then Exit Sub
        If Not Open And Not File.Exists(ApPath & "Template.XLSX") Then MsgBox("Can not find Template.XLSX", MsgBoxStyle.Exclamation) : Exit Sub

        Dim CS As New SqlConnectionStringBuilder
        CS.DataSource = tServer.Text
        CS.IntegratedSecurity = cWindows.Checked
        If Not cWindows.Checked Then CS.UserID = tUser.Text : CS.Password = tPassword.Text
        Dim OldType As SvrType = DBType, OldA As SqlDataAdapter = DBAS
        Try
            If Not Open Then
                ' The database itself, from master; its name goes in as a parameter.
                CS.InitialCatalog = "master"
                Dim Cmd As New SqlCommand("DECLARE @S nvarchar(300) = N'CREATE DATABASE ' + QUOTENAME(@Name); EXEC (@S)", New SqlConnection(CS.ConnectionString))
                Cmd.Parameters.AddWithValue("@Name", tDatabase.Text)
                Cmd.Connection.Open()
                Cmd.ExecuteNonQuery()
                Cmd.Connection.Close()
            End If
            CS.InitialCatalog = tDatabase.Text
            Dim A As New SqlDataAdapter("SELECT Name FROM Category", CS.ConnectionString)
            If Open Then A.Fill(New DataTable) ' an error here leaves the globals as they were
            DBAS = A
            DBType = SvrType.MSSQL
            If Not Open Then
                ConnectionOpen()
                For Each S As String In TemplateSQL()
                    ExecuteQuery(QSQL2(S))
                Next
                ConnectionClose()
                Directory.CreateDirectory(DesktopPath) ' a desktop folder may be missing outside Windows
                File.Copy(ApPath & "Template.XLSX", DesktopPath & tDatabase.Text & " Template File.XLSX", True)
            End If
        Catch ex As Exception
            If DBAS IsNot OldA Then DBAS.SelectCommand.Connection.Close()
            DBType = OldType
            DBAS = OldA
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        DBFile = tDatabase.Text & " (" & tServer.Text & ")"
        DBName = tDatabase.Text
        fMain.SetStatus()
        ' Hidden first and closed (and disposed) after: under Mono a modal form disposed before the next
        ' ShowDialog (the wizard's Step 1) makes that one return at once.
        Me.Hide()
        If Wizard Then fDatabaseP.ShowDialog() Else fMain.GetData()
        Me.Close()
    End Sub

    Private Sub cWindows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cWindows.CheckedChanged
        tUser.Enabled = Not cWindows.Checked
        tPassword.Enabled = Not cWindows.Checked
    End Sub

    Private Sub fDatabaseNOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub fDatabaseNOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = IIf(Open, "Open MS SQL Database", IIf(Wizard, "New Database By Wizard: MS SQL", "New MS SQL Database"))
        Label1.Text = IIf(Open, "Please fill in the database to connect to", "Please fill in the database to create")
        cWindows_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The tables and rows of Template.MDB (src/Template.sql) in the types of the active server, DBType 1
    ''' (MS SQL) or 2 (Oracle), as fProjectPr and fDatabasePr write them; QSQL2 makes [names] "names" for Oracle.
    ''' </summary>
    Friend Shared Function TemplateSQL() As Collection
        Dim O As Boolean = (DBType = SvrType.MSOracle)
        Dim B As String = IIf(O, "number(3)", "tinyint")        ' Byte
        Dim N As String = IIf(O, "number(5)", "smallint")       ' Integer
        Dim L As String = IIf(O, "number(10)", "int")           ' Long
        Dim Y As String = IIf(O, "number(1) DEFAULT 0 NOT Null", "bit NOT Null DEFAULT 0") ' Yes/No
        Dim S As New Collection From {
            "CREATE TABLE Project (ID " & B & " PRIMARY KEY, Name " & T(50) & ", SurfaceName " & T(100) & ", Description " & T(4000) & ")",
            "CREATE TABLE Station (ID " & N & " PRIMARY KEY, ProjectID " & B & ", Name " & T(50) & ", X float, Y float, [Group] " & T(50) & ", Distance float, Color " & L & ")",
            "CREATE TABLE Category (ID " & B & " PRIMARY KEY, [Lock] " & Y & ", Name " & T(64) & ", ColumnS " & T(3) & ", ColumnD " & T(3) & ", ColumnDpF " & T(3) & ", ColumnDpT " & T(3) & ")",
            "CREATE TABLE CategoryD (CategoryID " & B & ", [Lock] " & Y & ", Name " & T(64) & ", UnitID " & L & ", Unit " & T(50) & ", LimitH float, LimitL float, LimitD float, [Column] " & T(3) & ", Color " & L & ", PRIMARY KEY (CategoryID, Name))",
            "CREATE TABLE Unit (ID " & L & " PRIMARY KEY, Name " & T(20) & ", Description " & T(100) & ", Type " & B & ")",
            "CREATE TABLE Metalimnion (ProjectID " & B & ", StationID " & N & ", [Date] date, DepthF real, DepthT real)",
            "CREATE TABLE [Misc Color] (Trend " & L & ", Epilimnion " & L & ", Metalimnion " & L & ", Hypolimnion " & L & ", Isothermal " & L & ", EpilimnionLine " & L & ", MetalimnionLine " & L & ", HypolimnionLine " & L & ", DistanceStation " & L & ", RangeMin " & L & ", RangeMax " & L & ", HistogramMean " & L & ", LoadingLimit " & L & ", TrophicState " & L & ")",
            "INSERT INTO Unit VALUES (1, 'ft', 'feet', 1)",
            "INSERT INTO Unit VALUES (2, 'm', 'meters', 1)",
            "INSERT INTO Unit VALUES (3, 'cfs', 'cubic feet per second', 2)",
            "INSERT INTO Unit VALUES (4, 'm³/s', 'cubic meters per second', 2)",
            "INSERT INTO Unit VALUES (5, 'mg/L', 'milligrams per liter', 3)",
            "INSERT INTO Unit VALUES (6, 'µg/L', 'micrograms per liter', 3)",
            "INSERT INTO Unit VALUES (7, '#/L', 'organisms per liter', 3)",
            "INSERT INTO Unit VALUES (8, 'cells/mL', 'cells per milliliter', 3)",
            "INSERT INTO Unit VALUES (9, 'mg/m³', 'milligrams per cubic meter', 3)"}
        ' The categories the program names, locked, with their parameters (the plankton's Total unlocked, as
        ' fDatabasePr expects) and their data tables.
        For Each C As String() In {({"1", "Field", "B", "C", "D", "E", "Temperature", "0", "°C", "F", "1"}),
                                   ({"2", "Elevation", "", "B", "", "", "Elevation", "1", "", "C", "1"}),
                                   ({"3", "Flow", "B", "C", "", "", "Flow", "3", "", "D", "1"}),
                                   ({"10", "Zooplankton Concentration", "B", "C", "D", "E", "Total", "7", "", "F", "0"}),
                                   ({"11", "Zooplankton Biomass", "B", "C", "D", "E", "Total", "6", "", "F", "0"}),
                                   ({"12", "Phytoplankton Concentration", "B", "C", "D", "E", "Total", "8", "", "F", "0"}),
                                   ({"13", "Phytoplankton Biomass", "B", "C", "D", "E", "Total", "9", "", "F", "0"})}
            S.Add("INSERT INTO Category VALUES (" & C(0) & ", 1, '" & C(1) & "', '" & C(2) & "', '" & C(3) & "', '" & C(4) & "', '" & C(5) & "')")
            S.Add("INSERT INTO CategoryD VALUES (" & C(0) & ", " & C(10) & ", '" & C(6) & "', " & C(7) & ", '" & C(8) & "', 0, 0, 0, '" & C(9) & "', Null)")
            S.Add("CREATE TABLE [" & C(1) & "] (ID " & L & " PRIMARY KEY, ProjectID " & B & ", StationID " & N & ", [Date] date, DepthF real, DepthT real, [" & C(6) & "] float, [" & C(6) & "<] " & Y & ")")
        Next
        Return S
    End Function

    Private Shared Function T(ByVal Size As Integer) As String
        Return IIf(DBType = SvrType.MSOracle, "varchar2(", "nvarchar(") & Size & ")"
    End Function
End Class
