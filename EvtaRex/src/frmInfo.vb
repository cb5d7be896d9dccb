''' <summary>
''' A dialog that shows a text: setting Info stores the string and fills the text box, Copy puts the
''' box's text on the clipboard, Close returns OK, and on showing the caret moves to the start.
''' </summary>
Public Class frmInfo

    Private sInfo As String
    Public Property Info() As String
        Get
            Return sInfo
        End Get
        Set(ByVal Value As String)
            sInfo = Value
            Me.txtInfo.Text = Value
        End Set
    End Property
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Windows.Forms.Clipboard.Clear()
        Windows.Forms.Clipboard.SetText(Me.txtInfo.Text)
        MessageBoxEx.Show("Text in Zwischenablage kopiert.")
    End Sub
    Private Sub frmInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Resets the caret to the start with nothing selected, so the text is not shown
        ' highlighted when the dialog opens.
        Me.txtInfo.SelectionStart = 0
        Me.txtInfo.SelectionLength = 0
    End Sub


End Class
