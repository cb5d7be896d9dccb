''' <summary>
''' Screen saver settings of Windows (user32 SystemParametersInfo).
''' </summary>
Public Class clsScreenSaverInfo
    Private Const SPI_GETSCREENSAVETIMEOUT As Int32 = 14

    ''' <summary>
    ''' Seconds without input before the screen saver starts; 0 when Windows gives none.
    ''' </summary>
    Public Function GetScreenSaverTimeOut() As Integer
        Dim lTimeout As Integer = 0
        SystemParametersInfo(SPI_GETSCREENSAVETIMEOUT, 0, lTimeout, 0)
        Return lTimeout
    End Function
End Class
