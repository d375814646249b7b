Imports SurfaceWaterManager.My

''' <summary>The start: the licence check.</summary>
Public Class StartTests

    <Fact>
    Public Sub LicenceCheckOpensActivationAndRefusesATypedKey()
        ' A main window that another test opened (with the check off) makes way for a new one.
        If MyProject.Forms.fMain.Visible Then MyProject.Forms.fMain.Close()
        Dim Main As fMain = MyProject.Forms.fMain
        Dim Seen As fActivationA = Nothing
        Watch(Function(F)
                  If TypeOf F IsNot fActivationA Then Return False
                  Seen = F
                  Seen.tKey.Text = "AAAA-BBBB-CCCC-DDDD"
                  Seen.bActivateN.PerformClick()
                  Seen.Close()
                  Return True
              End Function)
        Main.Show()
        Dim Until As Date = Now.AddSeconds(20)
        ' The program's message loop raises Idle when it has nothing to do; the test runs that loop.
        Do While Not Main.IsDisposed AndAlso Now < Until
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
        Loop
        Assert.NotNull(Seen)
        Assert.False(Main.KeyA.IsRegistered)
        Assert.Contains(Main.KeyA.ErrStr, Messages)
        ' Left unregistered, the activation form closes the main window.
        Assert.True(Main.IsDisposed)
    End Sub
End Class
