Option Compare Text

''' <summary>
''' The program's global state: the active database, its adapters, the working folders, the
''' colours and the flags the forms share.
''' </summary>
Public Module mVariable

    ''' <summary>The kind of the active database, as DBType holds it.</summary>
    Public Enum SvrType
        MSAccess = 0
        MSSQL = 1
        MSOracle = 2
    End Enum

    ' Esc sets it; long jobs stop when they read it.
    Public Cancel As Boolean

    ' Folders: the program's own (set at start), the scratch folder for report files, the default
    ' database folder and the desktop, where the template workbooks go. Each ends with the separator.
    Public ApPath As String
    Public ADPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SurfaceWaterManager") & IO.Path.DirectorySeparatorChar
    Public DBPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SurfaceWaterManager") & IO.Path.DirectorySeparatorChar
    Public DesktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & IO.Path.DirectorySeparatorChar
    ' The station page that the reports and the map show.
    Public HTMLS As String = ADPath & "Satellite.HTML"

    ' Active database: 0 MS Access, 1 MS SQL, 2 Oracle (SvrType).
    Public DBType As SvrType
    Public DBFile As String
    Public DBName As String
    Public DBA As OleDb.OleDbDataAdapter
    Public DBAS As SqlClient.SqlDataAdapter
    Public DBAO As Oracle.DataAccess.Client.OracleDataAdapter

    ' Query pieces that differ between the database kinds (set by fMain.SetStatus).
    Public QFrom As String
    Public QAS As String
    Public QLen As String

    ' The file chosen in the last save dialog.
    Public FileName As String
    ' True while fProjectT (template columns) is open.
    Public Template As Boolean
    ' The grid that the fSet dialog changes.
    Public gSet As C1.Win.C1TrueDBGrid.C1TrueDBGrid

    ' Colour profile ([Misc Color]) and the default series colour.
    Public MiscColor(13) As Color
    Public DefaultColor As Color = Color.FromArgb(79, 129, 189)

End Module
