' A form for deactivating this machine's license through KeyA. The online path sends the typed key
' to AutoTransferLicense, and the offline path destroys the license locally and shows DestroyCode
' in tID. Closing the form shuts the main window if KeyA no longer reports a registration.
Option Compare Text

Imports Ekc.Comp

Public Class fActivationD
    Public KeyA As KeyActivation

    Private Sub bActivateF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDeactivateF.Click
        DeactivateKey(False)
    End Sub

    Private Sub bDeactivateN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDeactivateN.Click
        DeactivateKey(True)
    End Sub

    Private Sub fActivationD_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()

        ' BeginInvoke queues fMain.Close, so it runs after this handler returns.
        If Not KeyA.IsRegistered() Then
            fMain.BeginInvoke(New MethodInvoker(AddressOf fMain.Close))
        End If
    End Sub

    Private Sub tID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tID.KeyPress
        ' Keystrokes are overwritten unless Control is the only modifier held, so tID can be
        ' copied from but not typed into.
        If Not (Control.ModifierKeys = Keys.Control) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub tKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tKey.KeyPress
        If e.KeyChar = Chr(13) Then
            DeactivateKey(True)
        End If
    End Sub

    Sub DeactivateKey(Optional ByVal Online As Boolean = True)
        ' Stops early whenever MainProgress(True) returns true.
        If MainProgress(True) Then Exit Sub

        ' Only the online path needs a key.
        If Online And (tKey.Text = "") Then
            MsgBox("Please fill in your activation key.", MsgBoxStyle.Exclamation)
            tKey.Select()
            Exit Sub
        End If

        If MsgBox("Are you sure to deactivate this software?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        If Online Then
            lStatus.Text = "Contacting license server, please wait..."
            ' Lets the status label repaint before the blocking server call.
            My.Application.DoEvents()

            If KeyA.AutoTransferLicense(tKey.Text) Then
                MsgBox("Deactivation Complete.", MsgBoxStyle.Information)
                Me.Close()
            Else
                MsgBox(KeyA.ErrStr)
            End If
            lStatus.Text = ""
        Else
            KeyA.DestroyLicense()
            ' DestroyCode is read after DestroyLicense has run.
            tID.Text = KeyA.DestroyCode
        End If
    End Sub
End Class
