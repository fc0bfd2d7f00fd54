''' <summary>
''' The about box of Hilfe > Info: LinkLabel1 opens the forum page, LinkLabel2 the author's page.
''' </summary>
Public Class info
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(MBS_SK.Text_forum)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Process.Start(MBS_SK.Text_email)
    End Sub
End Class
