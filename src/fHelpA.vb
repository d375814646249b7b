Option Compare Text
''' <summary>
''' Fills an about box from the program's assembly details and the registration state reported by
''' fMain.KeyA, and disposes the form once it closes.
''' </summary>
Public Class fHelpA

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        Me.Close()
    End Sub

    Private Sub fHelpA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub fHelpA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Name, version and copyright come from the program's own assembly information.
        With My.Application.Info
            lName.Text = .ProductName
            lVersion.Text = "Version " & .Version.ToString()
            lCopyright.Text = .Copyright
        End With
        ' KeyA.IsRegistered is checked each time the form loads, so the text follows the current
        ' registration state.
        lRegistered.Text = IIf(fMain.KeyA.IsRegistered(), "This copy is registered.", "This copy is not registered.")
    End Sub

End Class
