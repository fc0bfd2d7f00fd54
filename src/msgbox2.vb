''' <summary>
''' The question dialog of MBS_SK.msgbox1: each button writes its answer into MBS_SK.msgbox_antwort
''' (vbYes for Ja, vbNo for Nein, vbCancel for the third choice, as MsgBox answers) and closes
''' the dialog.
''' </summary>
Public Class msgbox2
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MBS_SK.msgbox_antwort = vbYes
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        MBS_SK.msgbox_antwort = vbNo
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MBS_SK.msgbox_antwort = vbCancel
        Me.Close()
    End Sub
End Class
