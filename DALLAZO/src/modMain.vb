''' <summary>
''' The licence that the main window checks and the settings dialog registers.
''' </summary>
Module modMain
    Public oLicense As New EvtaRex.clsLicense
End Module
