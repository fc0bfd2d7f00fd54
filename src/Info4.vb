''' <summary>
''' Keeps MBS_SK.form4_info4_form in step with this window, setting it True on load and each time
''' the window is shown, and False as the window hides itself on closing.
''' </summary>
Public Class Info4
    Private Sub Info4_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        MBS_SK.form4_info4_form = False
    End Sub

    Private Sub Info4_Load(sender As Object, e As EventArgs) Handles Me.Load
        MBS_SK.form4_info4_form = True
    End Sub

    Private Sub Info4_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MBS_SK.form4_info4_form = True
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
