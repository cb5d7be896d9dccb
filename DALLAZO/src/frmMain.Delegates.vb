' Adds a private delegate type to this Windows Forms form class.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds to any Sub taking one Long by value.
    ''' </summary>
    Private Delegate Sub ProgressBarEventHandler(ByVal lStatus As Long)
End Class
