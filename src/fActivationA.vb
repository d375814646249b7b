Option Compare Text

Imports Ekc.Comp

''' <summary>
''' Dialog that activates KeyA either online from the key typed in tKey or offline from the code
''' typed in tCode; both buttons and the Enter key lead into ActivateKey.
''' </summary>
Public Class fActivationA
    ''' <summary>
    ''' Read by every activation path and by FormClosed with no null check, so the caller must
    ''' assign it before the dialog is shown.
    ''' </summary>
    Public KeyA As KeyActivation

    Private Sub bActivateF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bActivateF.Click
        ActivateKey(False)
    End Sub

    Private Sub bActivateN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bActivateN.Click
        ActivateKey(True)
    End Sub

    Private Sub fActivationA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' As in fActivationD, the main form closes whenever the product is left unregistered; it
        ' closes once this dialog's loop has ended, since Mono leaves a form that a modal dialog has
        ' disabled open.
        Me.Dispose()

        If Not KeyA.IsRegistered() Then
            fMain.BeginInvoke(New MethodInvoker(AddressOf fMain.Close))
        End If
    End Sub

    Private Sub tKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tKey.KeyPress
        ' Enter runs the online path.
        If e.KeyChar = Chr(13) Then
            ActivateKey(True)
        End If
    End Sub

    ''' <summary>
    ''' Checks only the box that the chosen path reads: offline with tKey empty but tCode filled
    ''' still goes on to ActivateCode.
    ''' </summary>
    Sub ActivateKey(Optional ByVal Online As Boolean = True)
        If Online And (tKey.Text = "") Then
            MsgBox("Please fill in your activation key.", MsgBoxStyle.Exclamation)
            tKey.Select()
            Exit Sub
        End If
        If Not Online And (tCode.Text = "") Then
            MsgBox("Please fill in your activation code.", MsgBoxStyle.Exclamation)
            tCode.Select()
            Exit Sub
        End If

        If Online Then
            lStatus.Text = "Contacting license server, please wait..."
            ' Lets the status text paint before ActivateLicense runs on this thread.
            My.Application.DoEvents()
        End If

        Dim Done As Boolean
        If Online Then Done = KeyA.ActivateLicense(tKey.Text) Else Done = KeyA.ActivateCode(tCode.Text)
        If Done Then
            MsgBox("Activation Complete.", MsgBoxStyle.Information)
            fMain.rActivationD.Enabled = KeyA.IsRegistered
            ' Closing raises FormClosed, which keeps fMain open only when KeyA now reports
            ' registered.
            Me.Close()
        Else
            ' On failure the dialog stays open and keeps the typed text for another try.
            MsgBox(KeyA.ErrStr)
        End If
        lStatus.Text = ""
    End Sub
End Class
