''' <summary>
''' Closes the help dialog with an OK result when its OK button is clicked.
''' </summary>
Public Class FHelp

    Private Sub BOK_Click(sender As Object, e As EventArgs) Handles BOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
