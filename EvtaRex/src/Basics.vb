Imports System.Runtime.InteropServices
Imports System.Net
''' <summary>
''' basic functions, constants and declarations
''' </summary>
''' <remarks></remarks>
Public Class Basics
    ''' <summary>
    ''' Write2Log writes only while this is True.
    ''' </summary>
    Public Shared bDebug As Boolean
    Public Shared sDebugFile As String
    Public Shared sDebugText As String
    Public Enum eDBFieldType
        TypeBoolean
        TypeInt
        TypeBigInt
        TypeDate
        TypeFloat
        TypeDecimal
        TypeChar
    End Enum
    Public Const cKW1 As String = "<KW1_PLACEHOLDER>"
    Public Const cKW2 As String = "<KW2_PLACEHOLDER>"
    ''' <summary>
    ''' DefaultButton2 makes No the default answer in Yes/No boxes.
    ''' </summary>
    Public MsgBoxYesNo As MsgBoxStyle = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo
    ''' <summary>
    ''' Instance members. The Shared helpers take their connection as a parameter and do not read
    ''' this.
    ''' </summary>
    Public Conn As SqlClient.SqlConnection
    Public FormsList As New ArrayList
#Region "EPD-Test-Devices"
    ''' <summary>
    ''' Index as EPD model for standard programm dose query
    ''' </summary>
    ''' <remarks></remarks>
    Public Const cEPDDoseControl As Integer = 1
    ''' <summary>
    ''' Index as EPD model for programms dose and time query
    ''' </summary>
    ''' <remarks></remarks>
    Public Const cEPDAutomess As Integer = 2

#End Region
    Private Declare Function GetDesktopWindow Lib "user32" () As Int32
    Private Declare Function GetForegroundWindow Lib "user32" () As Int32
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    Friend Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Int32, ByVal uParam As Int32, ByRef lpvParam As Int32, ByVal fuWinIni As Int32) As Int32
    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Long, ByVal dwExtraInfo As Long)

    Public Declare Auto Function SetupDiGetClassDevs Lib "setupapi.dll" Alias "SetupDiGetClassDevsA" (ByRef ClassGuid As System.Guid, ByVal Enumerator As String, ByVal hwndParent As Integer, ByVal Flags As Integer) As Integer
    Public Declare Auto Function SetupDiEnumDeviceInterfaces Lib "setupapi.dll" (ByVal DeviceInfoSet As Integer, ByVal DeviceInfoData As Integer, ByRef InterfaceClassGuid As System.Guid, ByVal MemberIndex As Integer, <MarshalAs(UnmanagedType.Struct)> ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
    Public Declare Auto Function SetupDiGetDeviceInterfaceDetail Lib "setupapi.dll" Alias "SetupDiGetDeviceInterfaceDetailA" (ByVal DeviceInfoSet As Integer, <MarshalAs(UnmanagedType.Struct)> ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, <MarshalAs(UnmanagedType.Struct)> ByRef DeviceInterfaceDetailData As SP_DEVICE_INTERFACE_DETAIL_DATA, ByVal DeviceInterfaceDetailDataSize As Integer, ByRef RequiredSize As Integer, <MarshalAs(UnmanagedType.Struct)> ByRef DeviceInfoData As SP_DEVINFO_DATA) As Boolean
    Public Declare Auto Function SetupDiDestroyDeviceInfoList Lib "setupapi.dll" (ByVal DeviceInfoSet As Integer) As Boolean
    Public Declare Function SendARP Lib "iphlpapi.dll" (ByVal DestIP As Integer, ByVal SrcIP As Integer, ByVal pMacAddr() As Byte, ByRef PhyAddrLen As Integer) As Integer
    Public Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" (ByVal lpszLocalName As String, ByVal lpszRemoteName As String, ByRef cbRemoteName As Integer) As Integer

    ''' <summary>
    ''' The caller must set cbSize of LASTINPUTINFO to the structure size before the call.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetLastInputInfo")>
    Public Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
    End Function

    Public Shared ReadOnly cColorAusgeschieden As Color = Color.FromArgb(255, 192, 192)
    Public Shared ReadOnly cColorFremd As Color = Color.LightGray

    ' Window-Parameters
    Private Const WM_CLOSE As Long = &H10
    Private Const WM_SYSCOMMAND = &H112
    Private Const SC_SCREENSAVE = &HF140
    Private Const SC_CLOSE = &HF060
    Private Const SPI_GETSCREENSAVERRUNNING = 114
    Private Const SPI_SETSCREENSAVEACTIVE = 17
    Private Const SPI_SETSCREENSAVETIMEOUT = 15
    Private Const SPIF_SENDWININICHANGE = &H2
    Private Const SPIF_UPDATEINIFILE = &H1
    'Konstanten für KeyBoard-Handling. Diese Werte muss man aus MSDN entnehmen!
    Private Const KEYEVENTF_KEYUP As Long = 2
    Private Const VK_CONTROL As Long = &H11


    ''' <summary>
    ''' Object for screen information
    ''' </summary>
    ''' <remarks></remarks>
    Public oScreen As New udtScreen

    ''' <summary>
    ''' Screen and window metrics
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Screen As udtScreen
    ''' <summary>
    ''' Filled by GetSettings. DecChar is read by the numeric text box helpers and DBName by
    ''' GetDBFieldSize, so GetSettings must run before them.
    ''' </summary>
    Public Shared Setting As udtDefaults

    ''' <summary>
    ''' Draws a circle! Uses two 3-byte RGB values to define the fill and edge color
    ''' </summary>
    ''' <param name="oPaintOn">Panel to draw on!</param>
    ''' <param name="oColor">Background and edge color</param>
    ''' <param name="lLeft">Topleft position of the bounding box</param>
    ''' <param name="lTop">Topleft position of the bounding box</param>
    ''' <param name="lDiameter">Horizontal and vertycal border</param>
    ''' <remarks></remarks>
    Public Shared Sub DrawCircle(ByRef oPaintOn As Panel, oColor As Color, lLeft As Integer, lTop As Integer, lDiameter As Integer)
        Try
            Dim oBrush As Brush = New SolidBrush(oColor),
                oCanvas As Graphics,
                oPen As New Pen(oColor)
            ' A drawing from CreateGraphics lasts only until the panel repaints. Call this again
            ' from Paint to keep the circle. Any exception is swallowed and nothing is drawn.
            oCanvas = oPaintOn.CreateGraphics()
            oCanvas.DrawEllipse(oPen, lLeft, lTop, lDiameter, lDiameter)
            oCanvas.FillEllipse(oBrush, lLeft, lTop, lDiameter, lDiameter)
            oCanvas.Dispose() : oPen.Dispose() : oBrush.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    '''<summary>
    '''Prüfen ob hinten ein \ ist und ggf aufhängen
    '''</summary>
    Public Shared Function AddBackslash(ByVal sPath As String) As String
        ' A Nothing path throws here.
        If sPath.EndsWith("\") = False Then
            sPath = sPath & "\"
        End If
        Return sPath
    End Function
    '''<summary>
    ''' hinten anhängen
    '''</summary>
    Public Shared Function AddComma(ByVal sList As String) As String
        ' An empty list stays empty, so a list never starts with a comma.
        If Len(sList) = 0 Then
            Return sList
        End If
        Return IIf(sList.EndsWith(","), sList, sList & ","
                   ).ToString
    End Function
    ''' <summary>
    ''' adds a sting after where if not found and and if where was found
    ''' </summary>
    ''' <param name="sSQL">the SQL command which may contain the "where" string</param>
    ''' <returns>correct command string</returns>
    Public Shared Function AddWhereAnd(ByVal sSQL As String) As String
        ' Only the connector is returned. Any "where" in the text, even inside a name or literal,
        ' gives " and ".
        Return IIf(InStr(LCase(sSQL), "where") > 0, " and ", " where "
                   ).ToString
    End Function
    ''' <summary>
    ''' finds wether the called programm is already running
    ''' </summary>
    ''' <returns>true = an older instance of the programm is running, false = not running</returns>
    Public Shared Function AppIsRunning() As Boolean
        Dim oCProcess As Process = Process.GetCurrentProcess
        Dim sName As String = oCProcess.ProcessName
        Dim oProc() As Process = Process.GetProcessesByName(sName)
        ' Returns True only if a same-named process started earlier, so the first instance gets
        ' False and later ones True.
        If oProc.Length = 1 Then Return False
        For i As Integer = 0 To oProc.Length - 1
            If oProc(i).StartTime < oCProcess.StartTime Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Berechnet die Aktivitäts aus Halbwertszeit, Aktivität und Datum
    ''' </summary>
    ''' <param name="tStart">Datum zu dem die Aktivität vorliegt</param>
    ''' <param name="tEnde">Datum für das die Aktivität gefordert wird</param>
    ''' <param name="rHWZ">Halbwertszeit in Tagen</param>
    ''' <param name="rAct">Aktivität in Bq</param>
    ''' <param name="bActAtStart">True wenn Aktivität alt, False wenn Aktivität neu</param>
    ''' <returns>aktualisierte Aktivität in Bq oder Fehlerwert &lt; 0</returns>
    ''' <remarks></remarks>
    Public Shared Function CalcActivity(ByVal tStart As DateTime, ByVal tEnde As DateTime, ByVal rHWZ As Double, ByVal rAct As Double, ByVal bActAtStart As Boolean, ByRef lError As Integer) As Double
        ' The codes -10 to -40 come back as the return value and leave lError as the caller set
        ' it. Only past this point does lError report the result.
        If Not IsDate(tStart) Then Return -10
        If Not IsDate(tEnde) Then Return -20

        ' Only exact zeros are rejected. A negative half-life passes and turns the decay into
        ' growth.
        If rHWZ = 0 Then Return -30
        If rAct = 0 Then Return -40
        Try
            ' lError steps through -100, -110 and -120 so that the last stage reached is visible
            ' if an exception ends the method.
            lError = -100
            Dim rActNew As Double
            Dim rDiffDay As Double = tEnde.Subtract(tStart).TotalDays
            ' With bActAtStart False the span is negated, so the activity is calculated back to
            ' tStart instead of forward to tEnde.
            If bActAtStart = False Then rDiffDay = rDiffDay * -1
            lError = -110
            ' Example: half-life 8 d and 1000 Bq, 16 days on, gives lambda 0.0866 and 250 Bq.
            ' Back-calculated over the same span it gives 4000 Bq.
            Dim rLambda As Double = Math.Log(2) / rHWZ
            lError = -120
            rActNew = rAct * Math.Exp(-rLambda * rDiffDay)
            ' An out-of-range result is still returned. Only lError (-200 or -210) flags it, so
            ' callers must check lError and not just the sign.
            If rActNew < 1.0E-99 Then
                lError = -200
            ElseIf rActNew > 1.0E+99 Then
                lError = -210
            Else
                lError = 0
            End If
            Return rActNew
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Ermittelt aus dem Geburtsdatum das Alter in Jahren
    ''' </summary>
    ''' <param name="tDOB">Geburtsdatum</param>
    ''' <returns>Alter</returns>
    ''' <remarks></remarks>
    Public Shared Function CalcAge(ByVal tDOB As Date) As Integer
        ' One is subtracted while this year's birthday is still ahead. DateSerial turns Feb 29
        ' into Mar 1 in non-leap years, so such birthdays count from Mar 1.
        Return Today.Year - tDOB.Year - If(Today < DateSerial(Today.Year, tDOB.Month, tDOB.Day), 1, 0)
    End Function
    '''<summary>
    '''Berechnung des Volumens in Luftlitern.
    '''</summary>
    Public Shared Function CalcGasVolumen(ByVal rVolume As Double, ByVal rTemprature As Double, ByVal rPressure As Double) As Double
        ' The result is normalised to 0 °C and 760 (mmHg) pressure. Example: 10 L at 20 °C and 760
        ' gives 10 * 273.16 / 293.16 = 9.318 L.
        Return rPressure * rVolume * Basics.CCelsius2Kelvin(0) / (Basics.CCelsius2Kelvin(rTemprature) * 760)
    End Function
    '''<summary>
    '''Berechnet geometrisches Mittel zweier Zahlen
    '''</summary>
    Public Shared Function CalcGeoMiddleLog(ByVal rMin As Double, ByVal rMax As Double) As Double
        Return Math.Sqrt(rMin * rMax)
    End Function
    '''<summary>
    '''rechnet eine HWZ in Sekunden, Minuten, Stunden oder Tagen in Tage um
    '''</summary>
    '''<param name="rValue">Wert</param>
    '''<param name="sUnit">Einheit der Halbwertszeit</param>
    Public Shared Function CalcHWZDays(ByVal rValue As Double, ByVal sUnit As String) As Double
        ' Minutes are "m" and a year is 365.25 days. An unknown unit gives 0, which CalcActivity
        ' rejects with -30. Example: 6 h gives 0.25 d.
        Select Case LCase(sUnit)
            Case "s"
                Return rValue / 86400
            Case "m"
                Return rValue / 1440
            Case "h"
                Return rValue / 24
            Case "d"
                Return rValue
            Case "y"
                Return rValue * 365.25
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Calculates the difference of two dates.
    ''' Considers leap years.
    ''' Takes care for endstartdate versus start date.
    ''' Calculatez also difference in total days and years
    ''' </summary>
    ''' <param name="tStartDate">Start of time period</param>
    ''' <param name="tEndDate">End of time period</param>
    ''' <param name="uTimeDiff">Result of calculation</param>
    ''' <remarks></remarks>
    Public Shared Sub CalcTimeDiff(ByVal tStartDate As Date, ByVal tEndDate As Date, ByRef uTimeDiff As udtTimeDiff)
        ' Years, Months and Days are not additive parts. Months counts month boundaries from the
        ' year-adjusted start, and Days counts every day from that same start. Example: 2020-01-01
        ' to 2021-07-02 12:00 gives Years 1, Months 6, Days 182, Hours 12 and TotalYears about
        ' 1.5000.
        Dim bStartIsYounger As Boolean = True
        Dim lDaysPerYear As Integer = 365, tDayOneYear As Date
        ' Structure-reset
        With uTimeDiff
            .Years = 0
            .Months = 0
            .Days = 0
            .Hours = 0
            .Minutes = 0
            .Seconds = 0
            .TotalDays = 0
            .TotalYears = 0
        End With
        'Date-Check
        If Not IsDate(tStartDate) Or Not IsDate(tEndDate) Then Exit Sub
        'check startdate versus enddate
        If tEndDate > tStartDate Then bStartIsYounger = False
        'Diff full days
        With tEndDate.Subtract(tStartDate)
            uTimeDiff.TotalDays = .TotalDays
        End With
        'Diff full years
        uTimeDiff.Years = Convert.ToInt32(DateDiff(DateInterval.Year, tStartDate, tEndDate))
        ' DateDiff by year counts calendar-year boundaries, so 2023-12-31 to 2024-01-01 reports 1.
        ' The start shifted by that many years is checked below to take such an overcount back.
        Dim tStartDateTemp As Date = DateAdd(DateInterval.Year, uTimeDiff.Years, tStartDate)
        'difference in total years
        uTimeDiff.TotalYears = uTimeDiff.Years
        'Diff only this year and correction of year
        Dim lDiffDayRest = Convert.ToInt32(DateDiff(DateInterval.Day, tStartDateTemp, tEndDate))
        ' A negative rest means the year-shifted start already lies past the end, so one year too
        ' many was counted. A positive rest on a negative span is the mirror case.
        Select Case lDiffDayRest
            Case 0 'remaining start date equals enddate
                ' nothing to correct
            Case Is < 0 'remaining start is older than enddate
                'correct year
                If uTimeDiff.Years > 0 Then uTimeDiff.Years -= 1
            Case Is > 0 'remaining start date is younger than enddate
                'correct year
                If uTimeDiff.Years < 0 Then uTimeDiff.Years += 1
        End Select
        'Temporary startdate with this year component
        tStartDate = DateAdd(DateInterval.Year, uTimeDiff.Years, tStartDate)
        'Diff full months
        uTimeDiff.Months = Convert.ToInt32(DateDiff(DateInterval.Month, tStartDate, tEndDate))
        'Diff additional days
        uTimeDiff.Days = Convert.ToInt32(DateDiff(DateInterval.Day, tStartDate, tEndDate))
        ' DateDiff by day ignores the time of day, so adding the days back can pass tEndDate when
        ' the end time is earlier than the start time. One day is then taken back, which leaves
        ' the remaining hours positive.
        tStartDateTemp = DateAdd(DateInterval.Day, uTimeDiff.Days, tStartDate)
        If tStartDateTemp > tEndDate Then If uTimeDiff.Days > 0 Then uTimeDiff.Days -= 1
        'temporary startdate with years,months,days additions
        tStartDate = DateAdd(DateInterval.Day, uTimeDiff.Days, tStartDate)
        'Diff Hours, Minutes, Seconds
        With tEndDate.Subtract(tStartDate)
            uTimeDiff.Hours = .Hours
            uTimeDiff.Minutes = .Minutes
            uTimeDiff.Seconds = .Seconds
        End With
        'Calculate number of days per year
        tDayOneYear = New DateTime(tStartDate.Year, 12, 31)
        ' The days of the adjusted start's year give the year fraction: 366 in a leap year, else
        ' 365. The example above divides by 365: 1 + 182/365 + 12/8760.
        lDaysPerYear = tDayOneYear.DayOfYear
        'Totalyears remaining days
        uTimeDiff.TotalYears += uTimeDiff.Days / lDaysPerYear
        uTimeDiff.TotalYears += uTimeDiff.Hours / (lDaysPerYear * 24)
        uTimeDiff.TotalYears += uTimeDiff.Minutes / (lDaysPerYear * 1440)
        uTimeDiff.TotalYears += uTimeDiff.Seconds / (lDaysPerYear * 86400)
    End Sub
    ''' <summary>
    ''' Aktivierungszerfall
    ''' </summary>
    ''' <param name="tStart">Bestrahlungs-Datum</param>
    ''' <param name="tEnde">Aktivierungs-Datum</param>
    ''' <param name="rHWZMother">Halbwertszeit des Mutternuklids</param>
    ''' <param name="rHWZDaugther">Halbwertszeit des Tochternuklids</param>
    ''' <returns>Aktivierungszerfallsfaktor</returns>
    ''' <remarks></remarks>
    Public Shared Function CalcZerfallsfaktor(ByVal tStart As DateTime, ByVal tEnde As DateTime, ByVal rHWZMother As Double, Optional ByVal rHWZDaugther As Double = 0) As Double
        Dim rHWZrDay, rHWZtDay As Double, rLambda, rLambdaR, rLambdaT, rFaktor As Double
        If Not IsDate(tStart) Or Not IsDate(tEnde) Then Return 0
        If rHWZMother = 0 Then Return 0
        Try
            ' Here the span runs from tEnde to tStart, the reverse of CalcActivity, and the
            ' half-lives must be in days because TotalDays is used.
            Dim rDiffDay As Double = tStart.Subtract(tEnde).TotalDays
            ' Berechnung der Zerfallskonstante 
            rHWZrDay = Math.Log(2)
            rLambdaR = rHWZrDay / rHWZMother
            If rHWZDaugther = 0 Then
                rFaktor = Math.Exp(-rLambdaR * rDiffDay)
            Else
                rLambdaT = rHWZrDay / rHWZDaugther
                ' Two-member ingrowth term with mother and daughter decay constants. Equal
                ' half-lives divide zero by zero and give NaN rather than an exception.
                rFaktor = rLambdaR / (rLambdaT - rLambdaR) * (Math.Exp(-rLambdaR * rDiffDay) - Math.Exp(-rLambdaT * rDiffDay))
            End If
            ' The factor is inverted, so it scales a measured value back. Example: tStart 16 days
            ' after tEnde with an 8 day half-life gives exp(-1.386) = 0.25, so 4 is returned. A
            ' zero factor stays 0, the same value the guards return.
            If rFaktor <> 0 Then rFaktor = 1 / rFaktor
            Return rFaktor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Umrechnen: Celsius -> Fahrenheit (US)
    ''' </summary>
    ''' <param name="rCelsius">Temperatur in Celsius</param>
    ''' <returns>Temperatur in Fahrenheit</returns>
    ''' <remarks></remarks>
    Public Shared Function CCelsius2Fahrenheit(ByVal rCelsius As Double) As Double
        Return 1.8 * rCelsius + 32
    End Function
    ''' <summary>
    ''' Umrechnen: Celsius -> Kelvin
    ''' </summary>
    ''' <param name="rCelsius">Temperatur in Celsius</param>
    ''' <returns>Temperatur in Kelvin</returns>
    ''' <remarks></remarks>
    Public Shared Function CCelsius2Kelvin(ByVal rCelsius As Double) As Double
        ' 273.16 is used both here and in CKelvin2Celsius, and CalcGasVolumen uses it on both
        ' sides of its ratio. Keep these values in step.
        Return rCelsius + 273.16
    End Function
    ''' <summary>
    ''' bereitet Datum für Access-SQL vor
    ''' </summary>
    ''' <param name="sDate">DB-Datum</param>
    ''' <returns>String im Access-Format</returns>
    Public Shared Function CDate2Access(ByVal sDate As String) As String
        ' Invalid input gives #1900/01/01#, a real date, rather than an error.
        CDate2Access = "#1900/01/01#" 'invalid
        If Not IsDate(sDate) Then Exit Function
        ' The string is converted with the current culture, so "01/02/2024" is Jan 2 or Feb 1
        ' depending on the culture. The time part is dropped, e.g. #2024/03/05#.
        Dim tDate As Date = sDate
        Dim sAusgabe As String = Year(tDate).ToString + "/" +
        Format(Month(tDate), "00").ToString + "/" +
        Format(DateAndTime.Day(tDate), "00").ToString
        CDate2Access = "#" & sAusgabe & "#"
    End Function
    ''' <summary>
    ''' Converts a valid date to an integer-value in the format YYYYMMDD
    ''' </summary>
    ''' <param name="tDate">dfr value to convert</param>
    ''' <returns>the converted value</returns>
    ''' <remarks></remarks>
    Public Shared Function CDate2Int(ByVal tDate As DateTime) As Integer
        CDate2Int = tDate.Year * 10000 + tDate.Month * 100 + tDate.Day
    End Function
    ''' <summary>
    ''' prepare a date value as DB field in ISO-format (year-month-date hour:minute;second)
    ''' </summary>
    ''' <param name="tDate">Datum</param>
    ''' <param name="bTime">ISO im Zeitformat</param>
    ''' <returns>String</returns>
    Public Shared Function CDate2ISO(ByVal tDate As DateTime, Optional ByVal bTime As Boolean = False) As String
        ' This overload writes 'yyyyMMdd' without separators, e.g. '20240305 14:07:09', while the
        ' String overload writes 'yyyy-MM-dd'. SQL Server reads the unseparated form regardless of
        ' its language setting.
        CDate2ISO = Format(Year(tDate), "0000").ToString +
        Format(Month(tDate), "00").ToString +
        Format(DateAndTime.Day(tDate), "00").ToString
        If bTime = True Then
            CDate2ISO &=
            " " & Format(tDate.Hour, "00") &
            ":" & Format(tDate.Minute, "00") &
            ":" & Format(tDate.Second, "00")
        End If
        CDate2ISO = "'" & CDate2ISO & "'"
    End Function

    ''' <summary>
    ''' prepare a date value as DB field in ISO-format (year-month-date hour:minute;second)
    ''' </summary>
    ''' <param name="sDate">Datum in Stringformat</param>
    ''' <param name="bTime">ISO im Zeitformat</param>
    ''' <returns>String</returns>
    Public Shared Function CDate2ISO(ByVal sDate As String, Optional ByVal bTime As Boolean = False) As String
        ' Invalid text gives '1900-01-01', a real date, rather than an error.
        CDate2ISO = "'1900-01-01'"
        'Datum prüfen
        If Not IsDate(sDate) Then Exit Function
        Dim tDate As Date = sDate

        CDate2ISO = Year(tDate).ToString + "-" +
        Format(Month(tDate), "00").ToString + "-" +
        Format(DateAndTime.Day(tDate), "00").ToString

        If bTime = True Then
            CDate2ISO &= " " & Format(tDate.Hour, "00") &
                                ":" & Format(tDate.Minute, "00") &
                                ":" & Format(tDate.Second, "00")
        End If
        CDate2ISO = "'" & CDate2ISO & "'"

    End Function
    ''' <summary>
    ''' converts a date/time value to a sql compatible string
    ''' </summary>
    ''' <param name="tDate">Datum</param>
    ''' <param name="bTime">ISO im Zeitformat</param>
    ''' <returns>String</returns>
    Public Shared Function CDate2SQL(ByVal tDate As DateTime, Optional bTime As Boolean = False) As String
        ' Same layout as the DateTime overload of CDate2ISO, but the year is not padded to four
        ' digits.
        CDate2SQL = "'" & tDate.Year.ToString +
        Format(tDate.Month, "00") +
        Format(tDate.Day, "00")
        If bTime = True Then
            CDate2SQL &=
            " " & Format(tDate.Hour, "00") &
            ":" & Format(tDate.Minute, "00") &
            ":" & Format(tDate.Second, "00")
        End If
        CDate2SQL &= "'"
    End Function
    ''' <summary>
    ''' converts datetime-value to date
    ''' </summary>
    ''' <param name="sDateTimeField">Datfield-Name ODER Datumswert</param>
    ''' <returns>String</returns>
    Public Shared Function CDateTime2Date(ByVal sDateTimeField As String) As String
        ' This builds a T-SQL expression, not a value. DateDiff counts days from the argument to
        ' day 1, and adding the negated count back to day 1 gives the argument's date at 00:00.
        ' The argument is inserted verbatim, so it must be a column name or a quoted literal.
        Return "DateAdd(dd, - DateDiff(dd, " & sDateTimeField & ", 1), 1)"
    End Function
    ''' <summary>
    ''' converts decimal x.yyz to integer yyz and adds leading 0
    ''' </summary>
    ''' <param name="rValue">the value to convert</param>
    ''' <returns>yyz as integer-value</returns>
    ''' <remarks></remarks>
    Public Shared Function CDecToInt(ByVal rValue As Double, lDec As Integer) As Integer
        Dim rDec As Double = rValue - Fix(rValue)
        ' Fix truncates, and binary fractions can fall just below: 3.1416 with lDec 3 gives 141,
        ' but 2.3 with lDec 1 gives 2. Negative values give negative results.
        Return CInt(Fix(rDec * (10 ^ lDec)))
    End Function
    ''' <summary>
    ''' prepares a float value for Microsoft-SQL
    ''' </summary>
    ''' <param name="rValue">Float-Wert</param>
    ''' <returns>String</returns>
    Public Shared Function CDouble2SQL(ByVal rValue As Double) As String
        ' ToString follows the current culture, and only a decimal comma is swapped for a dot.
        Return Replace(rValue.ToString, ",", ".").ToString
    End Function
    ''' <summary>
    ''' checks the input of a numeric textbox
    ''' </summary>
    ''' <param name="cTextBox">textbox control name</param>
    ''' <param name="sFormat">predefined display format</param>
    ''' <remarks></remarks>
    Public Shared Sub CheckTextBoxNumericInput(ByRef cTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor, ByVal sFormat As String, ByRef e As System.Windows.Forms.KeyPressEventArgs)
        Dim lStart As Integer = cTextBox.SelectionStart,
            sSelected As String = cTextBox.SelectedText,
            sText As String = cTextBox.Text,
            bAllowed As Boolean = True,
            sNew As String = e.KeyChar.ToString
        ' Lower-case e is raised so that all exponent checks compare against "E" only.
        If sNew = "e" Then e.KeyChar = Char.ToUpper(e.KeyChar)
        ' DecChar comes from Setting, so GetSettings must have run first.
        Dim sDec As String = Setting.DecChar,
            bSigned As Boolean = sFormat.StartsWith("-"),
            lDecPos As Integer = InStr(sFormat, "."),
            lExpPos As Integer = InStr(sFormat, "E"),
            lDecLen As Integer = 0,
            lExpLen As Integer = 0,
            i As Integer = 0
        Try
            ' The selected text is removed so that the checks see the text as it will be once the
            ' key replaces the selection. Replace drops every equal substring, not just the
            ' selected one.
            sText = Replace(sText, sSelected, "").ToUpper
        Catch ex As Exception
        End Try
        'find number of decimal values from format string as japn = 0.0#E+00
        'count numbers after decimal char until exponent or end
        For i = lDecPos + 1 To Len(sFormat)
            ' Counts the 0 digits right after the decimal point of the format: "0.0#E+00" gives 1,
            ' "0.000E+00" gives 3.
            If Mid(sFormat, i, 1) = "0" Then
                lDecLen += 1
            Else
                Exit For
            End If
        Next
        'Rule-No-01 No BACKSPACE allowed
        If e.KeyChar = Chr(8) Then bAllowed = False
        'Rule-No-02 Only one D-Char
        'Rule-No-03 Only one E-Char
        'Rule-No-04 D-Char only behind D-char
        'Rule-No-05 E-Char only behind E-char
        'Rule-No-06 One D or one E only if >= lDecLen characters in between

        If IsNumeric(sNew) Then
            'A number was inserted
            If sText.Contains("E") Then
                ' Keeps only the exponent digits after the last E.
                sText = Mid(sText, sText.LastIndexOf("E") + 2)
                If sText = "" Then
                    bAllowed = False
                Else
                    ' A minus sign becomes 0, so "-1" parses as 01.
                    sText = Replace(sText, "-", "0")
                    If IsNumeric(sText) Then If Math.Abs(Convert.ToInt32(sText)) < 10 Then bAllowed = False
                End If
            Else
                If sText.Contains(sDec) Then
                    i = sText.IndexOf(sDec)
                    If lStart > i And lStart < i + lDecLen + 1 Then
                        For i = i + 1 To Len(sFormat)
                            If IsNumeric(Mid(sFormat, i, 1)) Then
                                lExpLen += 1
                            Else
                                Exit For
                            End If
                        Next
                        If lExpLen < lDecLen Then bAllowed = False
                    Else
                        bAllowed = False
                    End If
                Else
                    bAllowed = False
                End If
            End If
        End If
        If sNew = sDec Then
            'check for decimal char
            If lDecPos > 0 Then
                If lStart > 0 Then
                    If Not sText.Contains(sDec) Then
                        If Not sText.Contains("E") Then
                            bAllowed = False
                        Else
                            If Not lStart > sText.IndexOf("E") Then bAllowed = False
                        End If
                    End If
                End If
            End If
        End If
        If lExpPos > 0 Then
            'check for exponent char
            If sNew.ToUpper = "E" Then
                If lStart > 0 Then
                    If Not sText.Contains("E") Then
                        If Not lStart < sText.Length Then bAllowed = False
                    End If
                End If
            End If
        End If
        If sNew = "-" Then
            'check for sign character
            If lStart = 0 Then
                If bSigned Then bAllowed = False
            Else
                If sText.Contains("E") Then
                    If lStart = sText.IndexOf("E") + 1 Then bAllowed = False
                End If
            End If
        End If
        e.Handled = bAllowed
    End Sub
    '''<summary>
    ''' prüft, ob Integer-Wert ein Datumswert ist. Liefert Datum mit rDate
    '''</summary>
    Public Shared Function CIntToDate(ByVal lDateInt As Integer, ByRef tDate As DateTime) As Boolean
        Try
            Dim tDateCheck As DateTime = DateTime.Today
            Dim lCheckInt As Integer = CDate2Int(tDateCheck)
            Dim tDateOK As DateTime = DateTime.ParseExact(lCheckInt.ToString, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
            If lCheckInt = CDate2Int(tDateOK) Then
                ' lDateInt must be eight digits in yyyyMMdd form. 20240230 throws and returns
                ' False, and tDate is then left unchanged.
                tDate = DateTime.ParseExact(lDateInt.ToString, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Umrechnen: Kelvin -> Celsius 
    ''' </summary>
    ''' <param name="rKelvin">Temperatur in Kelvin</param>
    ''' <returns>Temperatur in Celsius</returns>
    ''' <remarks></remarks>
    Public Shared Function CKelvin2Celsius(ByVal rKelvin As Double) As Double
        Return rKelvin - 273.16
    End Function
    ''' <summary>
    ''' conversion of a DB-value to a boolean value, convert NULL to False
    ''' </summary>
    ''' <param name="oValue">The value to convert</param>
    ''' <returns>value as boolean</returns>
    Public Shared Function CNull2Boolean(ByVal oValue As Object) As Boolean
        CNull2Boolean = False
        ' Only DBNull is caught. Nothing also converts to the type's default, and any other value
        ' goes through late-bound conversion, which throws if it cannot convert.
        If IsDBNull(oValue) Then Exit Function
        Return oValue
    End Function
    ''' <summary>
    ''' conversion of a DB-value to a date value, convert NULL and False to mindate
    ''' </summary>
    ''' <param name="oValue">The value to convert</param>
    ''' <returns>value as date</returns>
    Public Shared Function CNull2Date(ByVal oValue As Object) As Date
        CNull2Date = Date.MinValue 'Kein Datum
        ' Both DBNull and Nothing give Date.MinValue.
        If IsDBNull(oValue) Then Exit Function
        Return oValue
    End Function
    ''' <summary>
    ''' conversion of a DB-value to a double  value, convert NULL and False to 0
    ''' </summary>
    ''' <param name="oValue">The value to convert</param>
    ''' <returns>value as doone</returns>
    Public Shared Function CNull2Double(ByVal oValue As Object) As Double
        CNull2Double = 0 'Keine Daten
        If IsDBNull(oValue) Then Exit Function
        Return oValue
    End Function
    ''' <summary>
    ''' conversion of a DB-value to integer-value, convert NULL to 0
    ''' </summary>
    ''' <param name="oValue">The value to convert</param>
    ''' <returns>value as int32</returns>
    Public Shared Function CNull2Int32(ByVal oValue As Object) As Integer
        CNull2Int32 = 0 'Keine Daten
        If IsDBNull(oValue) Then Exit Function
        Return oValue
    End Function
    ''' <summary>
    ''' conversion of a DB-value to biginteger-value, convert NULL to 0
    ''' </summary>
    ''' <param name="oValue">The value to convert</param>
    ''' <returns>value as int64</returns>
    Public Shared Function CNull2Int64(ByVal oValue As Object) As Long
        CNull2Int64 = 0 'Keine Daten
        If IsDBNull(oValue) Then Exit Function
        Return oValue
    End Function
    ''' <summary>
    ''' conversion of a DB-value to a single float value, convert NULL to 0
    ''' </summary>
    ''' <param name="oValue">The value to convert</param>
    ''' <returns>value as a single</returns>
    Public Shared Function CNull2Single(ByVal oValue As Object) As Single
        CNull2Single = 0 'Keine Daten
        If IsDBNull(oValue) Then Exit Function
        Return oValue
    End Function
    ''' <summary>
    ''' conversion of a DB-String to a single-quote free string, convert NULL to ""
    ''' </summary>
    ''' <param name="oValue"></param>
    ''' <returns></returns>
    Public Shared Function CNull2Str(ByVal oValue As Object) As String
        CNull2Str = ""
        If IsDBNull(oValue) Then Exit Function
        CNull2Str = Trim(oValue.ToString)
        ' Single quotes become ´ so that the text can go into SQL literals. The original
        ' apostrophe is not restored on the way back.
        If CNull2Str <> "" Then CNull2Str = Replace(CNull2Str, "'", "´")
    End Function

    ''' <summary>
    ''' creates empty file for simple stream sharing of e.g. bm-communication after the read rocess has terminated
    ''' </summary>
    ''' <param name="sFile">file name</param>
    ''' <returns>truje if file is created, false if an error occured</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateLockFile(ByVal sFile As String) As Boolean
        Try
            ' If the old file cannot be deleted, for example because it is locked elsewhere, False
            ' is returned.
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
            ' The file stays open with LockReadWrite after return, so other processes can neither
            ' read nor write it while this process holds it.
            Dim iFile As Integer = FreeFile()
            'Open the read lock file 
            FileOpen(iFile, sFile, OpenMode.Output, OpenAccess.Write, OpenShare.LockReadWrite)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    '''<summary>
    ''' Returns MD5 hash value as StrIng for given SourceText
    '''</summary>
    Public Shared Function CreateMD5Hash(ByVal SourceText As String) As String
        ' The text is hashed as UTF-8 and returned as 32 lower-case hex characters.
        Using oMD5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Dim sHash As String = GetMd5Hash(oMD5, SourceText)
            Return sHash
        End Using
    End Function
    ''' <summary>
    ''' prepares single values for DB save
    ''' </summary>
    ''' <param name="rValue">Wert</param>
    ''' <returns>String</returns>
    Public Shared Function CSingle2SQL(ByVal rValue As Single) As String
        Return Replace(rValue.ToString, ",", ".").ToString
    End Function
    ''' <summary>
    ''' converts de text of a multiline TextBox to single line and
    ''' uses local decimal settings
    ''' </summary>
    ''' <param name="cTextBox">the textbox name to use for converison</param>
    ''' <returns>double value or 0 on error</returns>
    ''' <remarks></remarks>
    Public Shared Function CTextBoxToDouble(ByRef cTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor) As Double
        ' The text is rewritten to use the local decimal character and written back into the box.
        ' Invalid text returns 0, the same as a typed 0. Example: with DecChar "," the text "2.5"
        ' becomes "2,5" and 2.5.
        Dim sText As String = cTextBox.Text
        'Klammfix um dezimalpunkt/komma erweitern
        If Setting.DecChar = "." Then
            If InStr(sText, ",") > 0 Then sText = Replace(sText, ",", ".")
        Else
            If InStr(sText, ".") > 0 Then sText = Replace(sText, ".", ",")
        End If
        cTextBox.Text = sText
        Try
            Return Convert.ToDouble(sText)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' converts der stated time unit to days
    ''' </summary>
    ''' <param name="rValue">the value to convert</param>
    ''' <param name="sUnit">the current unit (not case sensitive)</param>
    ''' <returns>time in days</returns>
    ''' <remarks></remarks>
    Public Shared Function CUnitTime2Day(ByVal rValue As Double, ByVal sUnit As String) As Double
        ' Same table as CalcHWZDays, but a Nothing unit throws here, while LCase there turns it
        ' into "" and returns 0.
        Select Case sUnit.ToLower
            Case "s"
                Return rValue / 86400
            Case "m"
                Return rValue / 1440
            Case "h"
                Return rValue / 24
            Case "d"
                Return rValue
            Case "y"
                Return rValue * 365.25
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Erzeugen eines DB-Feldes
    ''' </summary>
    ''' <param name="con">benutzte Verbindung</param>
    ''' <param name="sTable">Tabellen-Name</param>
    ''' <param name="sField">Feld-Name</param>
    ''' <param name="lType">FeldTyp (siehe eDBFieldType Enumeration)</param>
    ''' <param name="lLength">Feldlänge</param>
    ''' <param name="sDefault">Standardinhalt oder ""</param>
    ''' <param name="bAllowNull">true um nulls zuzulassen</param>
    ''' <returns>"" bei Erfolg oder Fehlermeldung</returns>
    Public Shared Function DBCreateField(ByVal con As SqlClient.SqlConnection, ByVal sTable As String,
    ByVal sField As String, ByVal lType As eDBFieldType,
    ByVal lLength As Integer, ByVal sDefault As String, Optional ByVal bAllowNull As Boolean = True) As String
        If con.State <> ConnectionState.Open Then Return "DB-Verbindung fehlt"
        If DBTableExists(con, sTable) = False Then Return "DB-Tabelle " & sTable & " fehlt"
        Dim sType As String = "", cmd As SqlClient.SqlCommand = con.CreateCommand
        Try
            If DBFieldExists(con, sTable, sField) = True Then
                ' An existing field is only ever widened, and only for TypeChar. Other types and
                ' longer char fields are left unchanged even if their definition differs.
                If lType = eDBFieldType.TypeChar Then
                    'Länge checken
                    Dim lLen As Integer = GetDBFieldSize(con, sTable, sField)
                    If lLen < lLength Then
                        cmd.CommandText = "alter table [dbo].[" & Replace(sTable, "]", "]]") & "] alter column [" & Replace(sField, "]", "]]") & "] nvarchar(" & lLength.ToString & ")"
                        cmd.ExecuteNonQuery()
                        Return ""
                    End If
                    Return ""
                Else
                    Return ""
                End If
            End If
            ' Names are bracket-quoted with ] doubled, so spaces and brackets in names work. The
            ' table is always taken from schema dbo.
            cmd.CommandText = "alter table [dbo].[" & Replace(sTable, "]", "]]") & "] add [" & Replace(sField, "]", "]]") & "]"
            ' Every eDBFieldType member has a case here. A new member needs one too, or the
            ' statement ends without a type.
            Select Case lType
                Case eDBFieldType.TypeBigInt
                    sType = "BigInt"
                Case eDBFieldType.TypeBoolean
                    sType = "Bit"
                Case eDBFieldType.TypeChar
                    sType = "nVarChar(" & lLength.ToString & ")"
                Case eDBFieldType.TypeDate
                    sType = "DateTime"
                Case eDBFieldType.TypeDecimal
                    sType = "Decimal (18,6)"
                Case eDBFieldType.TypeFloat
                    sType = "Float"
                Case eDBFieldType.TypeInt
                    sType = "Int"
            End Select

            cmd.CommandText &= " " & sType
            ' sDefault is appended as raw SQL, so text defaults need their own quotes, e.g.
            ' "'abc'", while numbers go as "0".
            If Len(sDefault) > 0 Then cmd.CommandText &= " default " & sDefault
            If bAllowNull = False Then cmd.CommandText &= " not null"
            cmd.ExecuteNonQuery()
            Return ""
        Catch ex As Exception
            ' The error text carries the failed SQL statement in front of the server message.
            Return cmd.CommandText & ": " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Erzeugen einer einfachen SQL-Tabelle nur mit Nr-Feld
    ''' </summary>
    ''' <param name="con">Verbindung</param>
    ''' <param name="sTable">Tabellen-Name</param>
    ''' <returns>"" bei Erfolg oder Fehlernelding</returns>
    Public Shared Function DBCreateTable(ByVal con As SqlClient.SqlConnection, ByVal sTable As String, Optional ByVal sKey As String = "Nr") As String
        If con.State <> ConnectionState.Open Then Return "DB-Verbindung fehlt"
        ' An existing table counts as success without any check of its columns.
        If DBTableExists(con, sTable) = True Then Return ""
        Try
            Dim cmd As SqlClient.SqlCommand = con.CreateCommand
            ' Unlike the table name, sKey is inserted unquoted, so it must be a plain identifier.
            ' The identity key starts at 1.
            cmd.CommandText = "create table [dbo].[" & Replace(sTable, "]", "]]") & "] (" & sKey & " int primary key identity(1,1) not null)"
            cmd.ExecuteNonQuery()
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' checks wether a db-field exists or not
    ''' </summary>
    ''' <param name="con">Datanbank-Verbindung</param>
    ''' <param name="sTable">Name der Tabelle</param>
    ''' <param name="sField">Name des Datenfeldes</param>
    ''' <returns>FEhler oder Feld nicht vorhanden</returns>
    Public Shared Function DBFieldExists(ByVal con As SqlClient.SqlConnection, ByVal sTable As String, ByVal sField As String) As Boolean
        If DBTableExists(con, sTable) = False Then Return False
        'Datenfeld prüfen
        Dim sSelect As String = "select top 1 * from " & sTable & " where 1 = 0"
        ' sTable goes into the select unquoted, so a name with spaces or special characters must
        ' already be bracketed by the caller.
        Dim dtCol As DataTable, adp As New SqlClient.SqlDataAdapter(sSelect, con)
        dtCol = con.GetSchema("Tables", {Nothing, Nothing, sTable, Nothing})
        ' Filling the GetSchema table adds the select's columns to the schema columns
        ' (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE), so a field with one of those
        ' names is also reported. "where 1 = 0" fetches the columns without rows.
        adp.Fill(dtCol)
        Dim bExists As Boolean = dtCol.Columns.IndexOf(sField) >= 0
        dtCol.Dispose()
        Return bExists
    End Function
    ''' <summary>
    ''' checks if database has been created with owner access (uur owner can do that)
    ''' </summary>
    ''' <param name="con">Verbindung</param>
    ''' <returns>bei erfolg</returns>
    Public Shared Function DBOwnerGranted(ByVal con As SqlClient.SqlConnection) As Boolean
        Dim dtTab As DataTable = con.GetSchema("Tables")
        ' True only if the schema query lists at least one table, so an empty database gives
        ' False.
        Dim bOwner As Boolean = dtTab.Rows.Count > 0
        dtTab.Dispose()
        Return bOwner
    End Function
    ''' <summary>
    ''' checks wether the servername is in list of all sql server names
    ''' </summary>
    ''' <param name="sSQLServer">the SQL servername to check</param>
    ''' <returns>true if found, else false</returns>
    ''' <remarks></remarks>
    Public Shared Function DBServerExists(ByVal sSQLServer As String) As Boolean
        Dim dbsources As System.Data.Sql.SqlDataSourceEnumerator =
            System.Data.Sql.SqlDataSourceEnumerator.Instance
        Dim table As DataTable = dbsources.GetDataSources()
        Dim dtRow As DataRow, dtCol As DataColumn
        For Each dtRow In table.Rows
            For Each dtCol In table.Columns
            Next
        Next
        Return False
    End Function
    ''' <summary>
    ''' Checks if table exists
    ''' </summary>
    ''' <param name="con">Verbindung</param>
    ''' <param name="sTable">Tabellen-Name</param>
    ''' <returns>true wenn ja</returns>
    Public Shared Function DBTableExists(ByVal con As SqlClient.SqlConnection, ByVal sTable As String) As Boolean
        Dim dt As DataTable = con.GetSchema("Tables", {Nothing, Nothing, sTable, Nothing})
        ' Matches by name across all schemas. A name found in two schemas returns False because
        ' exactly one row is required.
        DBTableExists = dt.Rows.Count = 1
        dt.Dispose()
    End Function
    '''<summary>
    ''' Download Methode fuer File
    '''</summary>
    Public Shared Sub DownloadFile(ByVal sFrom As String, ByVal sTo As String, ByVal sUser As String, ByVal sPW As String, ByRef sInfo As String, ByRef sError As String)
        Dim ftpReq As System.Net.FtpWebRequest = Nothing
        Dim ftpResp As System.Net.FtpWebResponse = Nothing
        Dim ftpStream As System.IO.Stream = Nothing
        Dim outputStream As System.IO.FileStream = Nothing
        ' The VB upper bound makes this 1025 bytes.
        Dim buffer As Byte() = New Byte(1024) {}
        Dim read As Integer = 0
        Dim trans As Integer = 0


        Dim swatch As New Stopwatch
        sError = ""
        swatch.Start()
        Try
            ftpReq = CType(System.Net.WebRequest.Create(sFrom), System.Net.FtpWebRequest)
            ftpReq.Credentials = New System.Net.NetworkCredential(sUser, sPW)
            ' Setting Proxy to Nothing bypasses any system proxy.
            ftpReq.Proxy = Nothing
            ftpReq.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
            ftpReq.UseBinary = True
            ftpReq.KeepAlive = False
            ftpResp = CType(ftpReq.GetResponse(), System.Net.FtpWebResponse)
            ftpStream = ftpResp.GetResponseStream()
            ' An existing target is overwritten. After a failure the partly written file stays.
            outputStream = System.IO.File.Create(sTo)

            Do
                read = ftpStream.Read(buffer, 0, buffer.Length)
                outputStream.Write(buffer, 0, read)
                trans = trans + read
            Loop While read <> 0

            ftpStream.Close()
            outputStream.Flush()
            outputStream.Close()
            ftpResp.Close()
        Catch ex As Exception
            sError = ex.Message
        Finally
            ' The streams are closed again here so that an exception path also releases them. A
            ' second Close has no effect.
            If (ftpStream IsNot Nothing) Then ftpStream.Close()
            If (ftpResp IsNot Nothing) Then ftpResp.Close()
            If (outputStream IsNot Nothing) Then outputStream.Close()
        End Try

        swatch.Stop()
        Dim tSpan As TimeSpan = swatch.Elapsed

        ' Convert.ToInt32 rounds half to even, so 1536 bytes show as 2 KB and 2560 bytes also as 2
        ' KB. sInfo is filled even after an error.
        Dim dTemp As Double = trans / 1024
        Dim IntTemp As Integer = Convert.ToInt32(dTemp)
        sInfo = IntTemp & " KB in " & tSpan.TotalSeconds.ToString & " s"
    End Sub
    ''' <summary>
    ''' executes a simple insert or delete query
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <param name="sError">optional error string</param>
    ''' <returns>the number of affected records</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteQuery(ByVal con As SqlClient.SqlConnection, ByVal sQuery As String,
                                        Optional ByRef sError As String = "") As Integer
        Dim cmdQu As New SqlClient.SqlCommand(sQuery, con)
        Try
            ' ExecuteNonQuery also returns -1 for statements that report no row count. Only a
            ' filled sError tells an error apart, and sError keeps its old content on success, so
            ' clear it before the call.
            Return cmdQu.ExecuteNonQuery
        Catch ex As Exception
            sError = ex.Message
            Return -1
        Finally
            cmdQu.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' executes a simple OleDb insert or delete query
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>the number of affected records</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteQueryOLEDB(ByVal con As System.Data.OleDb.OleDbConnection, ByVal sQuery As String) As Integer
        Dim cmdQu As New System.Data.OleDb.OleDbCommand(sQuery, con)
        Try
            Return cmdQu.ExecuteNonQuery
        Catch ex As Exception
            Return -1
        Finally
            cmdQu.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' executes an sql string by ExecuteScalar and returns the resulting int32 value
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <param name="bReturnNewID">if true, retriev auto-increment olumn value by inserting the command "select @@identity"</param>
    ''' <returns>the int32 value or -1 on error</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar(ByVal con As SqlClient.SqlConnection, ByVal sQuery As String, Optional ByVal bReturnNewID As Boolean = False) As Integer
        If bReturnNewID = True Then
            If sQuery.EndsWith(";") = False Then sQuery &= ";"
            sQuery &= "select cast(scope_identity() as int);"
        End If
        Dim cmdQu As New SqlClient.SqlCommand(sQuery, con)
        Try
            ' When bReturnNewID is set, ExecuteScalar returns the first column of the first result
            ' set. If sQuery itself returns rows, that value wins over the identity. If no
            ' identity was created in scope, the NULL becomes 0, while -1 means an exception.
            Return Basics.CNull2Int32(cmdQu.ExecuteScalar)
        Catch ex As Exception
            Return -1
        Finally
            cmdQu.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' executes sql command using execute scalar andretuns the r4esulting value
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>value as a datetyme</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar2DateTime(ByVal con As SqlClient.SqlConnection, ByVal sQuery As String) As Date
        Dim cmdQu As New SqlClient.SqlCommand(sQuery, con)
        Try
            ' Both an empty result and a NULL give DateTime.MinValue, the same as an error.
            Return Convert.ToDateTime(cmdQu.ExecuteScalar)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function
    ''' <summary>
    ''' executes sql command using execute scalar andretuns the resulting value
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>value as a double</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar2Double(ByVal con As SqlClient.SqlConnection, ByVal sQuery As String) As Double
        Dim cmdQu As New SqlClient.SqlCommand(sQuery, con)
        Try
            Return Convert.ToDouble(cmdQu.ExecuteScalar)
        Catch ex As Exception
            ' -1.0 is also what a real result of -1 looks like. An empty result gives 0.
            Return -1.0
        End Try
    End Function
    ''' <summary>
    ''' executes sql command using execute scalar andretuns the r4esulting value
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>value as a int</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar2Int32(ByVal con As SqlClient.SqlConnection, ByVal sQuery As String, Optional ByVal bReturnNewID As Boolean = False) As Integer
        If bReturnNewID = True Then
            If sQuery.EndsWith(";") = False Then sQuery &= ";"
            sQuery &= "select cast(scope_identity() as int);"
        End If
        Dim cmdQu As New SqlClient.SqlCommand(sQuery, con)
        Try
            ' Unlike ExecuteScalar, a NULL result throws inside Convert.ToInt32 and so also comes
            ' back as -1. An empty result gives 0.
            Return Convert.ToInt32(cmdQu.ExecuteScalar)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' executes sql command using execute scalar andretuns the r4esulting value
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>value as a string</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar2String(ByVal con As SqlClient.SqlConnection, ByVal sQuery As String) As String
        Dim cmdQu As New SqlClient.SqlCommand(sQuery, con)
        Try
            ' NULL, an empty result and an error all give "".
            Return Convert.ToString(cmdQu.ExecuteScalar)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' executes a simple insert or delete query
    ''' </summary>
    ''' <param name="con">connection used</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <param name="bReturnNewID">if true, retriev auto-increment olumn value by inserting the command "select @@identity"</param>
    ''' <returns>the int32 value or -1 on error</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalarOLEDB(ByVal con As System.Data.OleDb.OleDbConnection, ByVal sQuery As String, Optional ByVal bReturnNewID As Boolean = False) As Integer
        Dim cmdQu As New System.Data.OleDb.OleDbCommand(sQuery, con)
        Dim cmdQuID As New System.Data.OleDb.OleDbCommand("select @@identity", con)
        Try
            ExecuteScalarOLEDB = Convert.ToInt32(cmdQu.ExecuteScalar)
            ' @@identity runs as a second command on the same connection, so the connection must
            ' stay open between the two calls. When bReturnNewID is set, the identity replaces the
            ' first result.
            If (bReturnNewID) Then ExecuteScalarOLEDB = Convert.ToInt32(cmdQuID.ExecuteScalar)
        Catch ex As Exception
            Return -1
        Finally
            cmdQuID.Dispose()
            cmdQu.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' delivers the decimal factor of a 10 exponential value in range 10-1 up 10E6
    ''' </summary>
    ''' <param name="rValue">the value to check</param>
    ''' <returns>the factor</returns>
    ''' <remarks></remarks>
    Public Shared Function ExponentZehntel(ByVal rValue As Double) As Double
        Try
            ' Example: 4567 formats as 4.57E+03, and 10^(3-1) = 100 is returned. 0.05 gives 10^-3,
            ' and 0 gives 0.1.
            Dim sDummy As String = Format(rValue, "0.00E+00").ToString
            Dim sExponent As String = Mid(sDummy, InStr(sDummy, "E") + 1)
            Return 10 ^ (Convert.ToInt32(sExponent) - 1)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' starts an sql command and uses data adapter to fill a data table
    ''' </summary>
    ''' <param name="oCon">connection to use</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>the data table with the resulting values or an empty table on error</returns>
    ''' <remarks></remarks>
    Public Shared Function FillTable(ByVal oCon As SqlClient.SqlConnection, ByVal sQuery As String) As DataTable
        Dim cmQu As New SqlClient.SqlDataAdapter()
        Dim dsQu As New DataSet
        Try
            cmQu = New SqlClient.SqlDataAdapter(sQuery, oCon)
            dsQu = New DataSet
            cmQu.Fill(dsQu)
            Return dsQu.Tables(0)
        Catch ex As Exception
            ' Returns Nothing on any error, including a query without a result set, so test for
            ' Nothing.
            Return Nothing
        Finally
            dsQu.Dispose()
            cmQu.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Kapselung des Ausfüllens einer Datentabelle
    ''' </summary>
    ''' <param name="sSelect">SQL- Befehl für Füllung</param>
    ''' <param name="cnDB">offene Verbindung zur DB</param>
    ''' <returns>Datentabelle oder Null bei Fehler</returns>
    ''' <remarks></remarks>
    Public Shared Function FillTableOLEDB(ByRef sSelect As String, ByVal cnDB As System.Data.OleDb.OleDbConnection) As DataTable
        Dim dtTemp As New DataTable
        Try
            Dim dapTemp As New System.Data.OleDb.OleDbDataAdapter(sSelect, cnDB)
            dapTemp.Fill(dtTemp)
            dapTemp.Dispose()
            Return dtTemp
        Catch ex As Exception
            ' Returns Nothing on error, not an empty table.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' returns the actual control of the form with the focus
    ''' </summary>
    ''' <param name="ctr">the form name</param>
    ''' <returns>control class</returns>
    Public Shared Function FindActiveControl(ByVal ctr As Control) As Control
        ' A Nothing argument becomes a dummy label, so a Nothing argument never gives back
        ' Nothing.
        If IsNothing(ctr) Then
            ctr = New System.Windows.Forms.Label
            ctr.Name = "Dummy"
        End If
        Dim oContainer As ContainerControl
        oContainer = TryCast(ctr, ContainerControl)
        ' The loop descends through nested containers to the innermost focused control. A
        ' container with no ActiveControl ends it with Nothing.
        Do While (Not oContainer Is Nothing)
            ctr = oContainer.ActiveControl
            oContainer = TryCast(ctr, ContainerControl)
        Loop
        Return ctr
    End Function
    ''' <summary>
    ''' sucht kOLUMNE MIT DEM DATAPROPERTYNAME colName UND GIBT index index rück oder -1
    ''' </summary>
    ''' <param name="dgv">datagridview</param>
    ''' <param name="colName">colname = data propetynamerop</param>
    ''' <returns>-1 wenn nix gefunden, sonst col index</returns>
    ''' <remarks></remarks>
    Public Shared Function FindDataGridViewColByName(ByVal dgv As DataGridView, ByVal colName As String) As Integer
        Dim col As DataGridViewColumn
        For Each col In dgv.Columns
            ' Compares DataPropertyName, not Name, ignoring case.
            If LCase(col.DataPropertyName) = LCase(colName) Then
                Return col.Index
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' finds alist of rows of a table wich suits a where-query and returns the first index or -1
    ''' </summary>
    ''' <param name="oTable">Datatable to search</param>
    ''' <param name="lColIndex">the index of the colum to search</param>
    ''' <param name="sSearch">the searchstring</param>
    ''' <returns> 0 or higher if igth value was found, -1 on error or nothing found</returns>
    ''' <remarks></remarks>
    Public Shared Function FindTableRowByColumn(ByVal oTable As DataTable, ByVal lColIndex As Integer, ByVal sSearch As String) As Integer
        Dim lRow As Integer = -1
        Dim oRow, oRows() As DataRow
        oRow = Nothing
        oRows = Nothing
        If oTable.Rows.Count < 1 Then Return lRow
        Try
            ' sSearch is a DataTable.Select filter expression such as "Name = 'abc'", not a plain
            ' value.
            oRows = oTable.Select(sSearch)
            ' On the first match, column 0 becomes the caller's table's primary key and stays so.
            ' Duplicates or nulls in column 0 make this throw and return -1.
            If oRows.Count > 0 Then
                'Schlüsselspalte setzen
                oTable.PrimaryKey = {oTable.Columns(0)}
                'Zeile finden
                oRow = oTable.Rows.Find(oRows(0).Item(0).ToString)
                Return oTable.Rows.IndexOf(oRow)
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' find a column by a searchcriteria in form of an string and returns the row index or -1
    ''' </summary>
    ''' <param name="oTable">name of the datatable</param>
    ''' <param name="lColIndex">index of the column to search</param>
    ''' <param name="sSearch">the asearc content (case insemsitive)</param>
    ''' <param name="bStartsWith">True if the search string is beginning of the data value, else the exact value must be given</param>
    ''' <returns>the index of the found row or -1f no row is found mor thanone row to the filetr criteria or -1 on any other error </returns>
    ''' <remarks></remarks>
    Public Shared Function FindTableRowIndexByColumn(ByVal oTable As DataTable, ByVal lColIndex As Integer, ByVal sSearch As String, Optional ByVal bStartsWith As Boolean = False) As Integer
        Dim oRow As DataRow = Nothing
        If oTable.Rows.Count < 1 Then Return -1
        Try
            For Each oRow In oTable.Rows
                If bStartsWith Then
                    If LCase(oRow(lColIndex).ToString).StartsWith(LCase(sSearch)) Then Return oTable.Rows.IndexOf(oRow)
                Else
                    ' The exact comparison is case-sensitive, and only the StartsWith branch
                    ' ignores case.
                    If oRow(lColIndex).ToString = sSearch Then Return oTable.Rows.IndexOf(oRow)
                End If
            Next
            ' -2 means that no row matched, and -1 means an empty table or an error.
            Return -2
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' formats a Halbwertszeit-Value to user-friendly output, reference is always day.
    ''' </summary>
    ''' <param name="sEinheitFrom">Zeiteinheit der HWZ</param>
    ''' <param name="sEinheitTo">Ensprechdende Einheit der Ausgabe</param>
    ''' <param name="rHWZ">Wert in sEinheitFrom</param>
    ''' <returns>Inkl. Dezimalanteil und Einheit in Tagen um den Wert sEinheitTo umgerechnet</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatHWZ(ByRef rHWZ As Double, ByRef sEinheitFrom As String, ByRef sEinheitTo As String) As String
        Dim rFaktor As Double, rDay As Double, rOut As Double
        Dim sFormatDefault As String = "smhdy", sFormat As String = sFormatDefault   'm = Min., s = Sek., h = Stunde, d = Tag, y = Jahr
        ' Besides "y", "a" is accepted for years on input. Any other unit gives "".
        Select Case LCase(sEinheitFrom)
            Case "s" : rFaktor = 1 / 86400
            Case "m" : rFaktor = 1 / 1440
            Case "h" : rFaktor = 1 / 24
            Case "d" : rFaktor = 1
            Case "a", "y" : rFaktor = 365.25
            Case Else : Return ""
        End Select
        rDay = rHWZ * rFaktor
        Select Case LCase(sEinheitTo)
            Case "s" : rFaktor = 86400
            Case "m" : rFaktor = 1440
            Case "h" : rFaktor = 24
            Case "d" : rFaktor = 1
            Case "a", "y" : rFaktor = 1 / 365.25
                ' sEinheitTo is ByRef, so the caller's "y" is rewritten to "a".
                sEinheitTo = "a"
            Case Else : Return ""
        End Select
        rOut = rDay * rFaktor
        ' Example: 30 d to "h" gives "720 h", and 8 d to "y" gives "0.022 a". Below 0.001 or above
        ' 1000 the output switches to E3, e.g. "1.000E-004".
        Select Case rOut
            Case Is < 0.001, Is > 1000 : sFormat = "E3"
            Case Else : sFormat = "0.###"
        End Select

        Return rOut.ToString(sFormat) & " " & sEinheitTo
    End Function
    ''' <summary>
    ''' formats a value with global decimal separator in EXPON N4otarion into a triple digit value
    ''' </summary>
    ''' <param name="rValue"></param>
    ''' <param name="sFormat">standard exponent format, e.g. 0E+00 returns tripleDigit format such as 000E+00</param>
    ''' <returns>formatted value</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatSci(ByVal rValue As Double, ByRef sFormat As String, Optional ByRef sWithPraefix As String = "") As String
        Dim rExp As Integer = 0,
            lExpCurr As Integer = 0,
            sExpOrg As String = "0",
            sTemp As String = "0"
        Try
            Dim lThree As Integer = 0
            sTemp = Format(rValue, "0.00E+00").ToString
            sExpOrg = Mid(sTemp, InStr(sTemp, "E") + 1)
            ' VB Mod keeps the sign of the exponent, so both -1 and 2 get three integer digits and
            ' both -2 and 1 get two. This aligns the exponent to a multiple of 3: 45600 gives
            ' 46E+03, 456000 gives 456E+03, 0.0456 gives 46E-03.
            lThree = Convert.ToInt32(sExpOrg) Mod 3
            Select Case lThree
                Case Is = -1 : sFormat = "000E+00"
                Case Is = -2 : sFormat = "00E+00"
                Case Is = 0 : sFormat = "0.00E+00"
                Case Is = 2 : sFormat = "000E+00"
                Case Is = 1 : sFormat = "00E+00"
            End Select
            ' Values from 1 to below 1000 are written without an exponent, and they are then
            ' labelled with an empty prefix, e.g. 4.56 gives "4.6 ".
            If rValue >= 1 And rValue < 10 Then sFormat = "0.0"
            If rValue >= 10 And rValue < 1000 Then sFormat = "0"
            FormatSci = Format(rValue, sFormat)
        Catch ex As Exception
            FormatSci = Format(rValue, sFormat).ToString
        End Try
        Try
            If FormatSci.Contains("E") Then lExpCurr = Convert.ToInt32(Mid(FormatSci, InStr(FormatSci, "E") + 1))
            If lExpCurr <= -3 Then
                'kl. als Stufe 3
                Select Case lExpCurr
                    Case -24 : sWithPraefix = "y"
                    Case -21 : sWithPraefix = "z"
                    Case -18 : sWithPraefix = "a"
                    Case -15 : sWithPraefix = "f"
                    Case -12 : sWithPraefix = "p"
                    Case -9 : sWithPraefix = "n"
                    Case -6 : sWithPraefix = "µ"
                    Case -3 : sWithPraefix = "m"
                    Case Else : sWithPraefix = "?"
                End Select
            Else
                'mind. Stufe 3
                Select Case lExpCurr
                    Case 0 : sWithPraefix = ""
                    Case 3 : sWithPraefix = "K"
                    Case 6 : sWithPraefix = "M"
                    Case 9 : sWithPraefix = "G"
                    Case 12 : sWithPraefix = "T"
                    Case 15 : sWithPraefix = "P"
                    Case 18 : sWithPraefix = "E"
                    Case 21 : sWithPraefix = "Z"
                    Case 24 : sWithPraefix = "Y"
                    Case Else : sWithPraefix = "?"
                End Select
            End If
            sTemp = FormatSci
            If FormatSci.Contains("E") Then sTemp = Left(FormatSci, InStr(FormatSci, "E") - 1)
            ' sWithPraefix receives the mantissa, a space and the SI prefix, e.g. 45600 gives "46
            ' K". Exponents that are not a multiple of 3 get "?".
            sWithPraefix = sTemp & " " & sWithPraefix
        Catch ex As Exception
            sWithPraefix = "?"
        End Try
    End Function
    '''<summary>
    ''' liefert process ID oder 0 beim Appl. sAppName
    '''</summary>
    Public Shared Function GetApplicationHandle(ByVal sAppName As String) As Integer
        Try
            Dim pProcess() As Process = System.Diagnostics.Process.GetProcesses
            For Each Proc As Process In pProcess
                ' Returns the process Id, not a window handle, for the first case-insensitive name
                ' match without ".exe". If nothing matches, 0 is returned.
                If LCase(Proc.ProcessName) = LCase(sAppName) Then
                    Return Proc.Id
                End If
            Next
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' fills a datatable and returns the resulting first row
    ''' </summary>
    ''' <param name="oCon">the connection to use</param>
    ''' <param name="sQuery">the sql command string</param>
    ''' <returns>a datarow or nothing on error</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataRow(ByVal oCon As SqlClient.SqlConnection, ByVal sQuery As String) As DataRow
        GetDataRow = Nothing
        Try
            Dim cmQu As New SqlClient.SqlDataAdapter(sQuery, oCon)
            Dim dsQu As New DataSet
            cmQu.Fill(dsQu)
            ' The row stays attached to its table. Nothing is returned for no rows and for errors.
            If dsQu.Tables(0).Rows.Count > 0 Then GetDataRow = dsQu.Tables(0).Rows(0)
            dsQu.Dispose()
            cmQu.Dispose()
        Catch ex As Exception
        End Try
    End Function
    '''<summary>
    ''' Liefert Datum und Zeit als Zeichenkette zur Kombination in Dateinamen
    '''</summary>
    Public Shared Function GetDateTime4FileName() As String
        ' Second resolution, so two calls in the same second give the same name, e.g.
        ' 20240305140709.
        Return Format(Now, "yyyyMMddHHmmss").ToString
    End Function
    '''<summary>
    ''' Liefert die Feldgröße eines Strings
    '''</summary>
    Public Shared Function GetDBFieldSize(ByVal con As SqlClient.SqlConnection, ByVal sTable As String, ByVal sField As String) As Integer
        GetDBFieldSize = 0 'Keine Daten
        'Datenfeld prüfen
        Try
            Dim dtSchema As DataTable
            ' A "dbo." prefix is removed, and the name is lowercased with it. The catalog
            ' restriction is Setting.DBName, which must be set before the call.
            sTable = Replace(LCase(sTable), "dbo.", "")
            dtSchema = con.GetSchema("Columns", {Setting.DBName, Nothing, sTable, sField})
            ' Non-character columns report NULL here, which throws and gives -1, as does a missing
            ' column (no row 0). The length is in characters.
            GetDBFieldSize = Convert.ToInt32(dtSchema.Rows(0).Item("Character_Maximum_Length"))
            dtSchema.Dispose()
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' get all active users on current server
    ''' </summary>
    ''' <param name="con">verbindung</param>
    Public Shared Sub GetDBUsers(ByVal con As SqlClient.SqlConnection)
        Dim cmdSel As New System.Data.SqlClient.SqlCommand
        cmdSel.Connection = con
        cmdSel.CommandText = "exec sp_who2"
        Dim rdSel As SqlClient.SqlDataReader = cmdSel.ExecuteReader
        Dim dtSel As New DataTable
        dtSel.Load(rdSel)
        Dim lCount As Integer = dtSel.Rows.Count
    End Sub
    'generates statement for a userconnection check (returns a list with the items: SPID,[Status],[Login],HostName,DBName,ProgramName)
    Public Shared Function GetDBUsersSelectStatement(ByVal sDBName As String, ByVal sProgName As String) As String
        ' The CTE must follow a statement ended by a semicolon, which the declare part supplies.
        ' Reading these DMVs needs VIEW SERVER STATE, and without it only the caller's own session
        ' shows.
        Dim sSQL As String = "declare @dbName varchar(1000)set @dbName='abc' ;"
        sSQL &= "WITH DBConn (SPID,[Status],[Login],HostName,DBName,Command,LastBatch,ProgramName,client_net_address) As ("
        sSQL &= " SELECT  SPID = s.session_id, "
        sSQL &= " [Status] = UPPER(COALESCE(r.status, ot.task_state, s.status, '')),"
        sSQL &= " [Login] = s.login_name,  HostName = COALESCE(s.[host_name], '  .'), "
        sSQL &= " DBName = COALESCE(DB_NAME(COALESCE(r.database_id, t.database_id)),''),"
        sSQL &= " Command = COALESCE(r.Command, r.wait_type, wt.wait_type, r.last_wait_type, ''),  LastBatch = COALESCE(r.start_time, s.last_request_start_time),"
        sSQL &= " ProgramName = COALESCE(s.program_name, ''),c.client_net_address FROM sys.dm_exec_sessions s "
        sSQL &= " LEFT OUTER JOIN sys.dm_exec_requests r ON s.session_id = r.session_id "
        sSQL &= " LEFT OUTER JOIN sys.dm_exec_connections c ON s.session_id = c.session_id "
        sSQL &= " LEFT OUTER JOIN "
        sSQL &= " ( SELECT request_session_id, database_id = MAX(resource_database_id) "
        sSQL &= " FROM sys.dm_tran_locks GROUP BY request_session_id ) t ON s.session_id = t.request_session_id "
        sSQL &= " LEFT OUTER JOIN sys.dm_os_waiting_tasks wt ON s.session_id = wt.session_id "
        sSQL &= " LEFT OUTER JOIN sys.dm_os_tasks ot ON s.session_id = ot.session_id "
        sSQL &= " LEFT OUTER JOIN (SELECT ot.session_id, CPU_Time = MAX(usermode_time) "
        sSQL &= " FROM sys.dm_os_tasks ot "
        sSQL &= " INNER JOIN sys.dm_os_workers ow ON ot.worker_address = ow.worker_address "
        sSQL &= " INNER JOIN sys.dm_os_threads oth ON ow.thread_address = oth.thread_address "
        sSQL &= " GROUP BY ot.session_id ) tt ON s.session_id = tt.session_id  "
        sSQL &= " WHERE COALESCE(r.command, r.wait_type,wt.wait_type,r.last_wait_type,'a') >= COALESCE('','a') )"
        ' Single quotes are doubled for both literals. ProgramName is filtered only when a name is
        ' given.
        sSQL &= "select * from DBConn where DBName ='" & Replace(sDBName, "'", "''") & "'"
        If Len(sProgName) > 0 Then sSQL &= " and ProgramName = '" & Replace(sProgName, "'", "''") & "'"
        Return sSQL
    End Function


    '''<summary>
    '''liefert DRIVE_FIXED,DRIVE_REMOTE,DRIVE_REMOVABLE,DRIVE_CDROM,DRIVE_NO_ROOT_DIR,DRIVE_RAMDISK,DRIVE_UNKNOWN
    ''' Bezogen auf lokales Lw
    '''</summary>
    Public Shared Function GetDriveTypeID(ByVal sPath As String) As Integer
        ' UNC paths return 2 without querying the drive. Errors and unexpected types return 0.
        If sPath.StartsWith("\\") Then Return 2
        Try
            Dim DriveAnswer As IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(sPath)
            Select Case DriveAnswer.DriveType
                Case IO.DriveType.Fixed : Return eDriveType.Fixed
                Case IO.DriveType.Network : Return eDriveType.Remote
                Case IO.DriveType.Removable : Return eDriveType.Removable
                Case IO.DriveType.CDRom : Return eDriveType.CDROM
                Case IO.DriveType.NoRootDirectory : Return eDriveType.NoRootDir
                Case IO.DriveType.Ram : Return eDriveType.Ram
                Case IO.DriveType.Unknown : Return eDriveType.Unknown
                Case Else : Return eDriveType.Unknown
            End Select
        Catch ex As Exception
            Return eDriveType.Unknown
        End Try
    End Function
    ''' <summary>
    ''' gets the screen number where the form is displayed
    ''' </summary>
    ''' <param name="oForm">the form object</param>
    ''' <returns>the number of the screen</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFormScreenNumber(ByVal oForm As Form) As Integer
        Try
            Dim oScreens As System.Windows.Forms.Screen() = System.Windows.Forms.Screen.AllScreens
            Dim oFormScreen As System.Windows.Forms.Screen = System.Windows.Forms.Screen.FromControl(oForm)
            ' The index into AllScreens is zero-based, and -1 if the screen is not found.
            Dim lNr As Integer = Array.IndexOf(oScreens, oFormScreen)
            Return lNr
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Shared Function GetHostNameFromIP(ByVal sIP As String) As String
        Try
            Dim hostInfo As IPHostEntry = Dns.GetHostEntry(sIP)
            Return hostInfo.HostName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    '''  Ermitteln des Hostnamens bei alleiniger Nutzung des Filenamens ohne Laufwerk!
    ''' </summary>
    ''' <param name="sFullFilename">Prüfdateiname mir Pfad und Host-Kennung</param>
    ''' <returns>Hostname als Zeichenkette</returns>
    ''' <remarks></remarks>
    Public Shared Function GetHostNameFromPath(ByVal sFullFilename As String) As String
        Dim lBack As Integer
        GetHostNameFromPath = ""
        Dim stemp As String = sFullFilename
        If Len(stemp) < 3 Then Exit Function
        ' Only UNC paths give a host: "\\host\share" gives "host", while "\\host" without a
        ' further backslash gives "".
        If Left(stemp, 2) <> "\\" Then Exit Function
        stemp = Mid(stemp, 3)
        lBack = InStr(stemp, "\")
        If lBack > 0 Then GetHostNameFromPath = Left(stemp, lBack - 1)
        Exit Function
    End Function
    ''' <summary>
    ''' gets the first or second IP address of Host sHost or "" if havent been found
    ''' </summary>
    ''' <param name="sHost">Hostname</param>
    ''' <returns>IP-Address und IP2 in Format : "999.888.777.666||1234:1234:1234:1234</returns>
    ''' <remarks></remarks>
    Public Shared Function GetIPAddress(ByVal sHost As String) As String
        GetIPAddress = ""
        Dim oIP, oIP2 As String
        oIP = "" : oIP2 = ""
        Dim hostInfo As IPHostEntry
        Try
            hostInfo = System.Net.Dns.GetHostEntry(sHost)
            Dim address As IPAddress
            For Each address In hostInfo.AddressList
                If address.AddressFamily.ToString = System.Net.Sockets.ProtocolFamily.InterNetworkV6.ToString Then
                    oIP = address.ToString()
                Else
                    oIP = address.ToString()
                    Dim bytes() As Byte = address.GetAddressBytes()
                    Dim i As Integer
                    For i = 0 To bytes.Length - 1
                        oIP2 &= Format(bytes(i), "000")
                        If (i < bytes.Length - 1) Then oIP2 &= "."
                    Next
                    ' The first IPv4 address ends the search.
                    Exit For
                End If
            Next address
        Catch
            ' Do nothing. The previously-set values will be returned
        End Try
        ' "" is returned when the lookup throws.
        Return oIP
    End Function
    ''' <summary>
    ''' Die MAC Adresse kann nur der über die IP Adresse erreicht werden.
    ''' </summary>
    ''' <param name="sIPAddress">IP Adresse als Zeichenkette</param>
    ''' <returns>MAC Adresse als Zeichenkette in Windows Notation</returns>
    ''' <remarks>
    '''http://www.codeproject.com/Articles/19463/A-guide-to-enumerate-the-MAC-addresses--using-Net
    '''</remarks>
    Public Shared Function GetMACAddress(ByVal sIPAddress As String) As String
        Dim oMAC As String = String.Empty
        Try
            'Get the IP  
            Dim oADR As IPAddress = IPAddress.Parse(sIPAddress)
            'Convert IP Address into bytes 
            Dim ab() As Byte = oADR.GetAddressBytes
            'Convert the bytes into integer value. 
            Dim i As Integer = BitConverter.ToInt32(ab, 0)
            'Create object of the MAC array 
            Dim abMac(5) As Byte
            ' Send the ARP Request 
            SendARP(i, 0, abMac, abMac.Length)
            ' Convert the byte MAC address to String. 
            oMAC = BitConverter.ToString(abMac, 0, abMac.Length)
        Catch
        End Try
        ' If the ARP request fails, abMac stays zero and "00-00-00-00-00-00" is returned. Bytes
        ' are dash-separated in upper case.
        Return UCase(oMAC)
    End Function

    ''' <summary>
    ''' Die MAC Adresse kann nur der über die IP Adresse erreicht werden.
    ''' </summary>
    ''' <param name="sIPAddress">IP Adresse als Zeichenkette</param>
    ''' <returns>MAC Adresse als Zeichenkette in Windows Notation</returns>
    ''' <remarks>
    '''aktuell nicht funktionierend
    '''</remarks>
    Public Shared Function GetMACAddresses(ByVal sIPAddress As String) As String
        Dim oMAC As String = String.Empty
        Try
            Dim allMacAddress() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            For Each singleMac As System.Net.NetworkInformation.NetworkInterface In allMacAddress
                oMAC = singleMac.GetPhysicalAddress().ToString()
            Next
        Catch
        End Try
        Return oMAC
    End Function
    Private Shared Function GetMd5Hash(md5Hash As System.Security.Cryptography.MD5, input As String) As String
        Dim data As Byte() = md5Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(input))
        Dim sBuilder As New System.Text.StringBuilder
        For i As Integer = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i
        Return sBuilder.ToString
    End Function

    ''' <summary>
    ''' calculates thre row-related percentage of the maxrow value
    ''' </summary>
    ''' <param name="lRow">the current row</param>
    ''' <param name="lRowMax">the maximum rows</param>
    ''' <returns>the percentage value if inputÄdata is valid, if not 0</returns>
    ''' <remarks></remarks>
    Public Shared Function GetPercentByRow(ByVal lRow As Integer, ByVal lRowMax As Integer) As Integer
        If lRow > lRowMax Then Return 0
        If lRowMax < 1 Then Return 0
        ' The quotient is rounded half to even when converted to Integer: 1 of 8 gives 12, 3 of 8
        ' gives 38. An lRow above 21,474,836 overflows the Integer product.
        Return lRow * 100 / lRowMax
    End Function
    ''' <summary>
    ''' gets the iso kw as an integer by the savers csulture regional setting from a date
    ''' </summary>
    ''' <param name="tDate">the date which iso week code to get</param>
    ''' <returns>iso week code</returns>
    ''' <remarks></remarks>
    Public Shared Function GetKW(ByVal tDate As Date) As Integer
        Dim ci = New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name)
        ' The week number follows the current culture's CalendarWeekRule and FirstDayOfWeek. Even
        ' with FirstFourDayWeek and Monday, GetWeekOfYear can give 53 for late-December days that
        ' ISO 8601 puts in week 1.
        Return ci.Calendar.GetWeekOfYear(tDate, ci.DateTimeFormat.CalendarWeekRule, ci.DateTimeFormat.FirstDayOfWeek)
    End Function
    ''' <summary>
    ''' gets the last day of the month for any input date
    ''' </summary>
    ''' <param name="tDate">the date (may contain a time) for which the last day of the month is calculated</param>
    ''' <returns>the date of the last day of the month</returns>
    ''' <remarks></remarks>
    Public Shared Function GetLastMonthDate(ByVal tDate As Date) As Date
        Dim tOut As Date = tDate.Date
        ' Going back to day 1 before AddMonths keeps the month step from clamping. Starting from
        ' Jan 31 directly would give Feb 29 and then Feb 28. Instead 2024-01-31 becomes Jan 1,
        ' then Feb 1, then Jan 31, and 2024-02-10 15:00 gives 2024-02-29 00:00.
        tOut = tOut.AddDays(-1 * (tDate.Day - 1))
        tOut = tOut.AddMonths(1)
        Return tOut.AddDays(-1)
    End Function
    ''' <summary>
    ''' looks for a nuclide and adds it if not already in and calls itself to find child nuclides
    ''' </summary>
    ''' <param name="sNuclideName">Nuclide to search for</param>
    ''' <param name="dtNuclides">Datatable with all nuclides</param>
    ''' <param name="dtDaughters">Datatable with nuclides to add</param>
    ''' <remarks></remarks>
    Public Shared Sub GetNuclideDaughters(ByVal sNuclideName As String, dtNuclides As DataTable, ByRef dtDaughters As DataTable, Optional bOnlyFirstDaughter As Boolean = False)
        ' An empty dtDaughters is replaced by a schema-only clone of dtNuclides, which is why it
        ' is ByRef. Both tables need the columns Name, Tochter1 and Tochter2.
        If dtDaughters.Rows.Count < 1 Then dtDaughters = dtNuclides.Clone
        Dim lCheck As Integer = dtDaughters.Rows.Count
        If dtNuclides.Rows.Count < 1 Then Exit Sub
        Dim lExists As Integer = 0
        Dim oNn As System.Data.DataRow()
        For Each oRow As DataRow In dtDaughters.Rows
            If oRow.Item("Tochter1").ToString = sNuclideName Then lExists += 1
            If oRow.Item("Tochter2").ToString = sNuclideName Then lExists += 1
        Next
        ' A name already seen as a daughter more than once (first daughter only) or more than
        ' twice in the collected rows is not followed again. This bounds repeats in branching
        ' chains.
        If lExists > Convert.ToInt32(IIf(bOnlyFirstDaughter, 1, 2)) Then Exit Sub
        'Finden des Nuklids in der Tabelle
        oNn = dtNuclides.Select("Name = '" & sNuclideName & "'")
        ' A missing name or a duplicate name ends this branch. An empty daughter name ends it the
        ' same way.
        If oNn.Count <> 1 Then Exit Sub
        ' The row is imported before recursing, so each parent precedes its daughters,
        ' depth-first, with the whole Tochter1 chain before Tochter2.
        dtDaughters.ImportRow(oNn(0))

        'auf eigene Tochternuklide checken
        sNuclideName = oNn(0).Item("Tochter1").ToString
        GetNuclideDaughters(sNuclideName, dtNuclides, dtDaughters, bOnlyFirstDaughter)

        If bOnlyFirstDaughter Then
        Else
            sNuclideName = oNn(0).Item("Tochter2").ToString
            GetNuclideDaughters(sNuclideName, dtNuclides, dtDaughters, bOnlyFirstDaughter)
        End If
    End Sub
    ''' <summary>
    '''   gibt den Pfad auf Windows Netz!-Ebjene zurück
    ''' </summary>
    Public Shared Function GetUNCPath(ByVal sPath As String) As String
        'Von Access mit Laufwerks-Pfad wird aufgerufen
        'Funktion API-Funktion aufrufen , um UNC-Pfad zu ermitteln.
        Dim bufSize As Integer = 255
        Dim iPos As Integer = 0
        Dim buffer As String = New String(" "c, bufSize)
        Dim iRet As Integer
        GetUNCPath = ""
        ' For a mapped drive, "X:\dir\file" becomes "\\server\share\", and the rest of the path is
        ' dropped. An unmapped drive leaves the buffer blank, so sPath is returned.
        If InStr(sPath, ":") = 2 Then
            'normaler Pfad Lw:\xxx
            iRet = WNetGetConnection(Left(sPath, 2), buffer, bufSize)
            If InStr(buffer, vbNullChar) > 0 Then buffer = Left(buffer, InStr(buffer, vbNullChar) - 1)
            GetUNCPath = Trim(buffer)
            If GetUNCPath = "" Then GetUNCPath = sPath
        ElseIf sPath.StartsWith("\\") Then
            GetUNCPath = sPath
            ' UNC paths are cut after the share, "\\host\share\x" to "\\host\share\". Relative
            ' paths give "".
            iPos = InStr(3, sPath, "\")
            If iPos > 0 Then
                iPos = InStr(iPos + 1, sPath, "\")
                If iPos > 0 Then
                    GetUNCPath = Left(sPath, iPos)
                End If
            End If
        Else
            GetUNCPath = ""
        End If
        ' Len is read as a Boolean here: any nonzero length adds the trailing backslash.
        If Len(GetUNCPath) Then
            If Not GetUNCPath.EndsWith("\") Then
                GetUNCPath &= "\"
            End If
        End If
        Return GetUNCPath
    End Function
    '''<summary>
    ''' Liefert Version des BS
    '''</summary>
    Public Shared Function GetWindowsVersion() As String
        Dim sSubKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\"
        ' A missing key or ProductName gives "?".
        Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sSubKey)
            GetWindowsVersion = If(oKey Is Nothing, "?", CStr(oKey.GetValue("ProductName", "?")))
        End Using
    End Function
    ''' <summary>
    ''' checks if the form is already loaded
    ''' </summary>
    ''' <param name="sFormName">Name of the form to check</param>
    ''' <returns>true if form is loaded, else false</returns>
    ''' <remarks></remarks>
    Public Shared Function IsFormLoaded(ByVal sFormName As String) As Boolean
        For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            ' Compares the form's Name, ignoring case. If no form matches, False is returned.
            If frm.Name.ToLower = sFormName.ToLower Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    '''Check Connection
    ''' </summary>
    Public Shared Function IsInternetConnected(ByVal sHomePage As String) As Boolean
        Dim myWebRequest As WebRequest
        ' Create runs outside the Try, so a malformed URI throws to the caller. Error statuses and
        ' the default 100 s timeout give False.
        myWebRequest = WebRequest.Create(sHomePage)
        Try
            Dim myWebResponse As WebResponse = myWebRequest.GetResponse()
            myWebResponse.Close()
            myWebResponse = Nothing
            Return True
        Catch ex As Exception
            myWebRequest = Nothing
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks if a value is in a comma separated list
    ''' </summary>
    ''' <param name="sSearch">The text to search</param>
    ''' <param name="sSearchList">A list as string with entries separated by a comma and optionally separted by spaces with or without brackets</param>
    ''' <returns>True if find or false if not</returns>
    ''' <remarks></remarks>
    Public Shared Function IsValueInList(ByVal sSearch As String, ByVal sSearchList As String) As Boolean
        Dim i As Integer = 0
        Dim sResults() As String
        '#Clean up
        Dim sListShort As String = Replace(sSearchList, " ", "")
        ' Spaces and parentheses are removed from the list but not from sSearch, so "(1, 2, 3)"
        ' matches "2" but never " 2". The comparison ignores case.
        sListShort = Replace(sListShort, "(", "")
        sListShort = Replace(sListShort, ")", "")

        IsValueInList = False
        Try
            sResults = Split(sListShort, ",")
            For i = LBound(sResults) To UBound(sResults)
                If LCase(sSearch) = LCase(sResults(i)) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Nodes expand and collapse on user interaction of space keypress
    ''' </summary>
    ''' <param name="oNode">Selected node for expand/collapse</param>
    ''' <param name="oKey">Eventhandler for catching the KEY event</param>
    ''' <remarks></remarks>
    Public Shared Sub NodeExpand(ByVal oNode As TreeNode, ByVal oKey As KeyEventArgs)
        ' SuppressKeyPress is set first, so every key is swallowed, even on leaf nodes and keys
        ' not handled below.
        oKey.SuppressKeyPress = True
        If oNode.GetNodeCount(False) = 0 Then Exit Sub
        ' Return toggles the node, Oemplus expands it and OemMinus collapses it. The numpad Add
        ' and Subtract keys are not handled.
        Select Case oKey.KeyCode
            Case Keys.Return
                If oNode.IsExpanded Then
                    oNode.Collapse()
                Else
                    oNode.Expand()
                End If
            Case Keys.Oemplus
                If Not oNode.IsExpanded Then oNode.Expand()
            Case Keys.OemMinus
                If oNode.IsExpanded Then oNode.Collapse()
        End Select
    End Sub
    ''' <summary>
    ''' Recursive search for node: visible text of the node is beginning with the search string.
    ''' Sets the selected node to the found node, too
    ''' </summary>
    ''' <param name="oNodes">List of trwee nodes</param>
    ''' <param name="sSearchText">Text to search for (must match therhole first characters)</param>
    ''' <param name="sKeyFound">Contains the key of the found node or "" if not found</param>
    ''' <param name="bSelected">True if the next higher found node is searched, else node must begin with text</param>
    ''' <returns>true if found, else false</returns>
    ''' <remarks></remarks>
    Public Shared Function NodeSelect(oNodes As TreeNodeCollection, ByVal sSearchText As String, ByRef sKeyFound As String, ByVal bSelected As Boolean) As Boolean
        Dim oNode As TreeNode
        If oNodes.Count <= 0 Then Exit Function
        For Each oNode In oNodes
            ' Matches the whole text, ignoring case, depth-first with a node before its children,
            ' and the first hit wins. sKeyFound stays untouched when nothing is found.
            If LCase(oNode.Text) = LCase(sSearchText) Then
                oNode.TreeView.SelectedNode = oNode
                sKeyFound = oNode.Name
                Return True
            Else
                If NodeSelect(oNode.Nodes, sSearchText, sKeyFound, bSelected) Then Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' çcheckst the screensaver running state
    ''' </summary>
    ''' <returns>True if screensaver is loaded/started</returns>
    ''' <remarks></remarks>
    Public Shared Function ScreenSaverRunning() As Boolean
        Dim lReturn As Integer, lExists As Integer
        'sucht nach dem Laufenden SC
        lReturn = SystemParametersInfo(SPI_GETSCREENSAVERRUNNING, 0, lExists, 0)
        ' Nonzero means the saver runs. The Integer converts to True.
        Return lExists
    End Function
    ''' <summary>
    ''' finds out the screen saver timeoit
    ''' </summary>
    ''' <returns>timeout in seconds</returns>
    ''' <remarks></remarks>
    Public Shared Function ScreenSaverTimeout() As Integer
        Dim oTimeout As New clsScreenSaverInfo()
        Dim lTimeout As Integer = oTimeout.GetScreenSaverTimeOut()
        Return lTimeout
    End Function
    ''' <summary>
    ''' Starts the screensaver
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ScreenSaverStart()
        Dim hDesktop As Integer = GetDesktopWindow()
        ' WM_SYSCOMMAND with SC_SCREENSAVE to the desktop window starts the configured screen
        ' saver.
        Dim lRet As Integer = SendMessage(hDesktop, WM_SYSCOMMAND, SC_SCREENSAVE, 0)
    End Sub
    ''' <summary>
    '''Stops running screen saver 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ScreenSaverStop()
        Dim lhWnd As Integer, lRet As Integer
        lhWnd = GetDesktopWindow()
        lRet = 0
        If ScreenSaverRunning() = False Then Exit Sub
        lhWnd = GetForegroundWindow()
        ' WM_CLOSE goes to whichever window holds the foreground at this moment.
        lRet = SendMessage(lhWnd, WM_CLOSE, 0, 0)
        Beep()
    End Sub
    ''' <summary>
    ''' displays oder hides the default mouse cursor
    ''' </summary>
    ''' <param name="oForm">a working form</param>
    ''' <param name="bShowIt">true or false</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowWaitCursor(ByRef oForm As Form, ByVal bShowIt As Boolean)
        oForm.Cursor = IIf(bShowIt, Cursors.WaitCursor, Cursors.Default)
        ' DoEvents lets the cursor change paint before long work on the UI thread. It also runs
        ' pending input, so event handlers can re-enter here.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
    End Sub
    '''<summary>
    ''' Vergleicht Schreibweisen (SISy = ZUNY)
    '''</summary>
    Public Shared Function SoundsAs(ByRef sIn As String, ByRef sLike As String) As Boolean
        'Entfernen sonstiger Besonderheiten, Schreibfehler....:
        Dim sInCheck As String = UCase(sIn)
        Dim sLikeCheck As String = UCase(sLike)
        ' CK becomes KK before duplicates are stripped, so "BACKER" and "BAKER" both end as
        ' "BAKER". ß becomes SS and then S.
        sInCheck = Replace(sInCheck, "CK", "KK")
        sLikeCheck = Replace(sLikeCheck, "CK", "KK")
        'doppelte Luete im Wort entfernen
        'SSS  --> S   oder tt-->t
        sInCheck = Replace(sInCheck, "ß", "SS")
        sLikeCheck = Replace(sLikeCheck, "ß", "SS")
        sInCheck = StripDuplicateCharacter(sInCheck)
        sLikeCheck = StripDuplicateCharacter(sLikeCheck)
        ' sLike is a Like pattern, so *, ?, # and [ ] in it act as wildcards. Example: "Schmitt"
        ' matches "Schmit".
        If sInCheck Like sLikeCheck Then
            Return True
        Else
            Return False
        End If
    End Function
    '''<summary>
    ''' entfernt Duplikate fallender Werte (Freddy = Frety
    '''</summary>
    Public Shared Function StripDuplicateCharacter(ByRef sIn As String) As String
        Dim lCnt As Integer = 0
        StripDuplicateCharacter = ""
        If Len(sIn) < 2 Then Return sIn
        StripDuplicateCharacter = Left(sIn, 1)
        For lCnt = 2 To Len(sIn)
            ' Only adjacent repeats collapse, case-sensitive: "Freddy" becomes "Fredy", "Anna"
            ' becomes "Ana", and "Aa" stays. Strings shorter than 2 come back unchanged.
            If Not (Right(StripDuplicateCharacter, 1) = Mid(sIn, lCnt, 1)) Then
                StripDuplicateCharacter &= Mid(sIn, lCnt, 1)
            End If
        Next
    End Function

    ''' <summary>
    ''' Schreibt den angegebenen Text in Logdatei
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Write2Log()
        If bDebug = False Then Exit Sub
        ' Set sDebugText before the call. Each entry is Now in the current culture, a tab, the
        ' text and a newline, appended to sDebugFile.
        Dim sEntry As String = Now.ToString & vbTab & sDebugText & vbNewLine
        WriteStreamToFile(sDebugFile, sEntry)
    End Sub
    '''<summary>
    ''' Schreibt StringStream in Datei
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function WriteStreamToFile(ByVal sFile As String, ByVal sText As String, Optional ByVal bAppend As Boolean = True) As Boolean
        Try
            ' bAppend True creates a missing file or appends to it. StreamWriter writes UTF-8
            ' without BOM, and any IO error gives False.
            Dim oSWrite As New IO.StreamWriter(sFile, bAppend)
            oSWrite.Write(sText)
            oSWrite.Close()
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lesen von Verzeichnisinformationen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub GetSettings()
        'Systeminformationen#
        Dim frm As New Form

        ' The hidden Form gives the border width as half of its outer minus client width, and the
        ' title bar height as the remaining height.
        With Screen
            .BorderWidth = (frm.Width - frm.ClientSize.Width) / 2
            .TitlebarHeight = frm.Height - frm.ClientSize.Height - 2 * .BorderWidth
            ' Working area of the primary screen only, without the taskbar.
            .Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            .Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
        End With

        With Setting
            '   Permanent
            .AppName = My.Application.Info.AssemblyName
            ' AppPath is lowercased with a trailing backslash, and AppData is its "daten\"
            ' subfolder.
            .AppPath = LCase(My.Application.Info.DirectoryPath & "\")
            .AppData = .AppPath & "daten\"
            .DBProvider = "SQLOLEDB.1"
            ' Taken once at this point, so later culture changes do not reach DecChar.
            .DecChar = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
            .DevMode = System.Diagnostics.Debugger.IsAttached

            .IniFile = .AppData & "SISy.ini"
            .IniXML = .AppData & "SISy.xml"
            .LicFile = .AppData & "SISy.lic"
            .LicProductID = 0 ' Einfach machen: Prog-EXE
            .PCName = UCase(System.Net.Dns.GetHostName)
            .PCIPAdress = GetIPAddress(.PCName)
            ' The IP must be set before the MAC lookup, which depends on it.
            .PCMACAdress = GetMACAddress(.PCIPAdress)

            'Username zusammenbauen
            Dim id As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim sName As String = id.Name
            Dim iPos As Integer = InStrRev(sName, "\") ' AD\<User>
            If iPos > 0 Then sName = Mid(sName, iPos + 1)
            .UserName = Left(sName, 255)
        End With
    End Sub


    Public Shared Sub SleepAWhile(ByVal lMilliSeconds As Integer)
        ' Blocks the calling thread, and on the UI thread the window stops repainting.
        System.Threading.Thread.Sleep(lMilliSeconds)
    End Sub
    Public Shared Function StartProgExt(ByVal sProg As String) As Boolean
        Dim oProzess As New Process, s As Boolean

        Return s
    End Function
End Class
