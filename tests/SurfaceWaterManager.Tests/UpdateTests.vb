''' <summary>Help > Activation > Update: fActivationU with the updater's folder standing in for its server.</summary>
Public Class UpdateTests

    ''' <summary>A folder offering Version with a file of Size bytes, named by UPDATE_FOLDER.</summary>
    Private Function Offer(Version As String, Size As Integer) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "Update-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Name As String = Guid.NewGuid().ToString("N") & ".cab"
        File.WriteAllBytes(Path.Combine(Folder, Name), Enumerable.Range(0, Size).Select(Function(I) CByte(I Mod 251)).ToArray())
        File.WriteAllLines(Path.Combine(Folder, "Update.ini"), {"Title=Surface Water Manager", "Version=" & Version, "Size=" & Size, "Description=" & Folder, "File=" & Name})
        ' The variable is set for the whole process, so each test calls Offer before it creates
        ' fActivationU, and the form reads the most recent offer.
        Environment.SetEnvironmentVariable("UPDATE_FOLDER", Folder)
        Return Path.Combine(Folder, Name)
    End Function

    ''' <summary>Runs the message loop until Done or 20 seconds.</summary>
    Private Sub Pump(Done As Func(Of Boolean))
        Dim Until As Date = Now.AddSeconds(20)
        ' Done is checked before each pass; after 20 seconds the loop returns without failing, and
        ' the assertion that follows reports the timeout.
        Do Until Done() OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    <Fact>
    Public Sub NoNewerVersionIsUpToDate()
        ' The offered version equals the program's own assembly version, so nothing is newer.
        Offer(GetType(fMain).Assembly.GetName().Version.ToString(), 1000)
        Dim F As New fActivationU
        F.Show()
        Assert.Equal("This software is already up to date.", F.lUpdate.Text)
        Assert.False(F.bDownload.Enabled)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub NewerVersionIsFoundDownloadedAndOfferedForInstall()
        Offer("99.0.0.0", 300000)
        Dim F As New fActivationU
        F.Show()
        Assert.Equal("Update found.", F.lUpdate.Text)
        Assert.Equal("Surface Water Manager Version 99.0.0.0", F.lVersion.Text)
        ' The size is shown in kilobytes to two decimals, e.g. 300000 / 1024 = 292.96875, shown as
        ' 292.97.
        Assert.Equal("Size :  292.97 KB", F.lSize.Text)
        F.bDownload.PerformClick()
        ' The download completes while the message loop runs, and the button then reads Install.
        Pump(Function() F.bDownload.Text = "Install")
        Assert.Equal("Install", F.bDownload.Text)
        Assert.Equal(300000, New FileInfo(F.KeyU.UpdateCheck.UpdateFile).Length)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub CancelStopsTheDownload()
        Offer("99.0.0.0", 3000000)
        Dim F As New fActivationU
        F.Show()
        F.bDownload.PerformClick()
        ' The test waits for the first progress so the close lands mid-copy; 3,000,000 bytes
        ' leaves room for later ticks.
        Pump(Function() F.rProgress.Value > 0)
        F.bClose.PerformClick()
        Dim Stopped As Integer = F.rProgress.Value
        ' Ticks that would have followed have time to come.
        For I = 1 To 30 : Application.DoEvents() : Threading.Thread.Sleep(10) : Next
        Assert.True(Stopped > 0 AndAlso Stopped < 3000000)
        ' An unchanged value after the extra ticks shows that closing stopped the progress.
        Assert.Equal(Stopped, F.rProgress.Value)
        Assert.Equal("Download", F.bDownload.Text)
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub FileThatCannotBeCopiedFails()
        Dim Offered As String = Offer("99.0.0.0", 1000)
        Dim F As New fActivationU
        F.Show()
        ' The form has already read Update.ini when it was shown, so removing the file makes only
        ' the copy fail.
        File.Delete(Offered)
        F.bDownload.PerformClick()
        Pump(Function() F.lUpdate.Text <> "Update found.")
        Assert.Equal("Download failed.", F.lUpdate.Text)
        F.bClose.PerformClick()
    End Sub
End Class
