' Example: reads the EPD in the reader through EvtaRex's clsThermoFisher and prints what it holds.
' Here the reader is the stand-in stubs/reader2 (one simulated EPD).
Module Program
    Sub Main()
        Dim tf As New EvtaRex.ThermoFisher.clsThermoFisher
        tf.ComEPD.Port = 1
        tf.InitComPort()
        If tf.CheckEPDAvailable() <> 1 Then
            Console.WriteLine("No EPD in the reader.")
            Return
        End If
        Dim lState As Integer = tf.Epd_Procedure()
        Console.WriteLine("EPD " & tf.EPDID & ": " & If(lState = 1, "issued", If(lState = 0, "not issued", "error " & lState)))
        If tf.JALSANIX_TF_DosimeterRead() <> 1 Then
            Console.WriteLine("Reading failed.")
            Return
        End If
        With tf.EPD_Readings
            Console.WriteLine("Wearer: " & tf.ActUser.lUserID & " " & tf.sWearerName & ", job " & tf.ActUser.lJobNumber)
            Console.WriteLine("Hp10: " & .fDoseHp10 & " (peak rate " & .fPeakDLHp10 & "), Hp0.07: " & .fDoseHp07 & " (peak rate " & .fPeakDLHp07 & ")")
        End With
    End Sub
End Module
