' Displays a web page in a form: Load sizes the controls to the form and navigates to URL, Refresh
' reloads that URL, and closing the form disposes it.
Option Compare Text
Public Class fBrowser

    ''' <summary>
    ''' Read at Load and on each Refresh, so set it before showing the form.
    ''' </summary>
    Public URL As String

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        Me.Close()
    End Sub

    Private Sub fBrowser_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub fBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        sBrowser.Width = Me.Width + 2
        sBrowser.Height = Me.Height - sBrowser.Top - 44
        wBrowser.Width = Me.Width + 1
        wBrowser.Height = Me.Height - 43
        bRefresh.Top = (Me.Height - bRefresh.Height) - 9
        bClose.Left = (Me.Width - bClose.Width) - 14
        bClose.Top = bRefresh.Top
        wBrowser.Navigate(URL)
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        wBrowser.Navigate(URL)
    End Sub

End Class
