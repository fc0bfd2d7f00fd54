''' <summary>
''' The question dialog of MBS_SK.msgbox1: each button writes its answer into MBS_SK.msgb_df
''' (vbYes for Ja, vbNo for Nein, vbCancel for the third choice, as MsgBox answers) and closes
''' the dialog.
''' </summary>
Public Class msgbox2
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MBS_SK.msgb_df = vbYes
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        MBS_SK.msgb_df = vbNo
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MBS_SK.msgb_df = vbCancel
        Me.Close()
    End Sub
End Class
