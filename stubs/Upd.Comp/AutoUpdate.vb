' Stand-in for the updater (Upd.Comp), written from the program's callers. The update server
' cannot be reached; its replacement is a folder on this machine:
'   the environment variable UPDATE_FOLDER, else the appSettings key "UpdateFolder" of the
'   program's config, else the folder "Update" beside the program.
' That folder holds Update.ini (lines Key=Value) and the offered update file:
'   Title=Surface Water Manager
'   Version=1.1.0.0                          compared with the version of the program asking
'                                            (the assembly that calls SetAction)
'   Size=123456                              bytes (optional: the file's length)
'   Description=http://... or a file path     opened by the Description button
'   File=SurfaceWaterManager.cab             name in that folder, or a full path
' Checking raises OnUpToDate, OnReadyDownload, or OnReadyInstall when that version is already
' downloaded; downloading copies the file in chunks on a Windows Forms timer (so every event is
' raised on the UI thread) into the temp folder, raising OnDownloadProgress and then
' OnDownloadSuccess, or OnDownloadFail when the folder, Update.ini or the file is unusable.
Imports System.ComponentModel
Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Upd.Comp

    Public Enum TAction
        acnCheck
        acnDownload
        acnCancel
    End Enum

    Public Enum TAutoCheckForUpdate
        acfudetect
    End Enum

    Public Enum TConfirmation
        cfAll
    End Enum

    Public Enum TExecution
        exeUpdaterallusers
    End Enum

    Public Enum TNotification
        ntfModal
    End Enum

    Public Enum TStyle
        dtlwof
    End Enum

    Public Enum TUpdateType
        GeneralUpdate
    End Enum

    Public Enum TUpdaterSetting
        ustatuslocal
    End Enum

    Public Enum TUpdaterStartup
        uesbyUpdater
    End Enum

    ''' <summary>How a separate updater program would run (settings only).</summary>
    Public Class Updater
        Public Property AutoCheckForUpdate As TAutoCheckForUpdate
        Public Property CaptionPrefix As String = ""
        Public Property Confirmation As TConfirmation
        Public Property Execution As TExecution
        Public Property ExecutionCommandLine As String = ""
        Public Property ExecutionParameter As String = ""
        Public Property Notification As TNotification
        Public Property RetryInterval As Integer
        Public Property Style As TStyle
    End Class

    ''' <summary>The update offered by the last check.</summary>
    Public Class UpdateStatus
        Public Property Title As String = ""
        Public Property VersionStr As String = ""
        Public Property DownloadSize As Long
        Public Property DescriptionURL As String = ""

        Public ReadOnly Property DownloadSizeStr As String
            Get
                If DownloadSize < 1024 Then Return DownloadSize & " bytes"
                If DownloadSize < 1048576 Then Return Format(DownloadSize / 1024, "0.##") & " KB"
                Return Format(DownloadSize / 1048576, "0.##") & " MB"
            End Get
        End Property
    End Class

    ''' <summary>Where the offered update is (or will be) on this computer once downloaded.</summary>
    Public Class UpdateCheckInfo
        Public Property UpdateFile As String = ""
    End Class

    Public Class UpdaterEventArgs
        Inherits EventArgs
        Public ReadOnly Property Status As UpdateStatus

        Public Sub New(ByVal status As UpdateStatus)
            Me.Status = status
        End Sub
    End Class

    Public Class DownloadProgressEventArgs
        Inherits EventArgs
        ''' <summary>Bytes received so far.</summary>
        Public ReadOnly Property Received As Long

        Public Sub New(ByVal received As Long)
            Me.Received = received
        End Sub
    End Class

    Public Class ErrorEventArgs
        Inherits EventArgs
    End Class

    Public Class AutoUpdate
        Inherits Component
        Implements ISupportInitialize

        Private WithEvents Ticker As New Timer With {.Interval = 10}
        Private Source As Stream
        Private Target As Stream
        Private SourceFile As String = ""
        Private ChunkSize As Integer
        Private Received As Long

        Public Event OnUpToDate(ByVal sender As Object, ByVal e As UpdaterEventArgs)
        Public Event OnReadyDownload(ByVal sender As Object, ByVal e As UpdaterEventArgs)
        Public Event OnReadyInstall(ByVal sender As Object, ByVal e As UpdaterEventArgs)
        Public Event OnDownloadProgress(ByVal sender As Object, ByVal e As DownloadProgressEventArgs)
        Public Event OnDownloadSuccess(ByVal sender As Object, ByVal e As EventArgs)
        Public Event OnDownloadFail(ByVal sender As Object, ByVal e As ErrorEventArgs)

        Public Property Active As Boolean
        Public Property AppPath As String = ""
        Public Property ForceToTerminate As Boolean
        Public Property Interval As Integer
        Public Property KeyID As UInteger
        Public Property KeyIDEx1 As UInteger
        Public Property ProgramID As Integer
        Public Property SilentMode As Boolean
        Public Property UpdateType As TUpdateType
        Public Property Updater As New Updater
        Public Property UpdaterSetting As TUpdaterSetting
        Public Property UpdaterStartup As TUpdaterStartup
        Public Property UserID As Integer

        Public ReadOnly Property Status As New UpdateStatus
        Public ReadOnly Property UpdateCheck As New UpdateCheckInfo

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The folder standing in for the update server.</summary>
        Private Shared Function ServerFolder() As String
            Dim F As String = Environment.GetEnvironmentVariable("UPDATE_FOLDER")
            If String.IsNullOrEmpty(F) Then F = ConfigurationManager.AppSettings("UpdateFolder")
            If String.IsNullOrEmpty(F) Then F = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Update")
            Return F
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub SetAction(ByVal action As TAction)
            Select Case action
                Case TAction.acnCheck : Check(Assembly.GetCallingAssembly())
                Case TAction.acnDownload : StartDownload()
                Case TAction.acnCancel : StopDownload(False)
            End Select
        End Sub

        ''' <summary>Reads Update.ini and compares its version with the program's own.</summary>
        Private Sub Check(ByVal program As Assembly)
            If Not ReadOffer() Then
                RaiseEvent OnDownloadFail(Me, New ErrorEventArgs)
                Return
            End If
            Dim Own As Version = program.GetName().Version
            Dim Offered As Version = Nothing
            If Not Version.TryParse(Status.VersionStr, Offered) OrElse Offered <= Own Then
                RaiseEvent OnUpToDate(Me, New UpdaterEventArgs(Status))
            ElseIf File.Exists(UpdateCheck.UpdateFile) AndAlso New FileInfo(UpdateCheck.UpdateFile).Length = Status.DownloadSize Then
                RaiseEvent OnReadyInstall(Me, New UpdaterEventArgs(Status))
            Else
                RaiseEvent OnReadyDownload(Me, New UpdaterEventArgs(Status))
            End If
        End Sub

        ''' <summary>Fills Status and UpdateCheck from Update.ini; False when it or the file cannot be read.</summary>
        Private Function ReadOffer() As Boolean
            Dim Folder As String = ServerFolder()
            Dim Ini As String = Path.Combine(Folder, "Update.ini")
            If Not File.Exists(Ini) Then Return False
            Dim Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each L As String In File.ReadAllLines(Ini)
                Dim P As Integer = L.IndexOf("="c)
                If P > 0 Then Values(L.Substring(0, P).Trim()) = L.Substring(P + 1).Trim()
            Next
            Dim V As String = ""
            If Not Values.TryGetValue("File", V) OrElse V = "" Then Return False
            SourceFile = Path.Combine(Folder, V)
            If Not File.Exists(SourceFile) Then Return False
            Status.Title = If(Values.TryGetValue("Title", V), V, "")
            Status.VersionStr = If(Values.TryGetValue("Version", V), V, "")
            Status.DescriptionURL = If(Values.TryGetValue("Description", V), V, "")
            Dim Size As Long
            If Values.TryGetValue("Size", V) AndAlso Long.TryParse(V, Size) Then
                Status.DownloadSize = Size
            Else
                Status.DownloadSize = New FileInfo(SourceFile).Length
            End If
            UpdateCheck.UpdateFile = Path.Combine(Path.GetTempPath(), "Upd.Comp", Path.GetFileName(SourceFile))
            Return True
        End Function

        Private Sub StartDownload()
            StopDownload(False)
            Try
                If SourceFile = "" AndAlso Not ReadOffer() Then Throw New FileNotFoundException("No update offered")
                Directory.CreateDirectory(Path.GetDirectoryName(UpdateCheck.UpdateFile))
                Source = File.OpenRead(SourceFile)
                Target = File.Create(UpdateCheck.UpdateFile & ".part")
            Catch ex As Exception
                StopDownload(True)
                Return
            End Try
            Received = 0
            ChunkSize = CInt(Math.Max(4096, Math.Min(1048576, Status.DownloadSize \ 50)))
            Ticker.Start()
        End Sub

        ''' <summary>Copies one chunk per tick; the last tick checks the size and puts the file in place.</summary>
        Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
            Try
                Dim Buffer(ChunkSize - 1) As Byte
                Dim N As Integer = Source.Read(Buffer, 0, ChunkSize)
                If N > 0 Then
                    Target.Write(Buffer, 0, N)
                    Received += N
                    RaiseEvent OnDownloadProgress(Me, New DownloadProgressEventArgs(Received))
                    Return
                End If
                Ticker.Stop()
                Source.Close() : Target.Close()
                If Received <> Status.DownloadSize Then Throw New IOException("Size differs from the offered size")
                If File.Exists(UpdateCheck.UpdateFile) Then File.Delete(UpdateCheck.UpdateFile)
                File.Move(UpdateCheck.UpdateFile & ".part", UpdateCheck.UpdateFile)
                Source = Nothing : Target = Nothing
                RaiseEvent OnDownloadSuccess(Me, EventArgs.Empty)
            Catch ex As Exception
                StopDownload(True)
            End Try
        End Sub

        ''' <summary>Stops a running download and removes its partial file; Failed raises OnDownloadFail.</summary>
        Private Sub StopDownload(ByVal failed As Boolean)
            Ticker.Stop()
            If Source IsNot Nothing Then Source.Close() : Source = Nothing
            If Target IsNot Nothing Then Target.Close() : Target = Nothing
            Try
                If File.Exists(UpdateCheck.UpdateFile & ".part") Then File.Delete(UpdateCheck.UpdateFile & ".part")
            Catch ex As IOException
            End Try
            If failed Then RaiseEvent OnDownloadFail(Me, New ErrorEventArgs)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then StopDownload(False) : Ticker.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
