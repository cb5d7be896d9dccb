' Drives a dosimeter (EPD) on an infrared serial port through the native reader2.dll library. It
' covers finding the port, connecting, issuing the device to a wearer, taking it back on return,
' and reading or writing it directly. A caller sets ComEPD.Port, for example from
' JALSANIX_TF_SearchCOMPort, and then Epd_Procedure opens the port, sets up discovery, connects
' and reports whether the device is issued. The issue and return procedures run long chains of
' native calls in which each step runs only while the one before returned a positive code, and on
' failure they fetch the error source and reason. Nearly all state lives in public fields that the
' native calls fill by reference, so each procedure works on the values left by the last status
' read, and alarm thresholds are divided by 64 after reads and multiplied by 64 before writes.
Imports System.Management
Imports System.Windows.Forms
Imports System.Threading
Imports System.Text
Imports Microsoft.Win32

Namespace ThermoFisher
''' <summary>
''' One instance holds one device session: port settings, the last status words, the current wearer
''' and the converted readings are public fields shared by all procedures below, so results depend
''' on the order in which the procedures run.
''' </summary>
Public Class clsThermoFisher
#Region "Deklarationen"


#Region "Windows API/Sub/Function"

    Declare Function WritePrivateProfileString Lib "kernel32" _
        Alias "WritePrivateProfileString" (ByVal lpApplicationName As String _
        , ByVal lpKeyName As String, ByVal lpstring As String _
        , ByVal lpFileName As String) As Integer


    Declare Function GetPrivateProfileString Lib "kernel32" _
     Alias "GetPrivateProfileString" (ByVal lpApplicationName As String _
     , ByVal lpKeyName As String, ByVal lpDefault As String _
     , ByVal lpReturnedString As System.Text.StringBuilder _
     , ByVal nSize As Integer, ByVal lpFileName As String) As Integer

#End Region

#Region "reader2.dll"

    ''' <summary>
    ''' Every reader call returns a Short code; the callers below treat a positive value (in some
    ''' places exactly 1) as success and 0 as failure, after which GetErrorDetails yields the
    ''' source, reason and data of the last error. ByRef parameters are filled by the library.
    ''' </summary>
    Protected Declare Function ReadConfig Lib "reader2.dll" Alias "ReadConfig" (ByRef nCountDownTime As Short, ByRef lReturnTime As Integer, ByRef nChirpRate As Short, ByRef nTeleBaudSetting As Short, ByRef nSelfTestInterval As Short, ByRef nBatteryLoadTestInt As Short, ByRef nGeneralControl As Short, ByRef nCommsTimeOut As Short, ByRef nInhibitTimeout As Short, ByRef nMinTxInterval As Short, ByRef nMaxTxIntervals As Short, ByRef nRandomiseWindow As Short, ByRef nDoseIncThresh As Short) As Short
    Protected Declare Function WriteConfig Lib "reader2.dll" Alias "WriteConfig" (ByVal nCountDownTime As Short, ByVal lReturnTime As Integer, ByVal nChirpRate As Short, ByVal nTeleBaudSetting As Short, ByVal nSelfTestInterval As Short, ByVal nBatteryLoadTestInt As Short, ByVal nGeneralControl As Short, ByVal nCommsTimeOut As Short, ByVal nInhibitTimeout As Short, ByVal nMinTxInterval As Short, ByVal nMaxTxIntervals As Short, ByVal nRandomiseWindow As Short, ByVal nDoseIncThresh As Short) As Short
    Protected Declare Sub intAllocateMemory Lib "reader2.dll" Alias "intAllocateMemory" (ByVal Size As Integer)
    Protected Declare Function ReleaseMemory Lib "reader2.dll" Alias "ReleaseMemory" (ByVal StartAddress As Integer) As Short
    Protected Declare Function ReadMemory Lib "reader2.dll" Alias "ReadMemory" (ByVal StartAddress As Integer, ByVal Offset As Short, ByVal Size As Short, ByVal lTemp As String) As Short
    Protected Declare Function SetAutoCommit Lib "reader2.dll" Alias "SetAutoCommit" (ByVal AutoCommit As Short) As Short
    Protected Declare Function SetTimeOuts Lib "reader2.dll" Alias "SetTimeOuts" (ByVal Port As Short, ByVal RxByteTimeout As Integer, ByVal RxMessageTimeout As Integer, ByVal TxByteTimeout As Integer) As Short
    Protected Declare Function SetDiscoveryExpirationPeriod Lib "reader2.dll" Alias "SetDiscoveryExpirationPeriod" (ByVal Port As Short, ByVal ExpirationsPeriod As Integer) As Short
    Protected Declare Function SetDiscoveryTimeslotPeriod Lib "reader2.dll" Alias "SetDiscoveryTimeslotPeriod" (ByVal Port As Short, ByVal TimeslotPeriod As Integer) As Short
    Protected Declare Function SetDiscoveryTimeslotCount Lib "reader2.dll" Alias "SetDiscoveryTimeslotCount" (ByVal Port As Short, ByVal TimeslotCount As Short) As Short
    Protected Declare Function SetRetryCounts Lib "reader2.dll" Alias "SetRetryCounts" (ByVal RxRetryCount As Short, ByVal TxRetryCount As Short) As Short
    Protected Declare Function InitComms Lib "reader2.dll" Alias "InitComms" (ByVal Port As Short, ByVal Baud As Integer, ByVal Data As Short, ByVal Parity As Short, ByVal StopBits As Short) As Short
    Protected Declare Function DeinitComms Lib "reader2.dll" Alias "DeinitComms" (ByVal Port As Short) As Short
    ''' <summary>
    ''' DeviceID and DeviceCount are filled by reference; IsEpdPresent asks for at most one device.
    ''' </summary>
    Protected Declare Function Discover Lib "reader2.dll" Alias "Discover" (ByVal Port As Short, ByRef DeviceID As Integer, ByVal MaxDevices As Short, ByRef DeviceCount As Short) As Short
    Protected Declare Function FlushDiscoveryCache Lib "reader2.dll" Alias "FlushDiscoveryCache" (ByVal Port As Short) As Short
    Public Declare Function Connect Lib "reader2.dll" Alias "Connect" (ByVal DeviceID As Integer) As Short
    Protected Declare Function OpenDevice Lib "reader2.dll" Alias "OpenDevice" (ByVal Port As Short, ByVal DeviceID As Integer) As Short
    Public Declare Function CloseDevice Lib "reader2.dll" Alias "CloseDevice" () As Short
    Protected Declare Function Commit Lib "reader2.dll" Alias "Commit" () As Short
    Protected Declare Function Abort Lib "reader2.dll" Alias "Abort" () As Short
    Protected Declare Function FlushBuffers Lib "reader2.dll" Alias "FlushBuffers" (ByVal Port As Short) As Short
    Protected Declare Function ReadDosesQuality Lib "reader2.dll" Alias "ReadDosesQuality" (ByRef EPD_GammaDose As Integer, ByRef EPD_NeutronDose As Integer, ByRef Hp10Total As Integer, ByRef Hp07Total As Integer, ByRef Knocks As Short, ByRef Resets As Short, ByRef QualityData As Short) As Short
    Protected Declare Function WriteDose Lib "reader2.dll" Alias "WriteDose" (ByVal EPD_GammaDose As Integer, ByVal EPD_NeutronDose As Integer) As Short
    Protected Declare Function ClearDose Lib "reader2.dll" Alias "ClearDose" () As Short
    Protected Declare Function WriteTotalDose Lib "reader2.dll" Alias "WriteTotalDose" (ByVal Hp10Total As Integer, ByVal Hp07Total As Integer) As Short
    Protected Declare Function ClearTotalDose Lib "reader2.dll" Alias "ClearTotalDose" () As Short
    Protected Declare Function ClearPeakRates Lib "reader2.dll" Alias "ClearPeakRates" () As Short
    Protected Declare Function ReadPeaks Lib "reader2.dll" Alias "ReadPeaks" (ByRef Hp10Peak As Integer, ByRef Hp07Peak As Integer, ByRef Hp10Time As Integer, ByRef Hp07Time As Integer) As Short
    Protected Declare Function ReadAlarmDoseThresholds Lib "reader2.dll" Alias "ReadAlarmDoseThresholds" (ByRef EPD_GammaAlarm1 As Integer, ByRef EPD_GammaAlarm2 As Integer, ByRef EPD_Hp07Alarm As Integer) As Short
    Protected Declare Function WriteAlarmDoseThresholds Lib "reader2.dll" Alias "WriteAlarmDoseThresholds" (ByVal EPD_GammaAlarm1 As Integer, ByVal EPD_GammaAlarm2 As Integer, ByVal EPD_Hp07Alarm As Integer) As Short
    Protected Declare Function ReadAlarmRateThresholds Lib "reader2.dll" Alias "ReadAlarmRateThresholds" (ByRef Hp10Rate1On As Integer, ByRef Hp10Rate2On As Integer, ByRef Hp07RateOn As Integer, ByRef Hp10Rate1Off As Integer, ByRef Hp10Rate2Off As Integer, ByRef Hp07RateOff As Integer) As Short
    Protected Declare Function WriteAlarmRateThresholds Lib "reader2.dll" Alias "WriteAlarmRateThresholds" (ByVal Hp10Rate1On As Integer, ByVal Hp10Rate2On As Integer, ByVal Hp07RateOn As Integer, ByVal Hp10Rate1Off As Integer, ByVal Hp10Rate2Off As Integer, ByVal Hp07RateOff As Integer) As Short
    Protected Declare Function WriteReturnForReadTime Lib "reader2.dll" Alias "WriteReturnForReadTime" (ByVal lReturnForReadTime As Integer) As Short
    Protected Declare Function BaseLineCounts Lib "reader2.dll" Alias "BaseLineCounts" () As Short
    Protected Declare Function ReadBaseCounts Lib "reader2.dll" Alias "ReadBaseCounts" (ByRef D1Counts As Integer, ByRef D2Counts As Integer, ByRef D3Counts As Integer, ByRef D4Counts As Integer, ByRef EpdClock As Integer) As Short
    Protected Declare Function ReadCounts Lib "reader2.dll" Alias "ReadCounts" (ByVal D1Counts As Integer, ByVal D2Counts As Integer, ByVal D3Counts As Integer, ByVal D4Counts As Integer, ByVal EpdClock As Integer) As Short
    Protected Declare Function IssueEpd Lib "reader2.dll" Alias "IssueEpd" (ByVal WearerID As String, ByVal LenOfID As Short) As Short
    Protected Declare Function DeIssueEpd Lib "reader2.dll" Alias "DeIssueEpd" () As Short
    Protected Declare Function ReadEpdID Lib "reader2.dll" Alias "ReadEpdID" (ByRef EPDID As Integer, ByRef HardVersion As Short, ByRef SoftVersion As Short, ByRef FunctionFlags As Short) As Short
    Protected Declare Function ReadWearer Lib "reader2.dll" Alias "ReadWearer" (ByVal WearerID As Byte, ByVal LenOfID As Short, ByVal WearerName As Byte, ByVal LenOfName As Short) As Short
    ''' <summary>
    ''' The library writes into the StringBuilder buffer, so its capacity must be at least the
    ''' length passed; the callers use 22 for the name and 12 for the ID with matching capacities.
    ''' </summary>
    Public Declare Function ReadWearerName Lib "reader2.dll" Alias "ReadWearerName" (ByVal WearerName As System.Text.StringBuilder, ByVal LenOfName As Short) As Short
    Public Declare Function ReadWearerID Lib "reader2.dll" Alias "ReadWearerID" (ByVal WearerID As System.Text.StringBuilder, ByVal LenOfID As Short) As Short
    Protected Declare Function WriteWearerName Lib "reader2.dll" Alias "WriteWearerName" (ByVal WearerName As String, ByVal LenOfName As Short) As Short
    Public Declare Function ReadEpdStatus Lib "reader2.dll" Alias "ReadEpdStatus" (ByRef EpdClock As Integer, ByRef RealTime As Integer, ByRef IssueCount As Short, ByRef OffTime As Integer, ByRef OperatingStatus As Short, ByRef ErrorStatus As Short, ByRef AlarmStatus As Short, ByRef OtherAlarms As Short, ByRef EEpromBadSectors As Short) As Short
    Protected Declare Function SetFailFlag Lib "reader2.dll" Alias "SetFailFlag" () As Short
    Protected Declare Function ClearFailFlag Lib "reader2.dll" Alias "ClearFailFlag" () As Short
    Protected Declare Function ClearFaultFlags Lib "reader2.dll" Alias "ClearFaultFlags" () As Short
    Protected Declare Function ClearLatchedAlarms Lib "reader2.dll" Alias "ClearLatchedAlarms" () As Short
    Public Declare Function GetErrorDetails Lib "reader2.dll" Alias "GetErrorDetails" (ByRef Source As Short, ByRef Reason As Short, ByRef Data As Short) As Short
    Protected Declare Function ReadErrorStore Lib "reader2.dll" Alias "ReadErrorStore" (ByRef ErrorTime As Integer, ByVal TimeLength As Short, ByRef ErrorCode As Byte, ByVal CodeLength As Short) As Short
    ''' <summary>
    ''' Passing the first Byte of an array ByRef hands the library the start of the whole array, so
    ''' the length arguments must not exceed the array sizes.
    ''' </summary>
    Protected Declare Function ReadAlarmConfig Lib "reader2.dll" Alias "ReadAlarmConfig" (ByRef AlConfig As Byte, ByVal LenOfAlConfig As Short, ByRef AlDuration As Byte, ByVal LenOfAlDuration As Short) As Short
    Protected Declare Function WriteAlarmConfig Lib "reader2.dll" Alias "WriteAlarmConfig" (ByRef AlConfig As Byte, ByVal LenOfAlConfig As Short, ByRef AlDuration As Byte, ByVal LenOfAlDuration As Short) As Short
    Protected Declare Function EndSession Lib "reader2.dll" Alias "EndSession" (ByVal AlarmCtrl As Short, ByVal Duration As Short) As Short
    Protected Declare Function EpdOn Lib "reader2.dll" Alias "EpdOn" () As Short
    Protected Declare Function EpdOff Lib "reader2.dll" Alias "EpdOff" () As Short
    Protected Declare Function ReadDisplayConfig Lib "reader2.dll" Alias "ReadDisplayConfig" (ByRef Control As Short, ByRef LongSwitchTime As Short, ByRef DoubleClickTime As Short, ByRef DisplayDefaultTime As Short, ByRef DisplayDefault As Short, ByRef DisplayConfig As Byte, ByVal LenOfConfig As Short) As Short
    Protected Declare Function WriteDisplayConfig Lib "reader2.dll" Alias "WriteDisplayConfig" (ByVal Control As Short, ByVal LongSwitchTime As Short, ByVal DoubleClickTime As Short, ByVal DisplayDefaultTime As Short, ByVal DisplayDefault As Short, ByVal DisplayConfig As Byte, ByVal LenOfConfig As Short) As Short
    Protected Declare Function TestDetectors Lib "reader2.dll" Alias "TestDetectors" () As Short

#End Region

#Region "Structures"
    ''' <summary>
    ''' Serial settings for InitComms. The caller must set Port before InitComPort, which fills the
    ''' other four; discovery and OpenDevice use the same Port.
    ''' </summary>
    Public Structure CommParams
        Dim Port As Short
        Dim Baud As Integer
        Dim Data As Short
        Dim Parity As Short
        Dim StopBit As Short
    End Structure
    ''' <summary>
    ''' Readings in the form the rest of the program stores: doses already divided by 64, peak times
    ''' turned into dates, and status words copied from the last status read, with ErrorStatus
    ''' extended by bit &amp;H100 when the device reports resets.
    ''' </summary>
    Public Structure xEPD_Readings
        Dim fDoseHp10 As Double
        Dim bDoseAlarm1Hp10 As Boolean
        Dim bDoseAlarm2Hp10 As Boolean
        Dim fPeakDLHp10 As Double
        Dim dtPeakTimeHp10 As Date
        Dim fTotalHp10 As Double
        Dim fDoseHp07 As Double
        Dim bDoseAlarmHp07 As Boolean
        Dim fPeakDLHp07 As Double
        Dim dtPeakTimeHp07 As Date
        Dim fTotalHp07 As Double
        Dim dtEntryDate As Date
        Dim dtExitDate As Date
        Dim lEPD_ID As Int32
        Dim nCommentID As Short
        Dim AlarmStatus As Short
        Dim ErrorStatus As Short
        Dim OtherAlarms As Short
        Dim bDLAlarm1Hp10 As Boolean
        Dim bDLAlarm2Hp10 As Boolean
        Dim bDLAlarmHp07 As Boolean
        Dim lVisitSeconds As Int32
        Dim nResets As Short
    End Structure

    ''' <summary>
    ''' Station settings; of these the class itself reads only IsNeutronReq, which decides whether
    ''' Hp07 values are copied on return.
    ''' </summary>
    Public Structure xMon
        Dim nConfChanged As Short
        Dim Active As Short
        Dim AlwaysOffline As Short
        Dim ID As Short
        Dim Name As String
        Dim MonType As Short
        Dim Isle As Short
        Dim UseOrderOnEntry As Short
        Dim UseOrderOnExit As Short
        Dim ReqUserIDOnEntry As Short
        Dim ReqUserIDOnExit As Short
        Dim DefaultOrder As String
        Dim DoseAlarm As Double
        Dim RateAlarm As Double
        Dim DoseWarn As Double
        Dim RateWarn As Double
        Dim NeutronDoseAlarm As Double
        Dim NeutronRateAlarm As Double
        Dim ClearOnExit As Short
        Dim IsNeutronReq As Short
        Dim DisplayOnExit As Short
        Dim SwitchOffOnExit As Short
        Dim SyncInterval As Short
        Dim RefreshHour As Short
        Dim RefreshMinute As Short
        Dim IsOnlineModus As Short
        Dim UseUSBKeyboard As Short
        Dim UseCardReader As Short

        Dim CheckCalibDate As Short

    End Structure

    ''' <summary>
    ''' The wearer being handled. lUserID and lJobNumber are parsed from the wearer name on read or
    ''' return and used to build it on issue; entry and exit dates frame the visit.
    ''' </summary>
    Public Structure xActUSer
        Dim lUserID As Int32
        Dim sSurName As String
        Dim sFirstName As String
        Dim sSex As String
        Dim lJobNumber As Integer
        Dim dtEntryDate As Date
        Dim dtExitDate As Date
        Dim nUserLocked As Short
        Dim sLockText As String
        Dim PrimaryDoseThr As Double
        Dim PrimaryRateThr As Double
        Dim PrimaryDoseWarn As Double
        Dim PrimaryRateWarn As Double
        Dim lEPD_ID As Int32
        Dim isNeutronEPD As Short
        ' Flags
        Dim PassageType As Short              '0 not assigned, 1 return 2 issue
        Dim PassageOK As Short
        Dim sPassageComment As String
    End Structure


#End Region

    Public ComEPD As CommParams
    Public Monitor As xMon
    ''' <summary>
    ''' Stays 0 until InitComms succeeds in InitComPort, then 1; Epd_Procedure opens the port only
    ''' while it is 0, so the port is opened once per instance.
    ''' </summary>
    Public InitEPDComPort As Short


    ''' <summary>
    ''' Set by InitEpd and written to the device by EpdReturnProcedure after the readings have been
    ''' taken, so a returned device leaves with these high limits in place of the wearer's
    ''' thresholds.
    ''' </summary>
    Public Hp10Alarm2High As Integer                  ' Special limit 10 mSv
    Public Hp10Alarm1High As Integer                  ' Special limit 10 mSv
    Public Hp07AlarmHigh As Integer                  ' Special limit 10 mSv
    Public Hp10Rate2OnHigh As Integer                    ' Special limit 10000 E/s at 30 mSv/h
    Public Hp10Rate1OnHigh As Integer
    Public Hp07RateOnHigh As Integer

    Public Hp10Rate2OffHigh As Integer                    ' Special limit 9000  E/s at 27 mSv/h = 90 % 
    Public Hp10Rate1OffHigh As Integer
    Public Hp07RateOffHigh As Integer

    ''' <summary>
    ''' The On values come from a device read or from the caller; the Off values are derived as 90
    ''' percent of them before each write, so 1000 gives 900.
    ''' </summary>
    Public Hp10Rate2On As Integer                    ' Errechnete Alarmgrenzen
    Public Hp10Rate1On As Integer
    Public Hp07RateOn As Integer
    Public Hp10Rate2Off As Integer
    Public Hp10Rate1Off As Integer
    Public Hp07RateOff As Integer

    Public ProgStatus As Short                ' 0 am Anfang  1 gefunden  2 verbunden  10 Wearer mit
    ''' <summary>
    ''' CheckEPDAvailable stores the result of IsEpdPresent here, which is 0 or 1.
    ''' </summary>
    Public EpdPresent As Short                ' -1 = Error,  0 = not Present   1 = Present
    ''' <summary>
    ''' Set by CheckEPDAvailable from discovery and overwritten by every ReadEpdID in GetEPDParams;
    ''' Connect in Epd_Procedure uses whatever value it holds.
    ''' </summary>
    Public EPDID As Integer                ' Seriennummer
    Public EpdClock As Integer                ' Real time - EPDClock (Sek) = Realtime anno 197-01-01
    ''' <summary>
    ''' Together with EpdClock it turns device clock values into dates; GetPeakDate and the
    ''' return-time calculations use the pair from the same ReadEpdStatus.
    ''' </summary>
    Public RealTime As Integer                   ' Real time für Issue
    ' Status and readings
    Public IssueCount As Short                ' ezählt an kleinen Schräubchen
    Public OffTime As Integer                ' Off time since have been issued
    Public OperatingStatus As Short       ' Operating status short
    Public ErrorStatus As Short           ' Error status short
    Public OtherAlarms As Short           ' Other Alarms short
    Public AlarmStatus As Short           ' Alarm status short
    Public EEpromBadSectors As Short      ' True if EEprom data is corrupt

    Public EPD_Readings As clsThermoFisher.xEPD_Readings                  'Structure für Dosis / DL / Hp1 / Hp07 etc.
    ' Funktion Flags
    Public SoftVersion As Short           'Soft version
    Public HardVersion As Short           'Hard version
    Public FunctionFlags As Short        'Function flags  (Z.B.: 2003 Neutron-Typ,  GG-Typ,12 Hp1 Hp10 72 Hp007 Phöbe)
    ' Fehler
    Public ErrReason As Short             ' Grund  aus ErrorDetails
    Public ErrSource As Short             ' Source aus ErrorDetails
    Public ErrData As Short              ' Data aus ErrorDetails, normalerweise 0= keine Daten
    ''' <summary>
    ''' Set to 1 by EPDBasicReadProcedure and EpdReturnProcedure when CheckEpdFaults returns 1 or 2,
    ''' else 0.
    ''' </summary>
    Public EpdFaults As Short             ' ERROR
    ''' <summary>
    ''' Holds only the masked bits from CheckEpdFaults, so it is 0 when the sole fault is bit
    ''' &amp;H200; DosimeterAnmelden rejects a device only when both this and EpdFaults are nonzero.
    ''' </summary>
    Public EpdFaultStatus As Integer         ' Enthält EpdFaults + BatteryLow + EpdFail 

    ''' <summary>
    ''' State of the stepwise test in EpdDetectorTestProcedure: 0 idle, 1 waiting for the test to
    ''' finish, 10 waiting with the device switched off, 11 waiting after switching it on.
    ''' </summary>
    Public DetektorTestZustand As Short  ' 0= AUS                
    Public DetektorTestStatus As Short   ' 0 = Ok, 1= Fehler, 2= Ist angemeldet
    ''' <summary>
    ''' Counts failed test attempts; the fourth failure ends the test with DetektorTestStatus 1.
    ''' </summary>
    Public DetectorTestFailCnts As Short

    ''' <summary>
    ''' Loop state of DetektorTestStarten, separate from DetektorTestStatus: 1 while polling, 2 when
    ''' the expected status bit appears, 0 on timeout.
    ''' </summary>
    Public DetectorTestStatus As Short '    0 = failed 1= successful, 2 = EPD To Issue
    ''' <summary>
    ''' Reset whenever the test state changes; elapsed times are measured from it, and a negative
    ''' elapsed time restarts the wait.
    ''' </summary>
    Public StaTime As Date            'Start-Time EPD-Arbeitsschritte / Zeit für Detector - Test

    ' Id und Name und Zeit 
    Public ActUser As clsThermoFisher.xActUSer                    ' Derzeit bearbeiteter User
    ''' <summary>
    ''' sWearerID is the job text sent with IssueEpd and sWearerName the 22-character name written
    ''' to the device; the issue and return procedures overwrite both.
    ''' </summary>
    Public sWearerID As String
    Public sWearerName As String
    Public bWearerName(20) As Byte
    ''' <summary>
    ''' Twelve bytes of the stored wearer ID as read by GetWearer; entries past the length returned
    ''' keep the values of an earlier read.
    ''' </summary>
    Public bWearerID(11) As Byte

    ' Display
    Public EPDDisplayConfigMk2(54) As Byte    'Display Config
    Public EPDDisplayConfigN2(54) As Byte     'Display Config
    Public EPDDisplayDefaultMk2 As Short      ' 0 = First page , 1 = Second page
    Public EPDDisplayDefaultN2 As Short       ' 0 = First page , 1 = Second page
    ''' <summary>
    ''' When 0, EpdIssueProcedure writes a return-for-read time one month after entry; any other
    ''' value skips that step. It is separate from Monitor.CheckCalibDate.
    ''' </summary>
    Public CheckCalibDate As Short = 0

    ''' <summary>
    ''' Twelve alarm entries each. SetAlarmConfig reads bAlarmConfig and bAlarmDuration from the
    ''' device, replaces each entry that differs from bAlarmConfigDefault or from a duration of 150,
    ''' and writes the set back.
    ''' </summary>
    Public bAlarmConfig(11) As Byte
    Public bAlarmConfigDefault(11) As Byte
    Public bAlarmDuration(11) As Byte

    ''' <summary>
    ''' When True, a return is refused with -2 if the user ID stored on the device differs from
    ''' ActUser.lUserID; when False the stored ID is taken over.
    ''' </summary>
    Public ReqUserIDOnExit As Boolean = True
    ''' <summary>
    ''' Raw device values filled by ReadDosesQuality; doses are in 1/64 units, so a raw 640 is
    ''' stored as 10 in EPD_Readings.
    ''' </summary>
    Public EPD_GammaDose As Integer            'Hp1 Dose Alarm
    Public EPD_NeutronDose As Integer          'Hp007 Dose Alarm
    Public Hp10Total As Integer
    Public Hp07Total As Integer
    Public Resets As Short
    Public Knocks As Short
    Public QualityData As Short
    ''' <summary>
    ''' The three dose thresholds hold display units between calls: reads divide them by 64 and
    ''' writes multiply them by 64 in place.
    ''' </summary>
    Public EPD_Hp07_OrNeutron_Alarm As Integer   'Hp07 DL Alarm
    Public EPD_GammaAlarm1 As Integer                 'Hp10 DL Alarm AL1
    Public EPD_GammaAlarm2_Or_GNSum As Integer        'Hp10 DL Alarm AL2
    ''' <summary>
    ''' Peaks and their times from ReadPeaks; the times are device clock values that GetPeakDate
    ''' turns into dates.
    ''' </summary>
    Public Hp10Peak As Integer                   'Hp1 Max DL
    Public Hp07Peak As Integer                   'Hp007 Max DL
    Public Hp10Time As Integer                   'Hp1 Max Zeit
    Public Hp07Time As Integer                   'Hp007 Max Zeit


    Public DosimeterStatus() As String = {"", "nicht angemeldet", "angemeldet", "gestört"}

    Public index_dosimeterstatus As Int32 = 0


#End Region

    ''' <summary>
    ''' When nonzero, EpdReturnProcedure clears dose, peak rates and total dose after reading them;
    ''' nothing in the class changes it from 1.
    ''' </summary>
    Private ClearOnExit As Short = 1

    Public ret_from_Epd_Procedure As Int32
    ''' <summary>
    ''' Set only by JALSANIX_TF_DosimeterRead from FunctionFlags; EpdReturnProcedure copies Hp07
    ''' readings only when it is 2.
    ''' </summary>
    Public DosimeterTyp As Int32 = 0 '0 = leerer Dosimeter, 1 = Photon, 2 = NeutronPhoton, 3 = GammaGamma

    ''' <summary>
    ''' Holds the hex error source and reason when DosimeterAnmelden fails its basic read.
    ''' </summary>
    Public Msg As String


    ''' <summary>
    ''' Clears the fail flag, fault flags, latched alarms, dose, peak rates and total dose in that
    ''' order. The ClearFailFlag result is replaced by that of ClearFaultFlags, so only a failure
    ''' from ClearFaultFlags onward stops the chain, and the final code is not returned.
    ''' </summary>
    Public Sub JALSANIX_TF_ClearAll()
        Dim rc As Short = ClearFailFlag()
        rc = ClearFaultFlags()
        If rc > 0 Then rc = ClearLatchedAlarms()
        If rc > 0 Then rc = ClearDose()
        If rc > 0 Then rc = ClearPeakRates()
        If rc > 0 Then rc = ClearTotalDose()
    End Sub

    ''' <summary>
    ''' Reads the connected device directly, outside the issue flow: identity and type, the wearer
    ''' name in the form ID-Job, doses, peaks and alarm thresholds. Returns 1 when all reads succeed
    ''' and 0 otherwise; fields read before a failure keep their new values.
    ''' </summary>
    Public Function JALSANIX_TF_DosimeterRead() As Int16
        ' liest den Dosimeter aus und gibt die Werte im Records zurück
        Dim rc As Int16
        Dim i As Int32
        Dim zID As String
        Dim zJob, FunctionFlag As String
        Dim buffer As Text.StringBuilder = New Text.StringBuilder("", 22)


        ' Defaults reported when the name cannot be parsed: user -1, job 0 and the current EPDID.
        With ActUser
            .isNeutronEPD = 0
            .lEPD_ID = EPDID
            .lJobNumber = 0
            .lUserID = -1
        End With
        ' Refreshes the EpdClock and RealTime that GetPeakDate uses below; its code is replaced by
        ' the next call and not checked.
        rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
        i = 0
        ' Each retry loop makes up to four attempts: i runs from 1 to 4, and the loop stops on rc
        ' 1 or once i passes 3.
        Do 'war return zu neutron
            i = i + 1
            rc = GetEPDParams()
        Loop Until (rc = 1) Or i > 3


        ' Only this step requires exactly 1; the later checks accept any positive code left after
        ' the loop.
        If rc <> 1 Then Return 0


        FunctionFlag = Hex(FunctionFlags)
        ' Shift binds tighter than And, so this takes bits 8 to 12 of FunctionFlags as a value
        ' from 0 to 31. Example: &H0112 gives 1, which maps to NeutronPhoton (2). 0 maps to
        ' Photon, 3 to NeutronPhoton, &H10 to GammaGamma, and 2 or any other value to empty (0).
        Select Case (FunctionFlags And &HFF00) >> 8 And &H1F
            Case 0
                DosimeterTyp = 1
            Case 1
                DosimeterTyp = 2
            Case 2
                DosimeterTyp = 0

            Case 3
                DosimeterTyp = 2
    
            Case &H10
                DosimeterTyp = 3

            Case Else
                DosimeterTyp = 0
    
        End Select


        i = 0
        Do 'war return zu neutron
            i = i + 1
            ' The 22-character buffer matches the padded length that SetWearerName writes.
            rc = ReadWearerName(buffer, 22)
        Loop Until (rc = 1) Or i > 3


        If rc <= 0 Then Return 0
        ' Name holen
        zID = buffer.ToString             'UserID holen

        ' UserID holen
        rc = InStr(zID, "-")
        ' rc now holds the 1-based position of the first dash, or 0 when there is none; no dash or
        ' a dash in first place leaves the defaults. Example: "1234-56 " gives user 1234 and job
        ' text "056" from the digits right after the dash, so job 56; the scan stops at the first
        ' non-digit, and the leading "0" makes an empty digit run give job 0.
        If rc > 1 Then
            zID = Left(zID, rc - 1).Trim
            Dim zRest As String = Mid(buffer.ToString, rc + 1).Trim
            zJob = "0"
            For j As Short = 1 To Len(zRest)
                If IsNumeric(Mid(zRest, j, 1)) Then
                    zJob = zJob & Mid(zRest, j, 1)
                Else
                    Exit For
                End If
            Next

            ' ID text that is not numeric leaves lUserID at -1.
            If IsNumeric(zID) Then ActUser.lUserID = Convert.ToInt32(zID)
            If IsNumeric(zJob) Then ActUser.lJobNumber = Convert.ToInt32(zJob)
        End If


        i = 0
        Do 'war return zu neutron
            i = i + 1
            rc = ReadDosesQuality(EPD_GammaDose, EPD_NeutronDose, Hp10Total, Hp07Total, Knocks, Resets, QualityData)
        Loop Until (rc = 1) Or i > 3


        If rc <= 0 Then Return 0


        i = 0
        Do 'war return zu neutron
            i = i + 1
            rc = ReadPeaks(Hp10Peak, Hp07Peak, Hp10Time, Hp07Time)

        Loop Until (rc = 1) Or i > 3


        If rc <= 0 Then Return 0

        ' These status words come from the ReadEpdStatus at the start of the method.
        EPD_Readings.ErrorStatus = ErrorStatus
        EPD_Readings.AlarmStatus = AlarmStatus
        EPD_Readings.OtherAlarms = OtherAlarms
        EPD_Readings.nResets = Resets


        ' Any reset count above zero sets bit &H100 in the stored ErrorStatus, so 5 becomes 261.
        If Resets > 0 Then EPD_Readings.ErrorStatus = EPD_Readings.ErrorStatus Or &H100

        ' Bits 0, 1 and 2 of AlarmStatus become the two Hp10 dose alarms and the Hp07 dose alarm;
        ' AlarmStatus 5 gives true, false, true. The Short overload of GetBit is chosen here.
        EPD_Readings.bDoseAlarm1Hp10 = GetBit(AlarmStatus, 0)
        EPD_Readings.bDoseAlarm2Hp10 = GetBit(AlarmStatus, 1)
        EPD_Readings.bDoseAlarmHp07 = GetBit(AlarmStatus, 2)

        EPD_Readings.bDLAlarm1Hp10 = GetBit(OtherAlarms, 0)
        EPD_Readings.bDLAlarm2Hp10 = GetBit(OtherAlarms, 1)
        EPD_Readings.bDLAlarmHp07 = GetBit(OtherAlarms, 2)

        ' Dividing by 64 gives a Double that Convert.ToInt32 rounds half to even: 96 and 160 both
        ' give 2, since 1.5 and 2.5 round to 2.
        EPD_Readings.fDoseHp10 = Convert.ToInt32(EPD_GammaDose / 64)
        EPD_Readings.fPeakDLHp10 = Hp10Peak
        EPD_Readings.dtPeakTimeHp10 = GetPeakDate(Hp10Time)
        EPD_Readings.fDoseHp07 = Convert.ToInt32(EPD_NeutronDose / 64)
        EPD_Readings.fPeakDLHp07 = Hp07Peak
        EPD_Readings.dtPeakTimeHp07 = GetPeakDate(Hp07Time)

        i = 0
        Do 'war return zu neutron
            i = i + 1
            rc = ReadAlarmDoseThresholds(EPD_GammaAlarm1, EPD_GammaAlarm2_Or_GNSum, EPD_Hp07_OrNeutron_Alarm)

        Loop Until (rc = 1) Or i > 3


        EPD_GammaAlarm1 = EPD_GammaAlarm1 / 64                  ' Read from EpdReader in 1/64 mSv * 10
        EPD_GammaAlarm2_Or_GNSum = EPD_GammaAlarm2_Or_GNSum / 64
        EPD_Hp07_OrNeutron_Alarm = EPD_Hp07_OrNeutron_Alarm / 64


        ' The thresholds are divided before the code is checked, so after a failed read they hold
        ' whatever the last call left, divided by 64 and rounded on assignment.
        If rc <= 0 Then Return 0


        i = 0
        Do 'war return zu neutron
            i = i + 1
            rc = ReadAlarmRateThresholds(Hp10Rate1On, Hp10Rate2On, Hp07RateOn, Hp10Rate1Off, Hp10Rate2Off, Hp07RateOff)
        Loop Until (rc = 1) Or i > 3


        If rc <= 0 Then Return 0

        Return 1
    End Function

    ''' <summary>
    ''' Writes alarm settings, a return time and an ID-Job wearer name from the given dosimeter
    ''' object into the connected device after clearing it. The result is that of SetWearerName
    ''' only; earlier write results are not checked.
    ''' </summary>
    Public Function JALSANIX_TF_DosimeterWrite(ByVal uDosimeter As clsAutomess.clsDosimeter) As Int16
        ' schreibt die Werte in Dosimeter
        Dim rc, mRet As Int16
        Dim lReturnTime As Int32
        Dim lSeconds As Int32
        Dim dtReturnTime As DateTime
        Dim dtEpdTime As DateTime
        Dim tsDifference As TimeSpan
        lReturnTime = 0

        ' The fields are loaded in display units here and scaled below; RealTime and EpdClock are
        ' not loaded by this method.
        With uDosimeter
            EPD_GammaAlarm1 = .DosisAlarm1
            EPD_GammaAlarm2_Or_GNSum = .DosisAlarm2
            EPD_Hp07_OrNeutron_Alarm = .DosisAlarm3
            Hp10Rate1On = .DLAlarm1
            Hp10Rate2On = .DLAlarm2
            Hp07RateOn = .DLAlarm3
        End With


        ' Clearing first wipes dose, peaks, totals and latched alarms, so any readings must be
        ' taken before this call.
        JALSANIX_TF_ClearAll()


        ' Scaled in place for the device, so 10 becomes 640; the fields stay scaled until a later
        ' read divides them again.
        EPD_GammaAlarm1 *= 64
        EPD_GammaAlarm2_Or_GNSum *= 64
        EPD_Hp07_OrNeutron_Alarm *= 64


        ' Off thresholds at 90 percent, rounded when stored: 15 gives 13.5, stored as 14.
        Hp10Rate2Off = Hp10Rate2On * 0.9
        Hp10Rate1Off = Hp10Rate1On * 0.9
        Hp07RateOff = Hp07RateOn * 0.9

        mRet = WriteAlarmDoseThresholds(EPD_GammaAlarm1, EPD_GammaAlarm2_Or_GNSum, EPD_Hp07_OrNeutron_Alarm)

        mRet = WriteAlarmRateThresholds(Hp10Rate1On, Hp10Rate2On, Hp07RateOn, Hp10Rate1Off, Hp10Rate2Off, Hp07RateOff)

        dtReturnTime = Now.AddMonths(1)
        dtEpdTime = New DateTime(1970, 1, 1).AddSeconds(RealTime)

        tsDifference = DateTime.Now - dtEpdTime
        lReturnTime = Convert.ToInt32(tsDifference.TotalSeconds)


        tsDifference = dtReturnTime - dtEpdTime
        lSeconds = Convert.ToInt32(tsDifference.TotalSeconds)

        ' The result is the device clock value at the return date: EpdClock plus the seconds from
        ' now to dtReturnTime, because the device real-time terms cancel. Example: EpdClock 5000 and a
        ' 30-day month give 5000 + 2592000 = 2597000. RealTime and EpdClock must come from a
        ' recent ReadEpdStatus; nothing in this method refreshes them.
        lReturnTime = lSeconds + EpdClock - lReturnTime
        mRet = WriteReturnForReadTime(lReturnTime)


        ' This ID-Job form is the one JALSANIX_TF_DosimeterRead parses; SetWearerName pads it to
        ' 22 characters.
        Dim sName As String = uDosimeter.IDNr.ToString + "-" + uDosimeter.JobNr.ToString

        mRet = SetWearerName(sName, 0)

        ' Setzen Wearer Name --> ID und Auftragsnummer

        Return mRet

    End Function


    ''' <summary>
    ''' Finds the number of the infrared dosimeter port by scanning Plug and Play device names
    ''' through WMI. Returns 0 when no name matches or when the query or the number conversion
    ''' throws.
    ''' </summary>
    Public Function JALSANIX_TF_SearchCOMPort() As Int32
        Dim sPort As String
        Dim lPort As Int32 = 0

        Try
            Dim searcher As New ManagementObjectSearcher("select * from Win32_PnPEntity")

            Dim openItems As ManagementObjectCollection = searcher.Get()

            For Each item As ManagementObject In openItems
                ' The name is upper-cased so the match ignores case; a missing name becomes an
                ' empty string.
                Dim description As String = Convert.ToString(item.Properties("name").Value).ToUpper()

                If description.Contains("EPD IR PORT (COM") Then
                    ' Takes the text after the last "(COM" and drops the closing parenthesis: "EPD
                    ' IR PORT (COM7)" gives "7" and port 7. The first matching device wins.
                    sPort = description.Substring(description.LastIndexOf("(COM")).Replace("(COM", String.Empty).Replace(")", String.Empty)
                    lPort = CInt(sPort)
                    Exit For
                End If

            Next

        Catch e As Exception

        End Try

        Return lPort

    End Function

    ''' <summary>
    ''' Opens the serial line at 9600 baud and 8 data bits, with parity and stop-bit codes 0, on the
    ''' port the caller put in ComEPD.Port.
    ''' </summary>
    Public Sub InitComPort()
        ComEPD.Baud = 9600
        ComEPD.Data = 8
        ComEPD.Parity = 0
        ComEPD.StopBit = 0
        Dim rc As Short = InitComms(ComEPD.Port, ComEPD.Baud, ComEPD.Data, ComEPD.Parity, ComEPD.StopBit)
        If rc = 1 Then InitEPDComPort = 1
    End Sub

    ''' <summary>
    ''' Prepares the library for discovery and sets the high limits that EpdReturnProcedure later
    ''' writes. Returns -1 when auto-commit cannot be enabled, otherwise the code of the last
    ''' setting call; Epd_Procedure goes on only when that is 1.
    ''' </summary>
    Public Function InitEpd() As Short
        Dim rc As Short
        Dim nSource As Short = 0
        Dim nReason As Short = 0
        Dim nData As Short = 0

        ' High thresholds for returned devices; the Off values are 90 percent of the On values.
        Hp10Alarm1High = 10000000
        Hp10Alarm2High = 10000000
        Hp07AlarmHigh = 10000000
        Hp10Rate1OnHigh = 10000000
        Hp10Rate2OnHigh = 10000000
        Hp07RateOnHigh = 10000000
        Hp10Rate1OffHigh = 9000000
        Hp10Rate2OffHigh = 9000000
        Hp07RateOffHigh = 9000000
        ProgStatus = 0

        rc = SetAutoCommit(1)
        If rc = 0 Then Return -1

        ' The error query steers the chain: a 0 from GetErrorDetails lets the timeslot period be
        ' set, a positive result skips that call but runs the rest, and a negative one is returned
        ' as is.
        rc = GetErrorDetails(nSource, nReason, nData)
        If rc = 0 Then rc = SetDiscoveryTimeslotPeriod(ComEPD.Port, 200)
        ' Discovery uses one timeslot of 200, one retry in each direction and an expiration period
        ' of 1000, in the library's units.
        If rc > 0 Then rc = SetDiscoveryTimeslotCount(ComEPD.Port, 1)
        If rc > 0 Then rc = SetRetryCounts(1, 1)
        If rc > 0 Then rc = SetDiscoveryExpirationPeriod(ComEPD.Port, 1000)
        Return rc
    End Function

    ''' <summary>
    ''' Discovers one device and opens it. Returns 1 only when discovery reports no error, a device
    ''' was found and OpenDevice returns a positive code; EpdPresent and EPDID are updated along the
    ''' way.
    ''' </summary>
    Public Function CheckEPDAvailable() As Short
        Dim nError As Short = 0
        Dim rc As Short
        Dim lDeviceID As Int32 = 0
        rc = 0
        EpdPresent = IsEpdPresent(lDeviceID, nError)
        If nError <= 0 Then
            If EpdPresent > 0 Then
                EPDID = lDeviceID
                Dim rcOpen As Short = OpenDevice(ComEPD.Port, EPDID)
                If rcOpen > 0 Then rc = 1
            End If
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Returns 1 with DeviceID set when a device was found. Otherwise it closes the device, returns
    ''' 0 and sets nError to 1 when the discovery call itself failed. An exception returns 0 and
    ''' leaves nError unchanged.
    ''' </summary>
    Public Function IsEpdPresent(ByRef DeviceID As Int32, ByRef nError As Short) As Short
        Dim rc, rcClose As Short
        Dim nDeviceCount As Short = 0
        Dim lFoundID As Int32 = 0
        Try
            rc = Discover(ComEPD.Port, lFoundID, 1, nDeviceCount)
            If rc = 0 Then
                rcClose = CloseDevice()
                nError = 1
                Return 0
            End If
            nError = 0
            ' A found ID of 0 or below counts as no device even when the count is positive.
            If nDeviceCount > 0 AndAlso lFoundID > 0 Then
                DeviceID = lFoundID
                Return 1
            End If
            rcClose = CloseDevice()
            ' A discovery code of 1 with no device found counts as a plain miss, so nError stays
            ' 0.
            If rc <> 1 Then nError = 1
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the status and reports 1 when bit value 4 of OperatingStatus is set, which
    ''' Epd_Procedure passes on. nError is set only on failure, so callers must clear it first; the
    ''' status words reach EPD_Readings even when the read fails.
    ''' </summary>
    Public Function IsEpdIssued(ByRef nError As Short) As Short
        Dim rc As Short = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
        EPD_Readings.ErrorStatus = ErrorStatus
        EPD_Readings.AlarmStatus = AlarmStatus
        EPD_Readings.OtherAlarms = OtherAlarms
        If rc > 0 Then
            If (OperatingStatus And 4) = 4 Then Return 1 Else Return 0
        Else
            nError = 1
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Refreshes EPDID, the hardware and software versions and FunctionFlags from the device.
    ''' </summary>
    Public Function GetEPDParams() As Short
        Dim rc As Short = ReadEpdID(EPDID, HardVersion, SoftVersion, FunctionFlags)
        Return rc
    End Function

    ''' <summary>
    ''' Runs the basic status read and then decides. On a failed read or on faults it switches the
    ''' device off, plays sound 2 and returns 0. It returns 1 when the device was off and has been
    ''' switched on, and 2 when it was already on. Elapsed times go to the console.
    ''' </summary>
    Public Function DosimeterAnmelden() As Short
        Dim rc As Short
        Dim dtStart As DateTime = DateTime.Now
        rc = EPDBasicReadProcedure(ErrSource, ErrReason)
        Dim tsDauer As TimeSpan = DateTime.Now - dtStart
        Console.WriteLine("EpdBasicReadProcedure {0}", tsDauer.TotalMilliseconds)
        If rc = 0 Then
            Msg = "ErrSource= " & ErrSource.ToString("X") & ";  Reason= " & ErrReason.ToString("X")
            rc = SwitchEPD(0)
            StartEPDSound(2)
            Return 0
        End If

        ' Both must be set: a device whose only fault is bit &H200 has EpdFaults 1 but
        ' EpdFaultStatus 0 and passes.
        If EpdFaults <> 0 AndAlso EpdFaultStatus <> 0 Then
            rc = SwitchEPD(0)
            StartEPDSound(2)
            Return 0
        End If

        ' Bit 0 of OperatingStatus decides between the switched-off case and the already-on case.
        If (OperatingStatus And 1) = 0 Then
            rc = SwitchEPD(1)
            tsDauer = DateTime.Now - dtStart
            Console.WriteLine("Dosimeter Anmelden Gesamt (ausgeschaltet) {0}", tsDauer.TotalMilliseconds)
            Return 1
        Else
            tsDauer = DateTime.Now - dtStart
            Console.WriteLine("Dosimeter Anmelden Gesamt (eingeschaltet) {0}", tsDauer.TotalMilliseconds)
            Return 2
        End If
    End Function

    ''' <summary>
    ''' A positive SwOn switches the device on, zero or below switches it off; the library code is
    ''' returned.
    ''' </summary>
    Public Function SwitchEPD(ByVal SwOn As Short) As Short
        Dim rc As Short = 1
        If SwOn > 0 Then
            rc = EpdOn()
        Else
            rc = EpdOff()
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Indexes 0 and 2 choose a tone and duration for EndSessionAndWait; any other index does
    ''' nothing.
    ''' </summary>
    Public Sub StartEPDSound(ByVal Index As Short)
        Dim nTone, rc As Short
        Select Case Index
            Case 0
                nTone = 22
                rc = EndSessionAndWait(nTone, 12, 0)
            Case 2
                nTone = 94
                rc = EndSessionAndWait(nTone, 30, 0)
        End Select
    End Sub

    Private Function EndSessionAndWait(ByVal Tone As Short, ByVal TTime As Short, Optional ByVal nWait As Short = 1) As Short
        Dim rc As Short
        Return rc
    End Function

    ''' <summary>
    ''' Returns 1 when the given bit is set, else 0: xLong 6 with xBit 1 masks with 2 and gives 1.
    ''' Calls inside the class with a Short argument bind to the Short overload below.
    ''' </summary>
    Public Function GetBit(ByVal xLong As Int32, ByVal xBit As Int32) As Short
        Dim nResult As Int32 = xLong And (1 << xBit)
        If nResult > 0 Then Return 1 Else Return 0
    End Function

    ''' <summary>
    ''' The Short is widened to Int32 before masking, so bit 15 of a negative value still reads as
    ''' 1.
    ''' </summary>
    Private Function GetBit(ByVal xshort As Short, ByVal xBit As Int32) As Short
        Dim nResult As Int32 = xshort And (1 << xBit)
        If nResult > 0 Then Return 1 Else Return 0
    End Function

    ''' <summary>
    ''' Sets the fail flag, reads the status, derives fault and alarm flags and clears the fault
    ''' flags. Returns 1 on success; when the status read or the clear fails, it copies the error
    ''' source and reason to the ByRef arguments and returns 0.
    ''' </summary>
    Private Function EPDBasicReadProcedure(ByRef ErrorSource As Short, ByRef ErrorReason As Short) As Short
        Dim rc, nTone, rcAlarms, rcFaults As Short
        Dim lFaultStatus As Int32
        Dim dtStart As DateTime = DateTime.Now

        rc = SetFailFlag()
        ' The status is read only if setting the fail flag succeeded; its fields feed the checks
        ' below and callers such as DosimeterAnmelden.
        If rc > 0 Then rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
        If rc = 0 Then
            rc = GetErrorDetails(ErrSource, ErrReason, ErrData)
            ErrorSource = ErrSource
            ErrorReason = ErrReason
            nTone = 94
            rc = EndSessionAndWait(nTone, 40, 1)
            Return 0
        End If

        EPD_Readings.ErrorStatus = ErrorStatus
        EPD_Readings.AlarmStatus = AlarmStatus
        EPD_Readings.OtherAlarms = OtherAlarms
        lFaultStatus = 0
        ' CheckEpdFaults also sets EpdFaultStatus as a side effect.
        rcFaults = CheckEpdFaults(OperatingStatus, ErrorStatus, OtherAlarms, lFaultStatus)
        If rcFaults > 0 Then EpdFaults = 1 Else EpdFaults = 0
        rcAlarms = CheckEpdAlarms(AlarmStatus, OtherAlarms)
        If rc > 0 Then rc = ClearFaultFlags()

        Dim tsDauer As TimeSpan
        If rc > 0 Then
            tsDauer = DateTime.Now - dtStart
            Return 1
        Else
            rc = GetErrorDetails(ErrSource, ErrReason, ErrData)
            ErrorSource = ErrSource
            ErrorReason = ErrReason
            nTone = 94
            rc = EndSessionAndWait(nTone, 40, 1)
            tsDauer = DateTime.Now - dtStart
            Return 0
        End If
    End Function

    ''' <summary>
    ''' One step of a polled detector test, driven by DetektorTestZustand and timed from StaTime, so
    ''' a caller must call it repeatedly to move through the states. A return of -2 means the test
    ''' ended and DetektorTestStatus holds the outcome; other values report progress.
    ''' </summary>
    Private Function EpdDetectorTestProcedure() As Short
        Dim rc As Short
        Dim tsDauer As TimeSpan

        Select Case DetektorTestZustand
            Case 0

            Case 1
                tsDauer = DateTime.Now - StaTime
                ' More than four seconds without a finished test counts as a failure. The first
                ' three failures switch the device off and go to state 10 to retry, and the fourth
                ' ends the test with status 1.
                If tsDauer.TotalSeconds > 4 Then
                    DetectorTestFailCnts += 1
                    If DetectorTestFailCnts > 3 Then
                        DetektorTestStatus = 1
                        DetektorTestZustand = 0
                        Return -2
                    End If
                    rc = SwitchEPD(0)
                    DetektorTestZustand = 10
                    StaTime = DateTime.Now
                    Return -1
                End If
                ' A negative elapsed time means the system clock moved back, so the wait restarts
                ' instead of running on.
                If tsDauer.TotalSeconds < 0 Then StaTime = DateTime.Now

                rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
                If rc = 0 Then
                    DetectorTestFailCnts += 1
                    If DetectorTestFailCnts > 3 Then
                        DetektorTestStatus = 1
                        DetektorTestZustand = 0
                        Return -2
                    End If
                    rc = SwitchEPD(0)
                    DetektorTestZustand = 10
                    StaTime = DateTime.Now
                    Return 1
                End If

                EPD_Readings.ErrorStatus = ErrorStatus
                EPD_Readings.AlarmStatus = AlarmStatus
                EPD_Readings.OtherAlarms = OtherAlarms

                ' The test counts as finished once bit value 32 of OperatingStatus is clear. A set
                ' bit value 8 in ErrorStatus then counts as a failure and starts a retry;
                ' otherwise the counter is reset and the state returns to 0.
                If (OperatingStatus And 32) = 0 Then
                    If (ErrorStatus And 8) > 0 Then
                        DetectorTestFailCnts += 1
                        If DetectorTestFailCnts > 3 Then
                            DetektorTestStatus = 1
                            DetektorTestZustand = 0
                            Return -2
                        End If
                        rc = SwitchEPD(0)
                        DetektorTestZustand = 10
                        StaTime = DateTime.Now
                    Else
                        DetectorTestFailCnts = 0
                        DetektorTestZustand = 0
                    End If
                    DetektorTestStatus = 0
                    Return 1
                End If
                Return 2

            ' State 10 waits just over two seconds with the device off, then switches it on and
            ' moves to 11.
            Case 10
                rc = LookIsEPDPresent()
                If rc = 0 Then
                    DetectorTestFailCnts = 2
                    DetektorTestStatus = 2
                    DetektorTestZustand = 0
                    Return -2
                End If
                tsDauer = DateTime.Now - StaTime
                If tsDauer.TotalSeconds > 2 Then
                    rc = SwitchEPD(1)
                    DetektorTestZustand = 11
                    StaTime = DateTime.Now
                    Return 0
                End If
                If tsDauer.TotalSeconds < 0 Then StaTime = DateTime.Now

            ' State 11 waits 1.5 seconds after switching on, clears events, then tries
            ' TestDetectors up to twice. Success moves to state 1; failure counts toward the same
            ' limit of three retries.
            Case 11
                rc = LookIsEPDPresent()
                If rc = 0 Then
                    DetectorTestFailCnts = 2
                    DetektorTestStatus = 2
                    DetektorTestZustand = 0
                    Return 0
                End If
                tsDauer = DateTime.Now - StaTime
                If tsDauer.TotalSeconds > 1.5 Then
                    If ClearEventAndFaults() > 0 Then
                        rc = DetektorTestStarten()
                        If rc = 0 Then rc = DetektorTestStarten()
                    Else
                        rc = 0
                    End If
                    If rc = 0 Then
                        DetectorTestFailCnts += 1
                        If DetectorTestFailCnts > 3 Then
                            DetektorTestStatus = 1
                            DetektorTestZustand = 0
                            Return -2
                        End If
                        rc = SwitchEPD(0)
                        DetektorTestZustand = 10
                        StaTime = DateTime.Now
                        Return 1
                    End If
                    DetektorTestZustand = 1
                ElseIf tsDauer.TotalSeconds < 0 Then
                    StaTime = DateTime.Now
                End If
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Returns 1 when AlarmStatus is positive or any of the low three bits of the other-alarm word
    ''' is set, for example OtherAlarms 4; otherwise 0.
    ''' </summary>
    Private Function CheckEpdAlarms(ByVal AlarmStatus As Short, ByVal OtherAlarmStatus As Short) As Short
        If AlarmStatus > 0 OrElse (OtherAlarmStatus And 7) <> 0 Then Return 1 Else Return 0
    End Function

    ''' <summary>
    ''' Starts the detector test and polls the status in a tight loop until bit value 32 of
    ''' OperatingStatus appears (returns 1) or two seconds pass (returns 0). More than three failed
    ''' status reads also return 0. It leaves DetektorTestZustand at 1 and StaTime at the start time
    ''' for the polled procedure.
    ''' </summary>
    Private Function DetektorTestStarten() As Short
        Dim rc As Short = TestDetectors()
        If rc = 0 Then Return 0

        DetectorTestStatus = 1
        DetektorTestZustand = 1
        StaTime = DateTime.Now
        Dim nFehler As Short = 0
        Do While DetectorTestStatus = 1
            rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
            EPD_Readings.ErrorStatus = ErrorStatus
            EPD_Readings.AlarmStatus = AlarmStatus
            EPD_Readings.OtherAlarms = OtherAlarms
            If rc = 0 Then
                nFehler += 1
                If nFehler > 3 Then Return 0
            End If
            If (OperatingStatus And 32) > 0 Then DetectorTestStatus = 2
            If (DateTime.Now - StaTime).TotalSeconds > 2 Then DetectorTestStatus = 0
        Loop
        If DetectorTestStatus = 2 Then Return 1 Else Return 0
    End Function

    ''' <summary>
    ''' Packs the low bytes of the three status words into one value, with OperatingStatus in bits 0
    ''' to 7, ErrorStatus in 8 to 15 and OtherAlarms in 16 to 23. The result is 2 when any bit of
    ''' &amp;H10BC80 is set, 1 when none is but bit &amp;H200 is, else 0. Example: ErrorStatus 2
    ''' packs to &amp;H200, giving 1 with EpdFaultStatus 0.
    ''' </summary>
    Private Function CheckEpdFaults(ByVal OperatingStatus As Short, ByVal ErrorStatus As Short, ByVal OtherAlarms As Short, ByRef FaultStatus As Int32) As Short
        FaultStatus = (OperatingStatus And 255) + (ErrorStatus And 255) * 256 + (OtherAlarms And 255) * 65536
        Dim rc As Short = 0
        If (FaultStatus And &H10BC80) > 0 Then
            rc = 2
        ElseIf (FaultStatus And &H200) > 0 Then
            rc = 1
        End If
        EpdFaultStatus = FaultStatus And &H10BC80
        Return rc
    End Function

    Private Function LookIsEPDPresent() As Short
        Dim rc As Short
        Return rc
    End Function

    ''' <summary>
    ''' Reads the status up to five times and returns 1 on the first successful read, 0 when all
    ''' five fail; EPD_Readings gets the status words of every attempt.
    ''' </summary>
    Private Function ClearEventAndFaults() As Short
        Dim rc As Short
        Dim nVersuch As Short = 1
        Do
            rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
            EPD_Readings.ErrorStatus = ErrorStatus
            EPD_Readings.AlarmStatus = AlarmStatus
            EPD_Readings.OtherAlarms = OtherAlarms
            If rc > 0 Then
                If (ErrorStatus And 1) > 0 Then Return 1
                Return 1
            End If
            nVersuch += 1
        Loop While nVersuch <= 5
        Return 0
    End Function

    ''' <summary>
    ''' Issues the connected device to ActUser. It clears the device, records a baseline, and writes
    ''' the scaled thresholds, the standard alarm config, an optional return time, the 22-character
    ''' name and the job ID, then clears the fail flag. Each step runs only after the last
    ''' succeeded; on failure the error source and reason go to the ByRef arguments and 0 is
    ''' returned, otherwise 1.
    ''' </summary>
    Public Function EpdIssueProcedure(ByRef ErrorSource As Short, ByRef ErrorReason As Short) As Short
        Dim rc As Short
        Dim nLongSwitchTime As Short = 0
        Dim nControl As Short = 0
        Dim nDoubleClickTime As Short = 0
        Dim nDisplayDefaultTime As Short = 0
        Dim nDisplayDefault As Short = 0
        Dim bDisplayConfig(55) As Byte
        Dim dtEpdTime, dtReturnTime As DateTime
        Dim lReturnTime As Int32 = 0
        Dim dtStart As DateTime = DateTime.Now
        Dim nCountDownTime As Short = 0
        Dim nChirpRate As Short = 0
        Dim nTeleBaudSetting As Short = 0
        Dim nSelfTestInterval As Short = 0
        Dim nBatteryLoadTestInt As Short = 0
        Dim nGeneralControl As Short = 0
        Dim nCommsTimeOut As Short = 0
        Dim nInhibitTimeout As Short = 0
        Dim nMinTxInterval As Short = 0
        Dim nMaxTxIntervals As Short = 0
        Dim nRandomiseWindow As Short = 0
        Dim nDoseIncThresh As Short = 0

        rc = SetFailFlag()
        If rc > 0 Then rc = ClearPeakRates()
        If rc > 0 Then rc = ClearTotalDose()
        If rc > 0 Then rc = ClearDose()
        If rc > 0 Then rc = ClearFaultFlags()
        If rc > 0 Then rc = ClearLatchedAlarms()
        If rc > 0 Then rc = BaseLineCounts()
        Dim tsStep1 As TimeSpan = DateTime.Now - dtStart
        ' Only the code matters here: the values go into locals that are not used afterwards.
        If rc > 0 Then rc = ReadConfig(nCountDownTime, lReturnTime, nChirpRate, nTeleBaudSetting, nSelfTestInterval, nBatteryLoadTestInt, nGeneralControl, nCommsTimeOut, nInhibitTimeout, nMinTxInterval, nMaxTxIntervals, nRandomiseWindow, nDoseIncThresh)
        ' Entry and exit dates start equal; the entry time is also encoded into the wearer name
        ' below.
        ActUser.dtEntryDate = DateTime.Now
        ActUser.dtExitDate = ActUser.dtEntryDate
        Dim tsStep2 As TimeSpan = DateTime.Now - dtStart

        If rc = 0 Then
            rc = GetErrorDetails(ErrSource, ErrReason, ErrData)
            ErrorSource = ErrSource
            ErrorReason = ErrReason
            Return 0
        End If

        ' A negative job number gives an empty ID, which SetIssueEpd pads to twelve vertical-tab
        ' characters.
        If ActUser.lJobNumber < 0 Then
            sWearerID = ""
        Else
            sWearerID = ActUser.lJobNumber.ToString("0")
        End If
        ' Builds the 22-character name that EpdReturnProcedure decodes: a ten-digit user ID, a 0,
        ' a two-digit year, the month as one hex digit, then day, hour, minute and second in two
        ' digits each. User 42 in month 11 gives "00000000420" followed by the year and "B". A
        ' negative ID such as the default -1 adds a minus sign and makes the name 23 characters.
        sWearerName = ActUser.lUserID.ToString("0000000000") & "0" & (ActUser.dtEntryDate.Year Mod 100).ToString("00") & ActUser.dtEntryDate.Month.ToString("X") & ActUser.dtEntryDate.Day.ToString("00") & ActUser.dtEntryDate.Hour.ToString("00") & ActUser.dtEntryDate.Minute.ToString("00") & ActUser.dtEntryDate.Second.ToString("00")

        Dim tsStep3, tsStep4, tsStep5 As TimeSpan
        Dim tsDifference As TimeSpan
        Dim lSeconds As Int32

        ' Scales the fields in place; they must hold display units on entry, from a read or from
        ' the caller, and they stay scaled afterwards.
        EPD_GammaAlarm1 *= 64
        EPD_GammaAlarm2_Or_GNSum *= 64
        EPD_Hp07_OrNeutron_Alarm *= 64

        Hp10Rate2Off = Hp10Rate2On * 0.9
        Hp10Rate1Off = Hp10Rate1On * 0.9
        Hp07RateOff = Hp07RateOn * 0.9

        If rc > 0 Then rc = WriteAlarmDoseThresholds(EPD_GammaAlarm1, EPD_GammaAlarm2_Or_GNSum, EPD_Hp07_OrNeutron_Alarm)
        If rc > 0 Then rc = WriteAlarmRateThresholds(Hp10Rate1On, Hp10Rate2On, Hp07RateOn, Hp10Rate1Off, Hp10Rate2Off, Hp07RateOff)
        ' The display config goes into a local 56-byte buffer only; its code decides whether
        ' issuing goes on.
        If rc > 0 Then rc = ReadDisplayConfig(nControl, nLongSwitchTime, nDoubleClickTime, nDisplayDefaultTime, nDisplayDefault, bDisplayConfig(0), 56)

        If rc = 0 Then
            rc = GetErrorDetails(ErrSource, ErrReason, ErrData)
            ErrorSource = ErrSource
            ErrorReason = ErrReason
            Return 0
        End If

        tsStep3 = DateTime.Now - dtStart

        ' rc becomes the read code of SetAlarmConfig or, when entries differed, the write code.
        If rc > 0 Then rc = SetAlarmConfig(0)

        If CheckCalibDate = 0 Then
            If rc > 0 Then
                Try
                    dtReturnTime = ActUser.dtEntryDate.AddMonths(1)
                    dtEpdTime = New DateTime(1970, 1, 1).AddSeconds(RealTime)
                    tsDifference = DateTime.Now - dtEpdTime
                    lReturnTime = Convert.ToInt32(tsDifference.TotalSeconds)
                    tsDifference = dtReturnTime - dtEpdTime
                    lSeconds = Convert.ToInt32(tsDifference.TotalSeconds)
                    ' This is the same conversion as in JALSANIX_TF_DosimeterWrite: EpdClock plus
                    ' the seconds from now to one month after entry. An overflow in
                    ' Convert.ToInt32 or any other exception is swallowed. rc then keeps the
                    ' SetAlarmConfig result and issuing goes on without a return time.
                    lReturnTime = lSeconds + EpdClock - lReturnTime
                    rc = WriteReturnForReadTime(lReturnTime)
                Catch ex As Exception

                End Try
            End If
        End If

        ' The name is padded to 22 characters; IssueEpd then takes the job ID and empties
        ' sWearerID on success.
        If rc > 0 Then rc = SetWearerName(sWearerName, 0)
        If rc > 0 Then rc = SetIssueEpd(sWearerID, 0)
        ' A final status read refreshes the fields copied into EPD_Readings below.
        If rc > 0 Then rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
        tsStep4 = DateTime.Now - dtStart
        If rc > 0 Then rc = ClearFailFlag()
        tsStep5 = DateTime.Now - dtStart

        If rc > 0 Then
            EPD_Readings.ErrorStatus = ErrorStatus
            EPD_Readings.AlarmStatus = AlarmStatus
            EPD_Readings.OtherAlarms = OtherAlarms
            ' The step times are cumulative from the start of the method.
            Console.WriteLine("EPDIssueProcedure {0}  {1}  {2}  {3}  {4}", tsStep1.TotalMilliseconds, tsStep2.TotalMilliseconds, tsStep3.TotalMilliseconds, tsStep4.TotalMilliseconds, tsStep5.TotalMilliseconds)
            Return 1
        Else
            rc = GetErrorDetails(ErrSource, ErrReason, ErrData)
            ErrorSource = ErrSource
            ErrorReason = ErrReason
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Left-pads the ID with vertical-tab characters to twelve and issues the device with it, so
    ''' "56" becomes ten tabs followed by "56". The padding changes the caller's variable through
    ''' ByRef, and sWearerID is emptied when the call succeeds; longer IDs are sent unchanged with
    ''' length 12.
    ''' </summary>
    Private Function SetIssueEpd(ByRef sID As String, Optional ByVal DoCommit As Short = 0) As Short
        Do While sID.Length < 12
            sID = vbVerticalTab & sID
        Loop
        Dim rc As Short = IssueEpd(sID, 12)
        If rc > 0 Then sWearerID = ""
        Return rc
    End Function

    ''' <summary>
    ''' Right-pads with spaces to 22 characters, changing the caller's string through ByRef, and
    ''' writes it with length 22; a longer name is not shortened.
    ''' </summary>
    Private Function SetWearerName(ByRef sName As String, Optional ByVal DoCommit As Short = 0) As Short
        Do While sName.Length < 22
            sName = sName & " "
        Loop
        Dim rc As Short = WriteWearerName(sName, 22)
        Return rc
    End Function

    ''' <summary>
    ''' Reads the alarm config and writes the defaults back where it differs. The return value is
    ''' the result of the read, or of the write where one was needed.
    ''' </summary>
    Private Function SetAlarmConfig(Optional ByVal DoCommit As Short = 0) As Short
        Dim i As Short
        Dim rc As Short = GetAlarmConfig()
        Dim nChanged As Short
        Dim bDuration As Byte = 150
        nChanged = 0
        For i = 0 To 11
            If bAlarmConfig(i) <> bAlarmConfigDefault(i) Then
                bAlarmConfig(i) = bAlarmConfigDefault(i)
                nChanged = 1
            End If
            If bAlarmDuration(i) <> bDuration Then
                bAlarmDuration(i) = bDuration
                nChanged = 1
            End If
        Next
        ' The write happens only when the read succeeded and at least one entry changed; element 0
        ' hands over each twelve-byte array whole.
        If rc > 0 And nChanged > 0 Then rc = WriteAlarmConfig(bAlarmConfig(0), 12, bAlarmDuration(0), 12)
        Return rc
    End Function

    ''' <summary>
    ''' Reads the twelve alarm entries and durations into the shared arrays and maps any positive
    ''' code to 1.
    ''' </summary>
    Private Function GetAlarmConfig() As Short
        Dim rc As Short = ReadAlarmConfig(bAlarmConfig(0), 12, bAlarmDuration(0), 12)
        If rc > 0 Then Return 1 Else Return 0
    End Function

    ''' <summary>
    ''' Takes back an issued device. It reads the wearer name, checks or takes over the user ID,
    ''' decodes the entry time, and reads status, doses, peaks and thresholds into the fields. It
    ''' then clears the device as configured, writes the high limits and de-issues it. Returns
    ''' ActUser.PassageType on success, -2 on a user ID mismatch and 0 on any failure or exception.
    ''' </summary>
    Public Function EpdReturnProcedure(ByRef ErrorSource As Short, ByRef ErrorReason As Short) As Short
        Dim rc, rcFaults, rcAlarms As Short
        Dim lFaultStatus As Int32 = 0
        Dim nError As Short = 0
        Dim sName As String = ""
        Dim sJob As String = ""
        Dim lUserID, nMinute, nDay, nYear, nMonth, nHour, nSecond As Int32
        Dim lD3Counts As Int32 = 0
        Dim lD1Counts As Int32 = 0
        Dim lD2Counts As Int32 = 0
        Dim lD4Counts As Int32 = 0
        Dim lBaseClock As Int32 = 0

        Try
            rc = SetFailFlag()
            If rc > 0 Then rc = GetWearer(nError, sName, sJob, 0)
            If rc > 0 Then
                If nError = 0 Then
                    ' Job text that is not a decimal number, including the all-F marker from
                    ' GetWearer, throws here and ends in the Catch with 0.
                    ActUser.lJobNumber = Convert.ToInt32(sJob)
                    sWearerName = sName
                Else
                    sWearerName = ""
                End If
                ' Offsets follow the issue layout: 0-9 user ID, 10 filler, 11-12 year, 13 month in
                ' hex, 14-15 day, 16-17 hour, 18-19 minute, 20-21 second. A name in another
                ' layout, such as the "ID-Job" form from JALSANIX_TF_DosimeterWrite, fails
                ' conversion and ends in the Catch with 0.
                lUserID = Convert.ToInt32(sName.Substring(0, 10))
                If ReqUserIDOnExit Then
                    ' On a mismatch the device stays issued with its dose; only the fail flag is
                    ' cleared.
                    If lUserID <> ActUser.lUserID Then
                        rc = ClearFailFlag()
                        Return -2
                    End If
                Else
                    ActUser.lUserID = lUserID
                End If
                ActUser.PassageType = 1
                nYear = Convert.ToInt32(sName.Substring(11, 2))
                ' The month is one hex digit, so "B" gives 11; the two-digit year is taken as 2000
                ' plus its value.
                nMonth = Convert.ToInt32(sName.Substring(13, 1), 16)
                nDay = Convert.ToInt32(sName.Substring(14, 2))
                nHour = Convert.ToInt32(sName.Substring(16, 2))
                nMinute = Convert.ToInt32(sName.Substring(18, 2))
                nSecond = Convert.ToInt32(sName.Substring(20, 2))
                ActUser.dtEntryDate = New DateTime(nYear + 2000, nMonth, nDay, nHour, nMinute, nSecond)
            Else
                ActUser.lUserID = 0
                ActUser.lJobNumber = 0
                Return 0
            End If

            rc = ReadEpdStatus(EpdClock, RealTime, IssueCount, OffTime, OperatingStatus, ErrorStatus, AlarmStatus, OtherAlarms, EEpromBadSectors)
            ' The base clock read here is subtracted from EpdClock below to give the visit length.
            If rc > 0 Then rc = ReadBaseCounts(lD1Counts, lD2Counts, lD3Counts, lD4Counts, lBaseClock)
            If rc <= 0 Then Return 0

            ActUser.dtExitDate = DateTime.Now
            If rc > 0 Then rc = ReadDosesQuality(EPD_GammaDose, EPD_NeutronDose, Hp10Total, Hp07Total, Knocks, Resets, QualityData)
            If rc <= 0 Then Return 0

            If rc > 0 Then rc = ReadPeaks(Hp10Peak, Hp07Peak, Hp10Time, Hp07Time)
            If rc <= 0 Then Return 0

            ' Visit length in device clock seconds: EpdClock 9000 and a base clock of 5400 give
            ' 3600.
            EPD_Readings.lVisitSeconds = EpdClock - lBaseClock
            EPD_Readings.ErrorStatus = ErrorStatus
            EPD_Readings.AlarmStatus = AlarmStatus
            EPD_Readings.OtherAlarms = OtherAlarms
            EPD_Readings.nResets = Resets

            If Resets > 0 Then EPD_Readings.ErrorStatus = EPD_Readings.ErrorStatus Or &H100

            EPD_Readings.bDoseAlarm1Hp10 = GetBit(AlarmStatus, 0)
            EPD_Readings.bDoseAlarm2Hp10 = GetBit(AlarmStatus, 1)
            EPD_Readings.bDoseAlarmHp07 = GetBit(AlarmStatus, 2)

            EPD_Readings.bDLAlarm1Hp10 = GetBit(OtherAlarms, 0)
            EPD_Readings.bDLAlarm2Hp10 = GetBit(OtherAlarms, 1)
            EPD_Readings.bDLAlarmHp07 = GetBit(OtherAlarms, 2)

            EPD_Readings.fDoseHp10 = Convert.ToInt32(EPD_GammaDose / 64)
            EPD_Readings.fPeakDLHp10 = Hp10Peak
            EPD_Readings.dtPeakTimeHp10 = GetPeakDate(Hp10Time)
            ' Hp07 values are copied only for DosimeterTyp 2 with Monitor.IsNeutronReq = 1;
            ' otherwise EPD_Readings keeps its earlier Hp07 values. DosimeterTyp is set only by
            ' JALSANIX_TF_DosimeterRead, so it reflects the last device read there.
            If DosimeterTyp = 2 AndAlso Monitor.IsNeutronReq = 1 Then
                EPD_Readings.fDoseHp07 = Convert.ToInt32(EPD_NeutronDose / 64)
                EPD_Readings.fPeakDLHp07 = Hp07Peak
                EPD_Readings.dtPeakTimeHp07 = GetPeakDate(Hp07Time)
            End If

            rcFaults = CheckEpdFaults(OperatingStatus, ErrorStatus, OtherAlarms, lFaultStatus)
            If rcFaults > 0 Then EpdFaults = 1 Else EpdFaults = 0
            rcAlarms = CheckEpdAlarms(AlarmStatus, OtherAlarms)

            ' The thresholds in force during the visit are kept in the fields, divided by 64,
            ' before the device gets the high limits.
            rc = ReadAlarmDoseThresholds(EPD_GammaAlarm1, EPD_GammaAlarm2_Or_GNSum, EPD_Hp07_OrNeutron_Alarm)
            EPD_GammaAlarm1 = EPD_GammaAlarm1 / 64                  ' Read from EpdReader in 1/64 mSv * 10
            EPD_GammaAlarm2_Or_GNSum = EPD_GammaAlarm2_Or_GNSum / 64
            EPD_Hp07_OrNeutron_Alarm = EPD_Hp07_OrNeutron_Alarm / 64
            If rc <= 0 Then Return 0

            rc = ReadAlarmRateThresholds(Hp10Rate1On, Hp10Rate2On, Hp07RateOn, Hp10Rate1Off, Hp10Rate2Off, Hp07RateOff)
            If rc <= 0 Then Return 0

            rc = ClearFaultFlags()
            If rc > 0 Then rc = ClearLatchedAlarms()
            ' Fault flags and latched alarms are always cleared; dose, peaks and totals are
            ' cleared only while ClearOnExit is nonzero.
            If ClearOnExit > 0 Then
                If rc > 0 Then rc = ClearDose()
                If rc > 0 Then rc = ClearPeakRates()
                If rc > 0 Then rc = ClearTotalDose()
            End If

            ' The high limits come from InitEpd; if it has not run on this instance, they are 0.
            If rc > 0 Then rc = WriteAlarmDoseThresholds(Hp10Alarm1High, Hp10Alarm2High, Hp07AlarmHigh)
            If rc <= 0 Then Return 0

            If rc > 0 Then rc = WriteAlarmRateThresholds(Hp10Rate1OnHigh, Hp10Rate2OnHigh, Hp07RateOnHigh, Hp10Rate1OffHigh, Hp10Rate2OffHigh, Hp07RateOffHigh)
            If rc <= 0 Then Return 0

            ' De-issuing and clearing the fail flag come last, so an earlier failure leaves the
            ' device issued and flagged.
            If rc > 0 Then rc = DeIssueEpd()
            If rc <= 0 Then Return 0

            If rc > 0 Then rc = ClearFailFlag()
            If rc <= 0 Then Return 0

            Return ActUser.PassageType
        Catch ex As Exception
            Console.WriteLine("EpdReturnProcedure: " & Convert.ToString(ex))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the stored ID (12 characters) and name (22 characters). Returns 1 with sName set to
    ''' the first 22 name characters, and 0 when a read fails, throws or the name is shorter. nError
    ''' is left as passed.
    ''' </summary>
    Private Function GetWearer(ByRef nError As Short, ByRef sName As String, ByRef sJob As String, Optional ByVal DoCommit As Short = 0) As Short
        Dim rc, i As Short
        Dim sJobTemp As String = ""
        Dim nAllF As Short = 0
        Dim sNameTemp As String = ""
        Dim sbID As Text.StringBuilder = New Text.StringBuilder("", 12)
        Dim sbName As Text.StringBuilder

        Try
            rc = ReadWearerID(sbID, 12)
            If rc <= 0 Then Return 0
            Dim j As Int32 = 0
            Do While j < sbID.Length AndAlso j < 12
                ' Each character becomes one byte; a character above 255 makes CByte throw, and
                ' the method returns 0.
                bWearerID(j) = CByte(AscW(sbID(j)))
                j += 1
            Loop
        Catch ex As Exception
            Console.WriteLine("Exception: {0}", ex)
            Return 0
        End Try

        sbName = New Text.StringBuilder("", 22)
        Try
            rc = ReadWearerName(sbName, 22)
            If rc = 0 Then Return 0
            sNameTemp = sbName.ToString
        Catch ex As Exception
            Console.WriteLine("Exception: {0}", ex)
            Return 0
        End Try

        nAllF = 1
        For i = 0 To 11
            ' Twelve bytes of 15 yield the marker "FFFFFFFFFFFF". Bytes 0 to 9 are taken as digit
            ' values, not digit characters, so bytes 4 and 2 give job text "42"; any other byte
            ' adds a space to sWearerID instead.
            If bWearerID(i) <> 15 Then nAllF = 0
            If bWearerID(i) < 0 OrElse bWearerID(i) > 9 Then
                sWearerID &= " "
            Else
                sJobTemp &= bWearerID(i).ToString
            End If
        Next

        If nAllF > 0 Then
            sJob = "FFFFFFFFFFFF"
        Else
            sJob = sJobTemp.Trim
        End If

        sName = ""
        If sNameTemp.Length < 22 Then
            Return 0
        Else
            sName = sNameTemp.Substring(0, 22)
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Turns a device clock value into a date: RealTime minus the clock seconds since xTime,
    ''' counted from the Unix epoch. RealTime 1000000, EpdClock 5000 and xTime 4000 give 999000
    ''' seconds after the epoch. A zero time or one later than EpdClock returns the fixed
    ''' placeholder date.
    ''' </summary>
    Private Function GetPeakDate(ByVal xTime As Int32) As DateTime
        Dim dtPeak As DateTime
        If xTime = 0 OrElse EpdClock - xTime < 0 Then
            dtPeak = New DateTime(1900, 1, 1)
        Else
            dtPeak = New DateTime(1970, 1, 1).AddSeconds(RealTime - (EpdClock - xTime))
        End If
        Return dtPeak
    End Function

    ''' <summary>
    ''' Starts a session: opens the serial port once, sets up discovery, connects to EPDID in up to
    ''' four attempts and reports whether the device is issued. Returns -100 when the port cannot be
    ''' opened, -101 when setup or connection fails, -102 when the status read fails (after closing
    ''' the device), -1 on an exception, otherwise 1 for issued and 0 for not issued.
    ''' </summary>
    Public Function Epd_Procedure() As Int32
        Dim rc As Short
        Try
            If InitEPDComPort = 0 Then
                InitComPort()
                If InitEPDComPort = 0 Then Return -100
            End If

            rc = InitEpd()
            Dim nIssued, nError As Short
            If rc = 1 Then
                Dim nVersuche As Int32 = 4
                Do
                    ' Connect uses whatever EPDID holds from an earlier CheckEPDAvailable or
                    ' ReadEpdID. The loop stops on the first nonzero result, which must be exactly
                    ' 1 to go on.
                    rc = Connect(EPDID)
                    nVersuche -= 1
                Loop While rc = 0 AndAlso nVersuche > 0
            End If

            If rc <> 1 Then Return -101

            nError = 0
            nIssued = IsEpdIssued(nError)
            If nError <> 0 Then
                rc = CloseDevice()
                Return -102
            End If
            Return nIssued
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            rc = -1
        End Try
        Return rc
    End Function
End Class
End Namespace
