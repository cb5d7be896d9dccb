''' <summary>
''' Closes the dialog with OK only when the typed password matches a fixed string; a mismatch beeps
''' and keeps the dialog open, while Cancel closes it.
''' </summary>
Public Class frmLogin
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Ist das richtige Passwort?
        If PasswordTextBox.Text = "<PASSWORD>" Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Beep()
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
