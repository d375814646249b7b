Option Compare Text
Public Class fActivationU
    Dim Download As Boolean
    Dim Cancel As Boolean

    ''' <summary>
    ''' The same button acts as Cancel while a download runs, because Enable(False) relabels it.
    ''' Option Compare Text makes this label test ignore case.
    ''' </summary>
    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        If bClose.Text = "Cancel" Then
            ' Asks the updater to stop the transfer, then restores the idle layout so a new
            ' download can be started.
            KeyU.SetAction(Upd.Comp.TAction.acnCancel)
            Enable(True)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the description address reported by the updater's status with the default handler for
    ''' that address.
    ''' </summary>
    Private Sub bDescription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bDescription.Click
        System.Diagnostics.Process.Start(KeyU.Status.DescriptionURL)
    End Sub

    Private Sub bDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDownload.Click
        ' The button reads Install once OnDownloadSuccess or OnReadyInstall has run; otherwise a
        ' click starts the download.
        If bDownload.Text = "Install" Then
            ' A True result from MainProgress abandons the install before the user is warned.
            If MainProgress(True) Then Exit Sub


            MsgBox("This software will be closed after updating is finished.", MsgBoxStyle.Information)
            Dim UpdFile As String = KeyU.UpdateCheck.UpdateFile
            Dim cabF As String = ADPath & "SurfaceWaterManager.cab"
            Dim ExpF As String = ADPath & "SurfaceWaterManager.bat"
            ' The last four characters of the update file pick the install route. For "upd.cab"
            ' (length 7), Mid starts at position 4 and yields ".cab".
            If Mid(UpdFile, Len(UpdFile) - 3) = ".cab" Then
                ' Old copies are removed first, since File.Copy refuses to overwrite an existing
                ' file.
                If System.IO.File.Exists(cabF) Then System.IO.File.Delete(cabF)
                If System.IO.File.Exists(ExpF) Then System.IO.File.Delete(ExpF)
                System.IO.File.Copy(UpdFile, cabF)
                Dim sw As New System.IO.StreamWriter(ExpF)
                ' The batch expands every file from the cabinet into the application folder, then
                ' deletes the cabinet. ApPath is passed with its last character dropped.
                sw.WriteLine("expand """ & cabF & """ -f:* """ & Mid(ApPath, 1, Len(ApPath) - 1) & """")
                sw.WriteLine("del """ & cabF & """")
                sw.Close()
                sw.Dispose()
                ' The batch is started only after both forms are closed, so it runs while the
                ' application shuts down.
                Me.Close()
                fMain.Close()
                System.Diagnostics.Process.Start(ExpF)
            ElseIf Mid(UpdFile, Len(UpdFile) - 3) = ".exe" Then
                lUpdate.Text = "Uninstalling current version..."
                Dim server As Object, collection As Object, Item As Object
                ' Queries WMI for installed products matching the name and uninstalls each match
                ' before the new installer is launched.
                server = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\cimv2")
                collection = server.ExecQuery("Select * from Win32_Product Where Name = 'Surface Water Manager'")
                For Each Item In collection
                    Item.Uninstall()
                Next
                Me.Close()
                fMain.Close()
                System.Diagnostics.Process.Start(KeyU.UpdateCheck.UpdateFile)
            End If
        Else
            Enable(False)
            KeyU.SetAction(Upd.Comp.TAction.acnDownload)
        End If
    End Sub
    Private Sub fActivationU_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Opening the form starts an update check. Its outcome arrives through OnReadyDownload,
    ''' OnReadyInstall or OnUpToDate.
    ''' </summary>
    Private Sub fActivationU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KeyU.SetAction(Upd.Comp.TAction.acnCheck)
    End Sub

    Private Sub KeyU_OnDownloadFail(ByVal sender As System.Object, ByVal e As Upd.Comp.ErrorEventArgs) Handles KeyU.OnDownloadFail
        lUpdate.Text = "Download failed."
        Enable(True)
    End Sub
    Private Sub KeyU_OnDownloadProgress(ByVal sender As System.Object, ByVal e As Upd.Comp.DownloadProgressEventArgs) Handles KeyU.OnDownloadProgress
        ' Received must stay within the Maximum set in OnReadyDownload, or the ProgressBar throws.
        rProgress.Value = CInt(e.Received)
    End Sub
    Private Sub KeyU_OnDownloadSuccess(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyU.OnDownloadSuccess
        bDownload.Text = "Install"
        Enable(True)
    End Sub
    Private Sub KeyU_OnReadyDownload(ByVal sender As System.Object, ByVal e As Upd.Comp.UpdaterEventArgs) Handles KeyU.OnReadyDownload
        lUpdate.Text = "Update found."
        lVersion.Text = e.Status.Title & " Version " & e.Status.VersionStr
        lSize.Text = "Size :  " & e.Status.DownloadSizeStr
        ' Maximum is set only here, so an update reported through OnReadyInstall leaves the bar
        ' with its existing range.
        rProgress.Maximum = CInt(e.Status.DownloadSize)
        bDownload.Enabled = True
        bDescription.Enabled = True
    End Sub
    Private Sub KeyU_OnReadyInstall(ByVal sender As Object, ByVal e As Upd.Comp.UpdaterEventArgs) Handles KeyU.OnReadyInstall
        lUpdate.Text = "Updates are ready to be installed."
        lVersion.Text = KeyU.Status.Title & " Version " & KeyU.Status.VersionStr
        lSize.Text = "Size :  " & KeyU.Status.DownloadSizeStr
        bDownload.Text = "Install"
        bDownload.Enabled = True
        bDescription.Enabled = True
    End Sub
    Private Sub KeyU_OnUpToDate(ByVal sender As System.Object, ByVal e As Upd.Comp.UpdaterEventArgs) Handles KeyU.OnUpToDate
        lUpdate.Text = "This software is already up to date."
    End Sub

    ''' <summary>
    ''' True shows the idle layout: Download usable, button labeled Close, progress hidden. False
    ''' shows the busy layout, with Cancel and a visible progress bar reset to zero.
    ''' </summary>
    Sub Enable(ByVal Flag As Boolean)
        bDownload.Enabled = Flag
        bClose.Text = IIf(Flag, "Close", "Cancel")
        lStatus.Visible = Not Flag
        rProgress.Visible = Not Flag
        rProgressL1.Visible = Not Flag
        rProgressL2.Visible = Not Flag

        If Flag = True Then
        Else
            ' Pending messages are processed so the relabeled and shown controls repaint before
            ' the progress is reset.
            My.Application.DoEvents()
            rProgress.Value = 0
            Cancel = False
        End If
    End Sub

End Class
