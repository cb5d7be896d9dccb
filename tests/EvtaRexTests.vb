' Tests of the helper library's jobs, through its own public calls.
Imports System.IO
Imports EvtaRex

Public Class IniFileTests
    <Fact>
    Public Sub WritesAndReadsBackKeysAndSections()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "ini" & Guid.NewGuid.ToString("N") & ".ini")
        Dim ini As New IniFile(sFile)
        ini.IniWriteString("Options", "Catalog", "DosiCon")
        ini.IniWriteString("IRIS", "Catalog", "IRIS")
        ' Writing the same section and key again replaces the value rather than adding a second
        ' entry.
        ini.IniWriteString("Options", "Catalog", "Other")
        ' Section and key names are matched without regard to case.
        Assert.Equal("Other", ini.IniGetString("options", "CATALOG", "x"))
        Assert.Equal("IRIS", ini.IniGetString("IRIS", "Catalog", "x"))
        Assert.Equal("none", ini.IniGetString("Options", "Missing", "none"))
        ' A missing key returns the given default, and IniGetStringExist reports False for it.
        Assert.False(ini.IniGetStringExist("Options", "Missing"))
        File.Delete(sFile)
    End Sub
End Class

''' <summary>Setting changed by a test and put back afterwards, for the tests that follow.</summary>
Friend Module SettingGuard
    ''' <summary>
    ''' Basics.Setting is captured before the action and assigned back in Finally, which also runs
    ''' when an assertion inside throws.
    ''' </summary>
    Public Sub WithSetting(a As Action)
        Dim saved As udtDefaults = Basics.Setting
        Try
            a()
        Finally
            Basics.Setting = saved
        End Try
    End Sub

    ''' <summary>
    ''' Casts a named field of a form to Control so that tests can read or set its Text.
    ''' </summary>
    Public Function Ctl(f As Object, sName As String) As Control
        Return CType(Field(f, sName), Control)
    End Function
End Module

Public Class SettingsTests
    <Fact>
    Public Sub GetSettingsFillsPathsAndMachine()
        WithSetting(
            Sub()
                Basics.GetSettings()
                With Basics.Setting
                    Dim sDir As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
                    ' AppPath is the entry assembly's folder in lower case, with a trailing
                    ' backslash; the ini and licence files sit in its "daten" subfolder.
                    Assert.Equal(LCase(sDir) & "\", .AppPath)
                    Assert.Equal(.AppPath & "daten\SISy.ini", .IniFile)
                    Assert.Equal(.AppPath & "daten\SISy.lic", .LicFile)
                    ' The host name is stored in upper case, and the stored address must parse as
                    ' IPv4.
                    Assert.Equal(UCase(Net.Dns.GetHostName), .PCName)
                    Dim ip As Net.IPAddress = Net.IPAddress.Parse(.PCIPAdress)
                    Assert.Equal(Net.Sockets.AddressFamily.InterNetwork, ip.AddressFamily)
                    ' The stored MAC must be the one of the interface that carries the stored
                    ' address, in MacOf's dashed form.
                    Assert.Equal(MacOf(ip), .PCMACAdress)
                End With
                ' An address of this machine with a hardware address answers SendARP with it.
                For Each n As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                    For Each a As Net.NetworkInformation.UnicastIPAddressInformation In n.GetIPProperties().UnicastAddresses
                        ' Every IPv4 address on every interface is checked.
                        If a.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then Assert.Equal(MacOf(a.Address), Basics.GetMACAddress(a.Address.ToString))
                    Next
                Next
            End Sub)
    End Sub

    Private Shared Function MacOf(ip As Net.IPAddress) As String
        For Each n As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            ' The interface is found by any of its unicast addresses equal to ip.
            If n.GetIPProperties().UnicastAddresses.Any(Function(a) a.Address.Equals(ip)) Then
                Dim b() As Byte = n.GetPhysicalAddress().GetAddressBytes()
                ' BitConverter.ToString writes the six bytes as upper-case hex pairs joined by
                ' dashes; addresses of another length are skipped.
                If b.Length = 6 Then Return BitConverter.ToString(b)
            End If
        Next
        ' No matching interface with a six-byte address gives the all-zero form.
        Return "00-00-00-00-00-00"
    End Function
End Class

Public Class ConversionTests
    <Fact>
    Public Sub DateHelpers()
        ' GetLastMonthDate returns the last day of the date's month without its time: 10 Feb 2024
        ' 15:00 gives 29 Feb in the leap year, and 1 Feb 2023 gives 28 Feb.
        Assert.Equal(#1/31/2024#, Basics.GetLastMonthDate(#1/31/2024#))
        Assert.Equal(#2/29/2024#, Basics.GetLastMonthDate(#2/10/2024 3:00:00 PM#))
        Assert.Equal(#2/28/2023#, Basics.GetLastMonthDate(#2/1/2023#))
        ' CDate2Int packs the date as 2024 × 10000 + 3 × 100 + 5.
        Assert.Equal(20240305, Basics.CDate2Int(#3/5/2024#))
        Dim t As Date = #1/1/2000#
        ' 30 Feb is rejected with False, and t keeps its earlier value.
        Assert.False(Basics.CIntToDate(20240230, t))
        Assert.Equal(#1/1/2000#, t)
        Assert.True(Basics.CIntToDate(20240305, t))
        Assert.Equal(#3/5/2024#, t)
        ' With True the result is quoted "yyyyMMdd HH:mm:ss" in 24-hour time; text that is no date
        ' gives the quoted 1900 date in dashed form.
        Assert.Equal("'20240305 14:07:09'", Basics.CDate2ISO(#3/5/2024 2:07:09 PM#, True))
        Assert.Equal("'1900-01-01'", Basics.CDate2ISO("no date"))
        Dim d As udtTimeDiff
        Basics.CalcTimeDiff(#1/1/2020#, #7/2/2021 12:00:00 PM#, d)
        ' From 1 Jan 2020 to 2 Jul 2021 12:00 there is 1 whole year, then 6 whole months; Days
        ' counts from the end of the whole years (1 Jan 2021 to 2 Jul 2021 is 182 days), plus 12
        ' hours.
        Assert.Equal({1, 6, 182, 12}, {d.Years, d.Months, d.Days, d.Hours})
        ' TotalYears adds days over 365 and hours over 8760 (365 × 24) to the whole years.
        Assert.Equal(1 + 182 / 365 + 12 / 8760, d.TotalYears, 6)
        Basics.CalcTimeDiff(#12/31/2023#, #1/1/2024#, d)
        ' One day across the year end counts as a change of calendar month: 0 years, 1 month, 1
        ' day.
        Assert.Equal({0, 1, 1}, {d.Years, d.Months, d.Days})
    End Sub

    <Fact>
    Public Sub PhysicsHelpers()
        Dim lError As Integer = 99
        ' 1 Jan to 17 Jan is 16 days, or two half-lives of 8 days, so the factor is 4: True decays
        ' 1000 to 250 and sets lError to 0.
        Assert.Equal(250, Basics.CalcActivity(#1/1/2024#, #1/17/2024#, 8, 1000, True, lError), 6)
        Assert.Equal(0, lError)
        ' False works backwards, 1000 × 4 = 4000.
        Assert.Equal(4000, Basics.CalcActivity(#1/1/2024#, #1/17/2024#, 8, 1000, False, lError), 6)
        lError = 99
        ' A half-life of 0 returns -30 and leaves lError as it was.
        Assert.Equal(-30, Basics.CalcActivity(#1/1/2024#, #1/17/2024#, 0, 1000, True, lError))
        Assert.Equal(99, lError)
        ' The later date comes first here, and the factor is 2^(16/8) = 4.
        Assert.Equal(4, Basics.CalcZerfallsfaktor(#1/17/2024#, #1/1/2024#, 8), 6)
        ' 6 hours is 0.25 days.
        Assert.Equal(0.25, Basics.CalcHWZDays(6, "H"))
        ' 10 units at 20 °C and 760 Torr are scaled to 0 °C with 273.16 as the zero point; the
        ' pressure factor is 1.
        Assert.Equal(10 * 273.16 / 293.16, Basics.CalcGasVolumen(10, 20, 760), 9)
        Dim sFormat As String = "", sPrefix As String = ""
        Dim ci As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The invariant culture fixes "." as the decimal point in the expected texts.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            ' 45600 is written as 45.6E+03, rounded to 46 with an exponent that is a multiple of
            ' three; the prefix text names the unit as K.
            Assert.Equal("46E+03", Basics.FormatSci(45600, sFormat, sPrefix))
            Assert.Equal("46 K", sPrefix)
            Assert.Equal("46E-03", Basics.FormatSci(0.0456, sFormat, sPrefix))
            Assert.Equal("46 m", sPrefix)
            ' 30 days is 30 × 24 = 720 h.
            Assert.Equal("720 h", Basics.FormatHWZ(30, "d", "h"))
            Dim sTo As String = "y"
            ' 8 days is 8 / 365 ≈ 0.0219 years, shown as 0.022 with the unit "a".
            Assert.Equal("0.022 a", Basics.FormatHWZ(8, "d", sTo))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = ci
        End Try
    End Sub

    <Fact>
    Public Sub TextBoxReadsTheCulturesDecimalCharacter()
        Dim ci As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        WithSetting(
            Sub()
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                Try
                    ' GetSettings runs under de-DE, after which the text "2.5" is read as 2.5.
                    Basics.GetSettings()
                    Dim t As New Infragistics.Win.UltraWinEditors.UltraTextEditor With {.Text = "2.5"}
                    Assert.Equal(2.5, Basics.CTextBoxToDouble(t))
                    ' The box is rewritten with the comma of the current culture.
                    Assert.Equal("2,5", t.Text)
                    t.Text = "abc"
                    ' Text that is no number gives 0.
                    Assert.Equal(0, Basics.CTextBoxToDouble(t))
                Finally
                    Threading.Thread.CurrentThread.CurrentCulture = ci
                End Try
            End Sub)
    End Sub

    ''' <summary>True when the key is kept out of the box (e.Handled).</summary>
    Private Shared Function Blocked(sText As String, lPos As Integer, c As Char, sFormat As String) As Boolean
        Dim t As New Infragistics.Win.UltraWinEditors.UltraTextEditor With {.Text = sText}
        ' The caret is set to lPos so the check sees where the key would be inserted.
        t.SelectionStart = lPos
        Dim e As New KeyPressEventArgs(c)
        Basics.CheckTextBoxNumericInput(t, sFormat, e)
        Return e.Handled
    End Function

    <Fact>
    Public Sub NumericInputKeepsToTheFormat()
        WithSetting(
            Sub()
                ' DecChar is set so that "." is the decimal character whatever the machine
                ' culture.
                Basics.Setting.DecChar = "."
                Const f As String = "0.00E+00"
                Assert.False(Blocked("12", 2, "5"c, f))
                Assert.True(Blocked("12", 2, "x"c, f))
                ' ChrW(8) is Backspace, which is always let through.
                Assert.False(Blocked("12", 2, ChrW(8), f))
                Assert.False(Blocked("12", 2, "."c, f))
                ' A second decimal character is refused, and so is one typed into an empty box.
                Assert.True(Blocked("1.2", 3, "."c, f))
                Assert.True(Blocked("", 0, "."c, f))
                ' Lower-case e starts the exponent after a mantissa, but a second E is refused.
                Assert.False(Blocked("1.2", 3, "e"c, f))
                Assert.True(Blocked("1.2E", 4, "E"c, f))
                ' A sign is allowed right after the E; the exponent takes at most the two digits
                ' of "E+00".
                Assert.False(Blocked("1.2E", 4, "-"c, f))
                Assert.True(Blocked("1.2E12", 6, "3"c, f))
                ' A leading minus is refused unless the format itself begins with "-".
                Assert.True(Blocked("", 0, "-"c, f))
                Assert.False(Blocked("", 0, "-"c, "-" & f))
            End Sub)
    End Sub
End Class

Public Class ScreenSaverTests
    <Fact>
    Public Sub StartStopTimeoutAndIdleTime()
        Assert.True(Basics.ScreenSaverTimeout() > 0)
        Assert.False(Basics.ScreenSaverRunning())
        Basics.ScreenSaverStart()
        Assert.True(Basics.ScreenSaverRunning())
        Basics.ScreenSaverStop()
        Assert.False(Basics.ScreenSaverRunning())
        ' cbSize must hold the structure size before GetLastInputInfo is called.
        Dim li As New LASTINPUTINFO With {.cbSize = Runtime.InteropServices.Marshal.SizeOf(GetType(LASTINPUTINFO))}
        Assert.True(Basics.GetLastInputInfo(li))
        ' dwTime is the tick count at the last input, so the difference is the idle time in
        ' milliseconds.
        Dim lIdle As Integer = Environment.TickCount - li.dwTime
        Assert.InRange(lIdle, 0, Environment.TickCount)
    End Sub
End Class

Public Class AutomessTests
    <Fact>
    Public Sub BuildsTelegramsAndReadsReplies()
        ' The beep length goes into the four-digit U field; 12000 does not fit and gives 0000.
        Assert.Equal("RS_Q0000_R0000_U0500", clsAutomess.GetBeep(500))
        Assert.Equal("RS_Q0000_R0000_U0000", clsAutomess.GetBeep(12000))
        Assert.Equal("RS_Q0250_R0000_U0000", clsAutomess.SetRelais(1, 250))
        ' Relay 1 uses the Q field and relay 2 the R field; here an oversized value is capped at
        ' 9999, unlike the beep.
        Assert.Equal("RS_Q0000_R9999_U0000", clsAutomess.SetRelais(2, 12000))
        Assert.Equal("_B74", clsAutomess.GetBlockCheck(clsAutomess.GetVersion))
        Assert.Equal("_B74", clsAutomess.GetBlockCheck("V?_B12"))
        clsAutomess.GetLanguage()
        Dim d As New clsAutomess.clsDosimeter With {.MessModus = 1, .Serial = 1234, .DosisAlarm1 = 1, .DosisAlarm2 = 2,
            .DosisAlarm3 = 3, .DosisAlarm4 = 4, .DLAlarm1 = 5, .IDNr = 42, .JobNr = 7}
        Assert.Equal("PX_K1_N0001234_W0000004_X0000003_Y0000002_Z0000001_L0000005_I0000042_J0000007_F00000000", clsAutomess.DosimeterSetData(d))
        Assert.True("DD_T1_N0001234_D0000100_M0000000_W0000004_X0000003_Y0000002_Z0000001_L0000005_I0000042_J0000007_F0_S0_V1_C0_B3A" Like clsAutomess.GetDosimeterDaten)
        ' GetDosimeterDaten is a Like pattern, and a letter in the serial digits fails it.
        Assert.False("DD_T1_N00012A4_D0000100" Like clsAutomess.GetDosimeterDaten)
        Assert.True("??_B3F" Like clsAutomess.NAK)
        d.Type = clsAutomess.Type_219
        d.IsMSP = True
        ' On a Type_219, IsMSP gives ALADOX-SYS with IRIS type 1, and Batterie without MSP gives
        ' 219.xB with type 2.
        Assert.Equal("ALADOX-SYS", d.TypeText)
        Assert.Equal(1, d.TypeIRIS)
        d.IsMSP = False
        d.Batterie = True
        Assert.Equal("219.xB", d.TypeText)
        Assert.Equal(2, d.TypeIRIS)
        d.Type = 99
        ' lLanguage is shared, so it is set back to 0 for the tests that follow.
        clsAutomess.lLanguage = 1
        Assert.Equal("unknown", d.TypeText)
        clsAutomess.lLanguage = 0
        ' An unknown type has IRIS type 0.
        Assert.Equal(0, d.TypeIRIS)
    End Sub
End Class

Public Class ThermoFisherTests
    ''' <summary>
    ''' The shared constructor sets the rate before any reader in this class is made.
    ''' </summary>
    Shared Sub New()
        ' Read once by the reader stand-in in this process: a dose rate of 36 mSv/h (10 µSv/s).
        Environment.SetEnvironmentVariable("READER2_HP10_RATE", "36000")
    End Sub

    ''' <summary>A reader on COM1 connected to the EPD in it, as the program opens it.</summary>
    Private Shared Function Reader() As ThermoFisher.clsThermoFisher
        Dim tf As New ThermoFisher.clsThermoFisher
        tf.ComEPD.Port = 1
        ' Port 1 has to be set before InitComPort, or Epd_Procedure reports a port fault.
        tf.InitComPort()
        Assert.Equal(1S, tf.CheckEPDAvailable())
        ' 0 means not issued and 1 means issued; the state stays in the EPD across reader objects.
        Assert.InRange(tf.Epd_Procedure(), 0, 1)
        Return tf
    End Function

    <Fact>
    Public Sub ReadsTheEpd()
        Dim tf As ThermoFisher.clsThermoFisher = Reader()
        Assert.Equal(1S, tf.JALSANIX_TF_DosimeterRead())
        Assert.Equal(1001001, tf.EPDID)
        Assert.Equal(1, tf.DosimeterTyp)
    End Sub

    <Fact>
    Public Sub WritesLimitsAndWearerThatAReadGivesBack()
        Dim d As New clsAutomess.clsDosimeter With {.IDNr = 1234, .JobNr = 56, .DosisAlarm1 = 100, .DosisAlarm2 = 200, .DosisAlarm3 = 300, .DLAlarm1 = 1000, .DLAlarm2 = 2000, .DLAlarm3 = 3000}
        Assert.Equal(1S, Reader().JALSANIX_TF_DosimeterWrite(d))
        Dim tf As ThermoFisher.clsThermoFisher = Reader()
        Assert.Equal(1S, tf.JALSANIX_TF_DosimeterRead())
        Assert.Equal(1234, tf.ActUser.lUserID)
        Assert.Equal(56, tf.ActUser.lJobNumber)
        Assert.Equal({100, 200, 300}, {tf.EPD_GammaAlarm1, tf.EPD_GammaAlarm2_Or_GNSum, tf.EPD_Hp07_OrNeutron_Alarm})
        ' DL alarms 1000, 2000 and 3000 come back as on thresholds, with off thresholds at 90 %:
        ' 900, 1800 and 2700.
        Assert.Equal({1000, 2000, 3000, 900, 1800, 2700}, {tf.Hp10Rate1On, tf.Hp10Rate2On, tf.Hp07RateOn, tf.Hp10Rate1Off, tf.Hp10Rate2Off, tf.Hp07RateOff})
    End Sub

    <Fact>
    Public Sub IssuesAndReturnsWithWearerAndDose()
        Dim nSource, nReason As Short
        Dim tf As ThermoFisher.clsThermoFisher = Reader()
        Assert.InRange(tf.DosimeterAnmelden(), 1S, 2S)
        tf.ActUser.lUserID = 4711
        tf.ActUser.lJobNumber = 815
        tf.EPD_GammaAlarm1 = 5
        Assert.Equal(1S, tf.EpdIssueProcedure(nSource, nReason))
        Invoke(tf, "GetAlarmConfig")
        ' GetAlarmConfig fills twelve alarm durations, each 150.
        Assert.Equal(Enumerable.Repeat(CByte(150), 12), tf.bAlarmDuration)
        Dim tIssued As Date = tf.ActUser.dtEntryDate
        ' A fresh reader sees the EPD as issued.
        Assert.Equal(1, Reader().Epd_Procedure())
        ' At least a second is worn, so at 10 µSv/s the dose reaches 10.
        Threading.Thread.Sleep(1200)

        Dim tr As ThermoFisher.clsThermoFisher = Reader()
        ' InitEpd runs before the return, and the returning user must match the issuing one.
        tr.InitEpd()
        tr.ActUser.lUserID = 4711
        Assert.Equal(1S, tr.EpdReturnProcedure(nSource, nReason))
        Assert.Equal(815, tr.ActUser.lJobNumber)
        ' The wearer name starts with the user ID padded to ten digits.
        Assert.StartsWith("0000004711", tr.sWearerName)
        ' The entry time is kept to whole seconds, so the issue time is cut down the same way.
        Assert.Equal(tIssued.AddTicks(-(tIssued.Ticks Mod TimeSpan.TicksPerSecond)), tr.ActUser.dtEntryDate)
        Assert.True(tr.EPD_Readings.fDoseHp10 >= 10, "dose " & tr.EPD_Readings.fDoseHp10)
        ' The Hp10 dose equals the raw gamma dose divided by 64, rounded.
        Assert.Equal(Convert.ToInt32(tr.EPD_GammaDose / 64), CInt(tr.EPD_Readings.fDoseHp10))
        ' The dose crossed alarm 1, set to 5 at issue.
        Assert.True(tr.EPD_Readings.bDoseAlarm1Hp10)
        Assert.True(tr.EPD_Readings.lVisitSeconds >= 1)
        Assert.InRange(tr.EPD_Readings.dtPeakTimeHp10, tIssued.AddSeconds(-1), Date.Now)
        Assert.Equal(5, tr.EPD_GammaAlarm1)
        ' Returned: no longer issued, dose cleared.
        Dim tc As ThermoFisher.clsThermoFisher = Reader()
        ' After the return the EPD counts as not issued and its dose reads 0.
        Assert.Equal(0, tc.Epd_Procedure())
        Assert.Equal(1S, tc.JALSANIX_TF_DosimeterRead())
        Assert.Equal(0.0, tc.EPD_Readings.fDoseHp10)
    End Sub

    <Fact>
    Public Sub ReturnRefusesAnotherWearer()
        Dim nSource, nReason As Short
        Dim tf As ThermoFisher.clsThermoFisher = Reader()
        tf.ActUser.lUserID = 1
        Assert.Equal(1S, tf.EpdIssueProcedure(nSource, nReason))
        Dim tr As ThermoFisher.clsThermoFisher = Reader()
        tr.InitEpd()
        tr.ActUser.lUserID = 2
        ' Returning under user 2 an EPD issued to user 1 gives -2 and leaves it issued.
        Assert.Equal(-2S, tr.EpdReturnProcedure(nSource, nReason))
        Assert.Equal(1, Reader().Epd_Procedure())
        tr.ReqUserIDOnExit = False
        ' Without ReqUserIDOnExit the return succeeds and ActUser takes the issuing user 1.
        Assert.Equal(1S, tr.EpdReturnProcedure(nSource, nReason))
        Assert.Equal(1, tr.ActUser.lUserID)
    End Sub

    <Fact>
    Public Sub ProcedureReportsPortAndDeviceFaults()
        ' With no port set the result is -100; with port 1 but no InitComPort, and EPDID 42, it is
        ' -101.
        Assert.Equal(-100, New ThermoFisher.clsThermoFisher().Epd_Procedure())
        Dim tf As New ThermoFisher.clsThermoFisher
        tf.ComEPD.Port = 1
        tf.EPDID = 42
        Assert.Equal(-101, tf.Epd_Procedure())
    End Sub
End Class

Public Class SpeechTests
    <Fact>
    Public Sub KnowsInstalledVoicesOnly()
        Dim s As New clsSprache
        Assert.True(s.VoiceNameExist("german"))
        Assert.True(s.VoiceNameExist("English (Great Britain)"))
        ' A name that matches no installed voice gives False.
        Assert.False(s.VoiceNameExist("No Such Voice"))
    End Sub
End Class

Public Class ComPortTests
    <Fact>
    Public Sub ListsThePortsAndReturnsTheChosenOne()
        Dim f As New frmVoteCOMPort
        Dim r As DialogResult, sChosen As String = Nothing
        WithDialogs(Sub() r = f.ShowDialog(),
                    Sub(d)
                        ' BeginInvoke waits until the dialog's message loop runs before its list
                        ' is read.
                        d.BeginInvoke(Sub()
                                          Dim lst As ListBox = CType(Ctl(d, "lstCOMPorts"), ListBox)
                                          ' Every entry contains "(COM"; the last one is chosen,
                                          ' if there is any.
                                          Assert.All(lst.Items.Cast(Of String), Sub(s) Assert.Contains("(COM", s))
                                          If lst.Items.Count > 0 Then
                                              lst.SelectedIndex = lst.Items.Count - 1
                                              sChosen = CStr(lst.SelectedItem)
                                          End If
                                          CType(Ctl(d, "btnUsePort"), Button).PerformClick()
                                      End Sub)
                    End Sub)
        Assert.Equal(DialogResult.OK, r)
        ' With no ports OK still closes the dialog, and PortNr stays 0.
        If sChosen Is Nothing Then
            Assert.Equal(0, f.PortNr)
        Else
            ' PortNr is the number in the chosen entry's "(COMn)" tail.
            Assert.EndsWith("(COM" & f.PortNr & ")", sChosen)
            Assert.True(f.PortNr > 0)
        End If
    End Sub
End Class

Public Class LicenceTests
    <Fact>
    Public Sub CheckRefusesWithoutFileAndWithAKey()
        WithSetting(
            Sub()
                ' A fresh temp path means no licence file exists yet.
                Basics.Setting.LicFile = Path.Combine(Path.GetTempPath(), "lic" & Guid.NewGuid.ToString("N") & ".lic")
                Dim sInfo As String = ""
                Dim lic As New clsLicense
                Assert.False(lic.CheckLizenz(sInfo))
                Assert.Equal("Es ist kein Lizenzschlüssel registriert.", sInfo)
                ' A key that is written but not valid still fails, the message names the key, and
                ' StartDate is read as an integer.
                File.WriteAllLines(Basics.Setting.LicFile, {"[License]", "Clientkey=ABCDE-FGHIJ-KLMNO-PQRST", "StartDate=20240101"})
                Assert.False(lic.CheckLizenz(sInfo))
                Assert.Contains("ABCDE-FGHIJ-KLMNO-PQRST", sInfo)
                Assert.Equal(20240101, lic.StartDate)
                File.Delete(Basics.Setting.LicFile)
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterRejectsATypedKeyAndWritesNoFile()
        WithSetting(
            Sub()
                Basics.Setting.LicFile = Path.Combine(Path.GetTempPath(), "lic" & Guid.NewGuid.ToString("N") & ".lic")
                Dim lic As New clsLicense
                Dim msgs As List(Of String) = WithDialogs(
                    Sub() lic.RegisterLicense(False),
                    Sub(d)
                        ' Dialogs other than frmRegister are closed at once.
                        If TypeOf d IsNot frmRegister Then d.Close() : Return
                        ' Polled, not waited for: the dialog's Shown handler runs DoEvents before it starts its timer.
                        Dim t As New Timer With {.Interval = 50}
                        AddHandler t.Tick, Sub()
                                               If Not CType(Field(d, "tmrCheckKey"), Timer).Enabled Then Return
                                               t.Stop()
                                               ' The fourth block has only four characters, so the
                                               ' first click is refused with "Registrieren nicht
                                               ' möglich".
                                               Dim keys() As String = {"ABCDE", "FGHIJ", "KLMNO", "PQRS"}
                                               For i As Integer = 0 To 3
                                                   ' "ABCD"(i) picks the letter that ends each box
                                                   ' name, txtKeyA to txtKeyD.
                                                   Ctl(d, "txtKey" & "ABCD"(i)).Text = keys(i)
                                               Next
                                               Invoke(d, "btnRegister_Click", d, EventArgs.Empty)
                                               ' With the block completed, the second refusal reads
                                               ' "Registrierung nicht möglich".
                                               Ctl(d, "txtKeyD").Text = "PQRST"
                                               Invoke(d, "btnRegister_Click", d, EventArgs.Empty)
                                               d.DialogResult = DialogResult.Cancel
                                           End Sub
                        t.Start()
                    End Sub)
                Assert.Equal(2, msgs.Count)
                Assert.StartsWith("Registrieren nicht möglich", msgs(0))
                Assert.StartsWith("Registrierung nicht möglich", msgs(1))
                Assert.False(File.Exists(Basics.Setting.LicFile))
                ' Neither attempt writes a file or sets Clientkey.
                Assert.Equal("", lic.Clientkey)
            End Sub)
    End Sub
End Class

Public Class DialogTests
    <Fact>
    Public Sub MessageBoxExReturnsTheAnswer()
        Dim r As DialogResult
        Dim msgs As List(Of String) = WithDialogs(
            Sub() r = MessageBoxEx.Show("Weiter?", "Frage", MessageBoxButtons.YesNo, MessageBoxIcon.Question),
            Sub(d) d.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "No").PerformClick())
        Assert.Equal(DialogResult.No, r)
        ' The single message seen contains the caption.
        Assert.Contains("Frage", msgs.Single())
    End Sub

    <Fact>
    Public Sub AboutShowsProgramAndLicence()
        WithSetting(
            Sub()
                Basics.Setting.LicFile = Path.Combine(Path.GetTempPath(), "lic" & Guid.NewGuid.ToString("N") & ".lic")
                File.WriteAllLines(Basics.Setting.LicFile, {"[License]", "Clientkey=ABCDE-FGHIJ-KLMNO-PQRST"})
                Dim f As New frmAbout With {.AppName = "Testprogramm", .Version = "1.2.3", .CopyRight = 2019}
                Dim texts As New List(Of String)
                WithDialogs(Sub() f.ShowDialog(),
                            Sub(d)
                                For Each s As String In {"lblAppName", "lblVersion", "lblCopyright", "lblLicense"}
                                    texts.Add(Ctl(d, s).Text)
                                Next
                                CType(Ctl(d, "cmdOk"), Button).PerformClick()
                            End Sub)
                Assert.Equal({"Testprogramm", "Version 1.2.3", "© 2019 - " & Now.Year}, texts.Take(3))
                Assert.Contains("Schlüssel: ABCDE-FGHIJ-KLMNO-PQRST", texts(3))
                File.Delete(Basics.Setting.LicFile)
            End Sub)
    End Sub

    <Fact>
    Public Sub InfoCopiesItsText()
        Dim f As New frmInfo With {.Info = "Zeile 1" & vbCrLf & "Zeile 2"}
        Dim r As DialogResult
        Dim msgs As List(Of String) = WithDialogs(
            Sub() r = f.ShowDialog(),
            Sub(d)
                ' Any other dialog is closed right away so that the test does not stop on it.
                If TypeOf d IsNot frmInfo Then d.Close() : Return
                d.BeginInvoke(Sub()
                                  CType(Ctl(d, "btnCopy"), Button).PerformClick()
                                  CType(Ctl(d, "btnClose"), Button).PerformClick()
                              End Sub)
            End Sub)
        Assert.Equal(DialogResult.OK, r)
        ' Copying shows one message, and the clipboard then holds the Info text.
        Assert.Single(msgs)
        Assert.Equal(f.Info, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub LoginStaysOpenOnAWrongPassword()
        Dim f As New frmLogin
        Dim r As DialogResult, bOpen As Boolean
        WithDialogs(Sub() r = f.ShowDialog(),
                    Sub(d)
                        Ctl(d, "UsernameTextBox").Text = "anna"
                        Ctl(d, "PasswordTextBox").Text = "falsch"
                        CType(Ctl(d, "OK"), Button).PerformClick()
                        ' A wrong password leaves DialogResult at None, so the dialog stays open
                        ' until Cancel.
                        bOpen = d.DialogResult = DialogResult.None
                        CType(Ctl(d, "Cancel"), Button).PerformClick()
                    End Sub)
        Assert.True(bOpen)
        Assert.Equal(DialogResult.Cancel, r)
        ' The typed user name is still there after the dialog closes.
        Assert.Equal("anna", Ctl(f, "UsernameTextBox").Text)
    End Sub

    <Fact>
    Public Sub BaseFormCentresOverItsParent()
        Dim p As New Form With {.StartPosition = FormStartPosition.Manual, .Left = 100, .Top = 50, .Width = 800, .Height = 600}
        Dim f As Form = JALSANIXBasisForm.MyNew(New JALSANIXBasisForm With {.Width = 400, .Height = 300}, p, "x")
        Dim pos As Drawing.Point
        WithDialogs(Sub() CType(f, JALSANIXBasisForm).FormCenter(),
                    Sub(d)
                        pos = d.Location
                        d.Close()
                    End Sub)
        ' The centre is parent left + half of 800 − half of 400 = 300 and top + half of 600 − half
        ' of 300 = 200.
        Assert.Equal(New Drawing.Point(100 + 400 - 200, 50 + 300 - 150), pos)
    End Sub
End Class
