''' <summary>
''' Fills the about box's labels from App values on load, opens the link label's own text through
''' the shell when clicked, and closes on OK.
''' </summary>
Public Class FormAbout

    Private Sub FormAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblTitle.Text = App.Title
        ' If Major, Minor and Revision were 1, 2 and 3, the label would read v1.2.3.
        lblVersion.Text = "v" & App.Major & "." & App.Minor & "." & App.Revision
        lblDescription.Text = App.FileDescription

    End Sub

    Private Sub lnkHome_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHome.LinkClicked

        ' Launch errors are swallowed, so the link is marked visited only when the start succeeds.
        Try
            Process.Start(New ProcessStartInfo(lnkHome.Text) With {.UseShellExecute = True})
            lnkHome.LinkVisited = True
        Catch
        End Try

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Close()

    End Sub

End Class
