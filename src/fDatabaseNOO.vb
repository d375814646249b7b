Option Compare Text

Imports System.Data.Common
Imports System.IO
Imports Oracle.DataAccess.Client

''' <summary>
''' Oracle database (a user's schema at a data source): creates the template's structure and rows in it
''' (Open False, Database > New, default or by wizard) or connects to it (Open True, Database > Open). The
''' twin of fDatabaseNOS; the active database changes only once the server has answered.
''' </summary>
Public Class fDatabaseNOO
    Public Wizard As Boolean
    Public Open As Boolean

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.Close()
    End Sub

    Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
        If IsEmpty(tSource) OrElse IsEmpty(tUser) Then Exit Sub
        If Not Open And Not File.Exists(ApPath & "Template.XLSX") Then MsgBox("Can not find Template.XLSX", MsgBoxStyle.Exclamation) : Exit Sub

        Dim CS As New DbConnectionStringBuilder
        CS("Data Source") = tSource.Text
        CS("User Id") = tUser.Text
        CS("Password") = tPassword.Text
        Dim OldType As SvrType = DBType, OldA As OracleDataAdapter = DBAO
        Dim A As New OracleDataAdapter("SELECT Name FROM Category", CS.ConnectionString)
        Dim Found As Boolean
        Try
            A.Fill(New DataTable)
            Found = True
        Catch ex As Exception
            ' Open needs the program's tables; New needs a schema without them.
            If Open Then MsgBox(ex.Message, MsgBoxStyle.Exclamation) : Exit Sub
        End Try
        If Not Open And Found Then MsgBox("Database already exists.", MsgBoxStyle.Information) : Exit Sub
        DBAO = A
        DBType = SvrType.MSOracle
        If Not Open Then
            Try
                ConnectionOpen()
                For Each S As String In fDatabaseNOS.TemplateSQL()
                    ExecuteQuery(QSQL2(S))
                Next
                ConnectionClose()
                Directory.CreateDirectory(DesktopPath) ' a desktop folder may be missing outside Windows
                File.Copy(ApPath & "Template.XLSX", DesktopPath & tSource.Text & " Template File.XLSX", True)
            Catch ex As Exception
                DBAO.SelectCommand.Connection.Close()
                DBType = OldType
                DBAO = OldA
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
        End If
        DBFile = tUser.Text & "@" & tSource.Text
        DBName = tSource.Text
        fMain.SetStatus()
        ' Hidden first and closed (and disposed) after: under Mono a modal form disposed before the next
        ' ShowDialog (the wizard's Step 1) makes that one return at once.
        Me.Hide()
        If Wizard Then fDatabaseP.ShowDialog() Else fMain.GetData()
        Me.Close()
    End Sub

    Private Sub fDatabaseNOO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub fDatabaseNOO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = IIf(Open, "Open Oracle Database", IIf(Wizard, "New Database By Wizard: Oracle", "New Oracle Database"))
        Label1.Text = IIf(Open, "Please fill in the database to connect to", "Please fill in the database to create")
    End Sub
End Class
