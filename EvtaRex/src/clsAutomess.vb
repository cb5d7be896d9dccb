''' <summary>
''' Holds the shared text tables, telegram templates and helper routines used by the rest of the
''' program, plus the nested clsDosimeter data holder. GetLanguage fills each assigned caption and
''' message array with German at index 0 and English at index 1, and lLanguage picks the index that
''' other code reads, including clsDosimeter.Clear and TypeText, so GetLanguage has to run first.
''' GetBeep, SetRelais and DosimeterSetData each start from a template constant and replace its
''' lowercase placeholder runs with zero-padded numbers. GetBlockCheck then computes the "_Bxx" XOR
''' checksum suffix for such a telegram. GetPersonEnabled queries the RadosStatus table for one
''' person and combines the Frei flags of several status types into one yes/no answer.
''' </summary>
Public Class clsAutomess
    ''' <summary>
    ''' Hex digit lookup for GetBlockCheck; because Mid is 1-based, digit value v sits at position v
    ''' + 1, e.g. 10 is Mid(sHex, 11, 1) = "A".
    ''' </summary>
    Public Const sHex = "0123456789ABCDEF"

    ''' <summary>
    ''' Index into every language array. GetLanguage fills slot 0 with German and slot 1 with
    ''' English, so only 0 and 1 are valid; as an Integer field it starts at 0.
    ''' </summary>
    Public Shared lLanguage As Integer
    ''' <summary>
    ''' Sizes the language arrays when the type initializes: each is declared with upper bound
    ''' lLanguages - 1 = 1, giving two slots. Shared initializers run in declaration order, so this
    ''' line must stay above the arrays, and reassigning it later does not resize arrays that
    ''' already exist.
    ''' </summary>
    Public Shared lLanguages As Integer = 2
    ''' <summary>
    ''' Three distinct codes, 1, 2 and 3; they are Shared variables rather than Const, so any code
    ''' can reassign them.
    ''' </summary>
    Public Shared OnDelete As Integer = 1
    Public Shared OnPreserve As Integer = 2
    Public Shared Off As Integer = 3
    ''' <summary>
    ''' Each CAP_ and MSG_ array holds one string per language; a slot stays Nothing until
    ''' GetLanguage assigns it.
    ''' </summary>
    Public Shared CAP_Cancel(lLanguages - 1) As String
    Public Shared CAP_Confirm(lLanguages - 1) As String
    Public Shared CAP_Init(lLanguages - 1) As String
    Public Shared CAP_InSide(lLanguages - 1) As String
    Public Shared CAP_Exit(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL1(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL2(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL3(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL4(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL5(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL6(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL7(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL8(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL9(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL10(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL11(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL12(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL13(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL14(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL15_BATT(lLanguages - 1) As String
    Public Shared CAP_DD_LABEL15_AKKU(lLanguages - 1) As String
    Public Shared CAP_DD_LABELWKP_FAELLIG(lLanguages - 1) As String
    Public Shared CAP_DD_CLEAR(lLanguages - 1) As String
    Public Shared CAP_DD_KEEP(lLanguages - 1) As String
    Public Shared CAP_DD_BUTTON_LESEN(lLanguages - 1) As String
    Public Shared CAP_DD_BUTTON_PROG(lLanguages - 1) As String
    Public Shared CAP_DD_BUTTON_AUS(lLanguages - 1) As String
    Public Shared CAP_FORM_DOSIM(lLanguages - 1) As String
    Public Shared CAP_FRAME_LOESCHEN(lLanguages - 1) As String
    Public Shared CAP_BUTTON_XREAD(lLanguages - 1) As String
    Public Shared CAP_DD_On(lLanguages - 1) As String
    Public Shared CAP_DD_Off(lLanguages - 1) As String
    Public Shared CAP_PD_Person_Data(lLanguages - 1) As String
    Public Shared CAP_PD_Person_Own(lLanguages - 1) As String
    Public Shared CAP_PD_Person_Foreign(lLanguages - 1) As String
    Public Shared CAP_PD_Person_Visitor(lLanguages - 1) As String
    Public Shared CAP_PD_LABEL_Name(lLanguages - 1) As String
    Public Shared CAP_PD_LABEL_VName(lLanguages - 1) As String
    Public Shared CAP_PD_LABEL_Ident(lLanguages - 1) As String
    Public Shared CAP_AD_LABEL_Job(lLanguages - 1) As String
    Public Shared CAP_AD_LABEL_JobNr(lLanguages - 1) As String
    Public Shared CAP_AD_LABEL_JobName(lLanguages - 1) As String
    Public Shared CAP_ID_LABEL_Info(lLanguages - 1) As String
    Public Shared MSG_ARZT_FAELLIG(lLanguages - 1) As String
    Public Shared MSG_Ask_End(lLanguages - 1) As String
    Public Shared MSG_Ask_End_Confirm(lLanguages - 1) As String
    Public Shared MSG_Ask_Dosimeter(lLanguages - 1) As String
    Public Shared MSG_Ask_ID(lLanguages - 1) As String
    Public Shared MSG_Ask_Job(lLanguages - 1) As String
    Public Shared MSG_Read_ID(lLanguages - 1) As String
    Public Shared MSG_Read_Job(lLanguages - 1) As String
    Public Shared MSG_Scan_ID(lLanguages - 1) As String
    Public Shared MSG_Scan_Job(lLanguages - 1) As String
    Public Shared MSG_Default_Job(lLanguages - 1) As String
    Public Shared MSG_Ausgang(lLanguages - 1) As String
    Public Shared MSG_Ausgang_Buchen(lLanguages - 1) As String
    Public Shared MSG_Ausgang_Fehlt(lLanguages - 1) As String
    Public Shared MSG_Ausgang_Gebucht(lLanguages - 1) As String
    Public Shared MSG_Ausgang_Verweigert(lLanguages - 1) As String
    Public Shared MSG_Barcode_Abgelaufen(lLanguages - 1) As String
    Public Shared MSG_BEL_FAELLIG(lLanguages - 1) As String
    Public Shared MSG_Close(lLanguages - 1) As String
    Public Shared MSG_COM_Available(lLanguages - 1) As String
    Public Shared MSG_COM_Unavailable(lLanguages - 1) As String
    Public Shared MSG_DATA_INCONSISTENT(lLanguages - 1) As String
    Public Shared MSG_DATE_TIME(lLanguages - 1) As String
    Public Shared MSG_DATE_TIME_ERROR(lLanguages - 1) As String
    Public Shared MSG_DB_Connect(lLanguages - 1) As String
    Public Shared MSG_DB_Connect_Error(lLanguages - 1) As String
    Public Shared MSG_Dosisgrenzwert(lLanguages - 1) As String
    Public Shared MSG_Dosimeter_Inserted(lLanguages - 1) As String
    Public Shared MSG_Dosimeter_Inside(lLanguages - 1) As String
    Public Shared MSG_Dosimeter_Offline(lLanguages - 1) As String
    Public Shared MSG_Dosimeter_Unknown(lLanguages - 1) As String
    Public Shared MSG_Dosimeter_UnLegal(lLanguages - 1) As String
    Public Shared MSG_Dosimeter_Zuordnung(lLanguages - 1) As String
    Public Shared MSG_Eingang(lLanguages - 1) As String
    Public Shared MSG_Eingang_Buchen(lLanguages - 1) As String
    Public Shared MSG_Eingang_Fehlt(lLanguages - 1) As String
    Public Shared MSG_Eingang_Gebucht(lLanguages - 1) As String
    Public Shared MSG_Einsatz_Unknown(lLanguages - 1) As String
    Public Shared MSG_Fehler(lLanguages - 1) As String
    Public Shared MSG_Gateway_Open(lLanguages - 1) As String
    Public Shared MSG_ID_UNIQUE(lLanguages - 1) As String
    Public Shared MSG_ID_Unknown(lLanguages - 1) As String
    Public Shared MSG_Info_Abbruch(lLanguages - 1) As String
    Public Shared MSG_Insert_Dosim(lLanguages - 1) As String
    Public Shared MSG_Job_NotAssigned(lLanguages - 1) As String
    Public Shared MSG_Job_Unknown(lLanguages - 1) As String
    Public Shared MSG_Kontakt(lLanguages - 1) As String
    Public Shared MSG_LINE_DOWN(lLanguages - 1) As String
    Public Shared MSG_LINE_OK(lLanguages - 1) As String
    Public Shared MSG_LOW_BATT(lLanguages - 1) As String
    Public Shared MSG_MANUELL(lLanguages - 1) As String
    Public Shared MSG_NO_COMPORT(lLanguages - 1) As String
    Public Shared MSG_No_Contact(lLanguages - 1) As String
    Public Shared MSG_NO_DOSIM(lLanguages - 1) As String
    Public Shared MSG_NoError_DOSIM(lLanguages - 1) As String
    Public Shared MSG_NO_READER(lLanguages - 1) As String
    Public Shared MSG_OFF_DOSIM(lLanguages - 1) As String
    Public Shared MSG_OTHER_DOSIM(lLanguages - 1) As String
    Public Shared MSG_PROG_DOSIM(lLanguages - 1) As String
    Public Shared MSG_RANGE(lLanguages - 1) As String
    Public Shared MSG_Range_Day(lLanguages - 1) As String
    Public Shared MSG_Range_Week(lLanguages - 1) As String
    Public Shared MSG_Range_Month(lLanguages - 1) As String
    Public Shared MSG_Range_Year(lLanguages - 1) As String
    Public Shared MSG_READ_DOSIM(lLanguages - 1) As String
    Public Shared MSG_REC_CHANGED(lLanguages - 1) As String
    Public Shared MSG_Remove_Dosim(lLanguages - 1) As String
    Public Shared MSG_Search_COM(lLanguages - 1) As String
    Public Shared MSG_Search_BCReader(lLanguages - 1) As String
    Public Shared MSG_Search_Reader(lLanguages - 1) As String
    Public Shared MSG_TEST_OPTIONS(lLanguages - 1) As String
    Public Shared MSG_TEST_OK(lLanguages - 1) As String
    Public Shared MSG_TEST_UNAVAILABLE(lLanguages - 1) As String
    Public Shared TXT_Unknown_Type(lLanguages - 1) As String
    Public Shared MSG_Unload_Prog(lLanguages - 1) As String
    Public Shared MSG_Wait(lLanguages - 1) As String
    Public Shared MSG_WKP_FAELLIG(lLanguages - 1) As String
    Public Shared MSG_WRONG_ALARM(lLanguages - 1) As String
    Public Shared MSG_Wrong_Area(lLanguages - 1) As String
    Public Shared MSG_WRONG_DOSIM(lLanguages - 1) As String
    Public Shared MSG_WRONG_READER(lLanguages - 1) As String
    Public Shared MSG_WRONG_VERSION(lLanguages - 1) As String
    Public Shared MSG_ZR_FEHL(lLanguages - 1) As String
    Public Shared MSG_ZU_FRUEH(lLanguages - 1) As String
    Public Shared MSG_Zutritt_OK(lLanguages - 1) As String
    Public Shared MSG_Zutritt_Verweigert(lLanguages - 1) As String
    ' Ende der Sprachvariablen

    Public Const Type_Unknown As Integer = 0
    ''' <summary>
    ''' Type codes matched against clsDosimeter.Type in TypeText; Type_Unknown and any value not
    ''' listed fall to the language-dependent unknown text and TypeIRIS 0.
    ''' </summary>
    Public Const Type_219 As Integer = 1
    Public Const Type_ALADOS As Integer = 2
    Public Const Type_ALADOS_F As Integer = 3
    Public Const Type_TF_BG As Integer = 11
    Public Const Type_TF_N2 As Integer = 12
    Public Const Type_TF_G As Integer = 13

    ''' <summary>
    ''' Outgoing command templates. An uppercase letter after an underscore is a literal field tag,
    ''' and a run of lowercase letters is a placeholder that a builder overwrites with digits of the
    ''' same length, e.g. in "Uuuuu" the "U" stays and "uuuu" is replaced.
    ''' </summary>
    Public Const GetVersion As String = "V?"
    Public Const GetDosimeter As String = "D?"
    Public Const WeckSignalEin As String = "PS_P1"                                  ' PS_P1[_Bxx]
    Public Const WeckSignalAus As String = "PS_P0"                                  ' PS_P0[_Bxx]
    Public Const Summer_Relais As String = "RS_Qqqqq_Rrrrr_Uuuuu"
    ''' <summary>
    ''' PD and PX share the same first nine fields; the PX form used by DosimeterSetData adds the
    ''' eight-character F flag field.
    ''' </summary>
    Public Const SetDosimeterDaten As String = "PD_Kk_Nnnnnnnn_Wwwwwwww_Xxxxxxxx_Yyyyyyyy_Zzzzzzzz_Llllllll_Iiiiiiii_Jjjjjjjj"
    Public Const SetDosimeterDatenExt As String = "PX_Kk_Nnnnnnnn_Wwwwwwww_Xxxxxxxx_Yyyyyyyy_Zzzzzzzz_Llllllll_Iiiiiiii_Jjjjjjjj_Fffffffff"
    Public Const GetDatumUhr As String = "T?"
    ''' <summary>
    ''' After the T tag this template holds a date/time format pattern, yyMMddHHmmss, which gives
    ''' twelve digits, rather than lowercase placeholder runs like the others.
    ''' </summary>
    Public Const SetDatumUhr As String = "TS_TyyMMddHHmmss"
    Public Const GetWKP As String = "K?"

    ''' <summary>
    ''' Reply patterns, read with VB Like-operator wildcards: "#" is one digit, "?" any single
    ''' character, "[?]" a literal question mark and "*" any remaining text.
    ''' </summary>
    Public Const DatumUhr As String = "TR_T*"                                        ' Achtung !! Sowohl bei OK als auch bei NAK vorhanden
    Public Const Ja As String = "J!*"
    Public Const NAK As String = "[?][?]*"
    Public Const Nein As String = "N!*"
    Public Const Version As String = "VR_A*"
    Public Const WeckSignal As String = "C!*"
    ''' <summary>
    ''' Under those wildcards T, F, S, V and C take one digit each and N through J exactly seven, so
    ''' a reply whose numeric field is shorter or longer fails to match.
    ''' </summary>
    Public Const GetDosimeterDaten As String = "DD_T#_N#######_D#######_M#######_W#######_X#######_Y#######_Z#######_L#######_I#######_J#######_F#_S#_V#_C#*"
    Public Const OtherSerialNo As String = "F!*"
    ''' <summary>
    ''' The D field here has six digits, unlike the seven-digit N and V fields.
    ''' </summary>
    Public Const WKPDaten As String = "KR_N#######_D######_V#######*"

    ''' <summary>
    ''' Builds a buzzer command from Summer_Relais with both relay fields zeroed and the duration in
    ''' the U field; 250 ms gives "RS_Q0000_R0000_U0250". The "_Bxx" checksum is not added here.
    ''' </summary>
    Public Shared Function GetBeep(lMilliSec As Integer) As String
        If lMilliSec < 0 Then lMilliSec = 0
        ' Durations above 9999 become 0, while SetRelais caps them at 9999; either way the value
        ' fits the four-digit field.
        If lMilliSec > 9999 Then lMilliSec = 0

        ' Replace uses binary, case-sensitive comparison by default, so only the lowercase run
        ' changes and the literal "Q" tag survives.
        GetBeep = Replace(Summer_Relais, "qqqq", "0000")
        GetBeep = Replace(GetBeep, "rrrr", "0000")
        ' The "0000" format pads to four digits, e.g. 7 becomes "0007", which keeps the telegram
        ' length fixed.
        GetBeep = Replace(GetBeep, "uuuu", Format(lMilliSec, "0000").ToString)

    End Function

    ''' <summary>
    ''' Returns only the "_Bxx" suffix: the XOR of the character codes of the telegram followed by
    ''' "_B", as two uppercase hex digits. If the input already ends in "_Bxx", the two old digits
    ''' are dropped first, so a finished telegram yields the same suffix again. Callers append the
    ''' result themselves.
    ''' </summary>
    Public Shared Function GetBlockCheck(sTelegram As String) As String
        Dim sX As String

        Dim lChar As Integer
        Dim lBCC As Integer
        Dim sBlockCheckHi As String
        Dim sBlockCheckLo As String

        sX = sTelegram

        ' A string of three characters or fewer cannot contain "_Bxx", so it always gets "_B"
        ' appended.
        If Len(sTelegram) > 3 Then
            ' Looks at the two characters at positions Len-3 and Len-2, the "_B" of a trailing
            ' "_Bxx"; for "PS_P1_B3F" (length 9) that is Mid(s, 6, 2) = "_B".
            If Mid(sTelegram, Len(sTelegram) - 3, 2) = "_B" Then
                ' Keeps "_B" and drops only the old hex digits, so "PS_P1_B3F" is summed as
                ' "PS_P1_B".
                sX = Left(sTelegram, Len(sTelegram) - 2)
            Else
                sX = sTelegram & "_B"
            End If
        Else
            sX = sTelegram & "_B"
        End If

        ' BCC über Zeichenfolge ermitteln

        lBCC = 0
        ' XORs every character code, "_B" included. Worked: "V?" becomes "V?_B"; 86 Xor 63 = 105,
        ' 105 Xor 95 = 54, 54 Xor 66 = 116.
        For lChar = 1 To Len(sX)
            lBCC = lBCC Xor Asc(Mid(sX, lChar, 1))
        Next lChar

        ' lBcc / 16 ganzzahlig +1 für Hexnummer hi
        ' lBCC mod 16 +1 für Hexnummer lo

        sBlockCheckHi = Mid(sHex, lBCC \ 16 + 1, 1)
        ' 116 \ 16 = 7 and 116 Mod 16 = 4, so "V?" yields "_B74". With single-byte character codes
        ' lBCC stays within 0..255, so both positions fall inside the 16 characters of sHex.
        sBlockCheckLo = Mid(sHex, lBCC Mod 16 + 1, 1)

        GetBlockCheck = "_B" & sBlockCheckHi & sBlockCheckLo

    End Function

    ''' <summary>
    ''' Assigns the caption and message texts, German to index 0 and English to index 1. It must run
    ''' before any of these arrays, clsDosimeter.Clear or TypeText is read, since unassigned slots
    ''' are Nothing. Calling it again rewrites the same texts.
    ''' </summary>
    Public Shared Sub GetLanguage()

        ' Cancel

        CAP_Cancel(0) = "Abbrechen"
        CAP_Cancel(1) = "Cancel"

        ' Confirm

        CAP_Confirm(0) = "Bitte bestätigen.."
        CAP_Confirm(1) = "Please confirm.."

        ' Exit

        CAP_Exit(0) = "Beenden"
        CAP_Exit(1) = "Close"

        ' Init

        CAP_Init(0) = "Einstellungen"
        CAP_Init(1) = "Initialization"

        ' InSide

        CAP_InSide(0) = "Eingebucht.."
        CAP_InSide(1) = "Inside.."

        ' DD_LABEL1

        CAP_DD_LABEL1(0) = "Dosimetertyp"
        CAP_DD_LABEL1(1) = "Dosimeter Type"

        ' CAP_DD_LABEL2

        CAP_DD_LABEL2(0) = "Seriennummer"
        CAP_DD_LABEL2(1) = "Serial Number"

        ' CAP_DD_LABEL3

        CAP_DD_LABEL3(0) = "Gamma-Dosis"
        CAP_DD_LABEL3(1) = "Gamma Dose"

        ' CAP_DD_LABEL4

        CAP_DD_LABEL4(0) = "Dosis-Voralarm 1"
        CAP_DD_LABEL4(1) = "Dose Pre-Alarm 1"

        ' CAP_DD_LABEL5

        CAP_DD_LABEL5(0) = "Dosis-Voralarm 2"
        CAP_DD_LABEL5(1) = "Dose Pre-Alarm 2"

        ' CAP_DD_LABEL6

        CAP_DD_LABEL6(0) = "Dosis-Voralarm 3"
        CAP_DD_LABEL6(1) = "Dose Pre-Alarm 3"

        ' CAP_DD_LABEL7

        CAP_DD_LABEL7(0) = "Dosis-Hauptalarm"
        CAP_DD_LABEL7(1) = "Dose Main Alarm"

        ' CAP_DD_LABEL8

        CAP_DD_LABEL8(0) = "DL-Warnschwelle"
        CAP_DD_LABEL8(1) = "Dose Rate Alarm"

        ' CAP_DD_LABEL9

        CAP_DD_LABEL9(0) = "Ident-Nummer"
        CAP_DD_LABEL9(1) = "ID Number"

        ' CAP_DD_LABEL10

        CAP_DD_LABEL10(0) = "Job-Nummer"
        CAP_DD_LABEL10(1) = "Job Number"

        ' CAP_DD_LABEL11

        CAP_DD_LABEL11(0) = "DL-max"
        CAP_DD_LABEL11(1) = "Max. Dose Rate"

        ' CAP_DD_LABEL12

        CAP_DD_LABEL12(0) = "Dosimeter"
        CAP_DD_LABEL12(1) = "Dosimeter"

        ' CAP_DD_LABEL13

        CAP_DD_LABEL13(0) = "Erweiterte Daten"
        CAP_DD_LABEL13(1) = "Extended Data"

        ' CAP_DD_LABEL14

        CAP_DD_LABEL14(0) = "Fehler"
        CAP_DD_LABEL14(1) = "Error"

        ' CAP_DD_LABEL15_BATT

        CAP_DD_LABEL15_BATT(0) = "Batteriekapazität"
        CAP_DD_LABEL15_BATT(1) = "Battery Capacity"

        ' CAP_DD_LABEL15_AKKU

        CAP_DD_LABEL15_AKKU(0) = "Akkukapazität"
        CAP_DD_LABEL15_AKKU(1) = "Accumulator Capacity"

        ' CAP_DD_LABELWKP_FAELLIG

        CAP_DD_LABELWKP_FAELLIG(0) = "WKP fällig!"
        CAP_DD_LABELWKP_FAELLIG(1) = "Check due!"

        ' CAP_DD_BUTTON_LESEN

        CAP_DD_BUTTON_LESEN(0) = "&Lesen"
        ' "&" marks the following letter as the keyboard access key when the text is shown on a
        ' Windows control, so the two languages can use different keys.
        CAP_DD_BUTTON_LESEN(1) = "&Read"

        ' CAP_DD_BUTTON_PROG

        CAP_DD_BUTTON_PROG(0) = "&Programmieren"
        CAP_DD_BUTTON_PROG(1) = "&Program"

        ' CAP_DD_BUTTON_AUS

        CAP_DD_BUTTON_AUS(0) = "&Ausschalten"
        CAP_DD_BUTTON_AUS(1) = "Switch &Off"

        ' CAP_DD_On

        CAP_DD_On(0) = "Ein"
        CAP_DD_On(1) = "On"

        ' CAP_DD_Off

        CAP_DD_Off(0) = "Aus"
        CAP_DD_Off(1) = "Off"

        ' CAP_BUTTON_XREAD

        CAP_BUTTON_XREAD(0) = "L&esen"
        CAP_BUTTON_XREAD(1) = "Re&ad"

        ' CAP_PD_Person_Data

        CAP_PD_Person_Data(0) = "Person"
        CAP_PD_Person_Data(1) = "Person"

        ' CAP_PD_Person_Own

        CAP_PD_Person_Own(0) = "Eigenpersonal"
        CAP_PD_Person_Own(1) = "Own staff"

        ' CAP_PD_Person_Foreign

        CAP_PD_Person_Foreign(0) = "Fremdpersonal"
        CAP_PD_Person_Foreign(1) = "External staff"

        ' CAP_PD_Person_Visitor

        CAP_PD_Person_Visitor(0) = "Besucher"
        CAP_PD_Person_Visitor(1) = "Visitor"

        ' CAP_PD_LABEL_Name

        CAP_PD_LABEL_Name(0) = "Nachname"
        CAP_PD_LABEL_Name(1) = "Last Name"

        ' CAP_PD_LABEL_VName

        CAP_PD_LABEL_VName(0) = "Vorname"
        CAP_PD_LABEL_VName(1) = "First Name"

        ' CAP_PD_LABEL_Ident

        CAP_PD_LABEL_Ident(0) = "ID-Nummer"
        CAP_PD_LABEL_Ident(1) = "ID number"

        CAP_AD_LABEL_Job(0) = "Auftrag"
        CAP_AD_LABEL_Job(1) = "Job"

        CAP_AD_LABEL_JobNr(0) = "Auftrag-Nr."
        CAP_AD_LABEL_JobNr(1) = "Job No."

        CAP_AD_LABEL_JobName(0) = "Beschreibung"
        CAP_AD_LABEL_JobName(1) = "Job descriptions"

        CAP_ID_LABEL_Info(0) = "Informationen"
        CAP_ID_LABEL_Info(1) = "Informations"

        MSG_Ask_Dosimeter(0) = "Scannen Sie Ihren amtlichen Dosimeter-Barcode ..."
        MSG_Ask_Dosimeter(1) = "Please scan your legal dosimeter barcode ..."

        MSG_Ask_ID(0) = "Bitte geben Sie Ihre ID-Nummer ein ..."
        MSG_Ask_ID(1) = "Please enter your ID number ..."

        MSG_Read_ID(0) = "Lese ID-Nummer aus Dosimeter ..."
        MSG_Read_ID(1) = "Reading ID number from dosimeter ..."

        MSG_Scan_ID(0) = "Bitte scannen Sie Ihre ID-Nummer ein ..."
        MSG_Scan_ID(1) = "Please scan your ID number ..."

        MSG_Ask_Job(0) = "Bitte geben Sie eine Auftragsnummer ein ..."
        MSG_Ask_Job(1) = "Please enter a job number ..."

        MSG_Read_Job(0) = "Lese Auftragsnummer aus Dosimeter ..."
        MSG_Read_Job(1) = "Reading job number from dosimeter ..."

        MSG_Scan_Job(0) = "Bitte scannen Sie Ihre Auftragsnummer ein ..."
        MSG_Scan_Job(1) = "Please scan your job number ..."

        MSG_Default_Job(0) = "Lese Standard-Auftragsnummer ..."
        MSG_Default_Job(1) = "Reading default job number ..."

        MSG_Einsatz_Unknown(0) = "Kein gültiger Einsatz vorhanden"
        MSG_Einsatz_Unknown(1) = "No valid working entry found"

        MSG_Ask_End(0) = "Programm beenden ?"
        MSG_Ask_End(1) = "Close program ?"

        MSG_Ask_End_Confirm(0) = "Bitte bestätigen"
        MSG_Ask_End_Confirm(1) = "Please confirm"

        MSG_Barcode_Abgelaufen(0) = "Die Barcodescanzeit ist abgelaufen"
        MSG_Barcode_Abgelaufen(1) = "Time for scanning barcode elapsed"

        MSG_Close(0) = "Das Programm ist nicht ausführbar !"
        MSG_Close(1) = "The program is not executable !"

        MSG_Fehler(0) = "Fehler"
        MSG_Fehler(1) = "Error"

        MSG_Unload_Prog(0) = "Das Programm wird beendet ..."
        MSG_Unload_Prog(1) = "Program is closing ..."

        MSG_Wait(0) = "Bitte warten ..."
        MSG_Wait(1) = "Please wait ..."

        MSG_Wrong_Area(0) = "Dieses Lesegerät ist keinem Bereich zugeordnet !"
        MSG_Wrong_Area(1) = "This reader is not assigned to an Area !"

        ' Begins with a line break, so appending it to another message puts it on its own line.
        MSG_Info_Abbruch(0) = vbCrLf & "VORGANG ABBRECHEN: Dosimeter entnehmen"
        MSG_Info_Abbruch(1) = vbCrLf & "CANCEL PROCESS: Remove dosimeter"

        MSG_Kontakt(0) = ""
        MSG_Kontakt(1) = ""

        MSG_No_Contact(0) = "Kontaktinformationen fehlen"
        MSG_No_Contact(1) = "Contact information are missing"

        ' %1 and %2 are markers that the code showing the message must replace; nothing in this
        ' class substitutes them.
        MSG_DB_Connect(0) = "Verbinde zu Datenbank [%1] auf [%2]"
        MSG_DB_Connect(1) = "Connect to database [%1] auf [%2]"

        MSG_DB_Connect_Error(0) = "Verbindungsfehler zu Datenbank [%1] auf [%2]"
        MSG_DB_Connect_Error(1) = "Connection failed to database [%1] on [%2]"

        TXT_Unknown_Type(0) = "unbekannt"
        TXT_Unknown_Type(1) = "unknown"

        MSG_WRONG_DOSIM(0) = "Unzulässiger Dosimetertyp!"
        MSG_WRONG_DOSIM(1) = "Invalid dosimeter type!"

        MSG_Insert_Dosim(0) = "Bitte Dosimeter einlegen"
        MSG_Insert_Dosim(1) = "Please insert dosimeter"

        MSG_Dosimeter_Inserted(0) = "Dosimeter eingelegt"
        MSG_Dosimeter_Inserted(1) = "Dosimeter inserted"

        MSG_Remove_Dosim(0) = "Bitte Dosimeter entnehmen"
        MSG_Remove_Dosim(1) = "Please remove dosimeter"

        MSG_Dosimeter_Offline(0) = "Dosimeter ist ausgeschaltet !"
        MSG_Dosimeter_Offline(1) = "Dosimeter is offline !"

        MSG_Dosimeter_UnLegal(0) = "Amtliches Dosimeter nicht zugeordnet"
        MSG_Dosimeter_UnLegal(1) = "Legal dosimeter is not assigned"

        MSG_ZU_FRUEH(0) = "Dosimeter zu früh entnommen!"
        MSG_ZU_FRUEH(1) = "Dosimeter removed too early!"

        MSG_NoError_DOSIM(0) = "keine"
        MSG_NoError_DOSIM(1) = "nothing"

        MSG_ZR_FEHL(0) = "ZÄHLROHR DEFEKT"
        MSG_ZR_FEHL(1) = "GM COUNTER FAILURE"

        MSG_LOW_BATT(0) = "Batterie zu schwach"
        MSG_LOW_BATT(1) = "Battery low"

        MSG_Dosisgrenzwert(0) = "Dosisgrenzwert überschritten"
        MSG_Dosisgrenzwert(1) = "Dose limit exceeded"

        MSG_Range_Day(0) = "Tag"
        MSG_Range_Day(1) = "Day"

        MSG_Range_Week(0) = "Woche"
        MSG_Range_Week(1) = "Week"

        MSG_Range_Month(0) = "Monat"
        MSG_Range_Month(1) = "Month"

        MSG_Range_Year(0) = "Jahr"
        MSG_Range_Year(1) = "Year"

        MSG_Dosimeter_Inside(0) = "Dosimeter ist eingebucht"
        MSG_Dosimeter_Inside(1) = "Dosimeter is inside area"

        ' MSG_Dosimeter_Zuordnung

        MSG_Dosimeter_Zuordnung(0) = "Das Dosimeter ist einer anderen Person zugeordnet." & vbCrLf & vbCrLf &
                                     "In Datenbank zugeordnet: [%1]" & vbCrLf &
                                     "Im Dosimeter gespeichert: [%2]"
        ' Both language versions keep %1 for the database value and %2 for the dosimeter value, so
        ' one substitution works for either index.
        MSG_Dosimeter_Zuordnung(1) = "Dosimeter is assigned to another person." & vbCrLf & vbCrLf &
                                     "Stored in database: [%1]" & vbCrLf &
                                     "Stored in dosimeter: [%2]"

        MSG_DATA_INCONSISTENT(0) = "Die zu programmierenden Daten sind inkonsistent!"
        MSG_DATA_INCONSISTENT(1) = "Data to be programmed are inconsistent!"

        MSG_WRONG_ALARM(0) = "Unzulässige Dosimeter-Alarmwerte!"
        MSG_WRONG_ALARM(1) = "Invalid dosimeter alarms!"


        MSG_READ_DOSIM(0) = "Lese Dosimeterdaten..."
        MSG_READ_DOSIM(1) = "Trying to read dosimeter..."

        MSG_PROG_DOSIM(0) = "Programmiere Dosimeter..."
        MSG_PROG_DOSIM(1) = "Trying to program dosimeter..."

        MSG_OFF_DOSIM(0) = "Schalte Dosimeter aus..."
        MSG_OFF_DOSIM(1) = "Trying to switch dosimeter off..."

        ' Built from vbCrLf-joined lines, one possible cause per line.
        MSG_NO_DOSIM(0) = "Kann Dosimeter nicht erkennen! Mögliche Ursachen:" & vbCrLf &
                          "- Kein Dosimeter eingelegt," & vbCrLf &
                          "- Dosimeter ausgeschaltet oder defekt," & vbCrLf &
                          "- Schacht des Dosimeterlesers defekt."
        MSG_NO_DOSIM(1) = "Could not recognize dosimeter! Reason may be:" & vbCrLf &
                          "- no dosimeter inserted," & vbCrLf &
                          "- dosimeter switched off or defective," & vbCrLf &
                          "- dosimeter reading slot defective."

        MSG_OTHER_DOSIM(0) = "Dosimeter wurde getauscht, Abbruch!"
        MSG_OTHER_DOSIM(1) = "Dosimeters have been exchanged - Stop!"

        MSG_Ausgang(0) = "AUSGANG"
        MSG_Ausgang(1) = "EXIT"

        MSG_Ausgang_Buchen(0) = "Buche Ausgang..."
        MSG_Ausgang_Buchen(1) = "Booking Exit..."

        MSG_Ausgang_Fehlt(0) = "Ausgang fehlt"
        MSG_Ausgang_Fehlt(1) = "Exit missing"

        MSG_Ausgang_Gebucht(0) = "Ausgang gebucht"
        MSG_Ausgang_Gebucht(1) = "Exit stored"

        MSG_Ausgang_Verweigert(0) = "Ausgang verweigert"
        MSG_Ausgang_Verweigert(1) = "Exit denied"

        MSG_Dosimeter_Unknown(0) = "Unbekannte Dosimeter-Nummer!" & vbCrLf &
                                   "Eintragung möglich über IRIS-Menü" & vbCrLf &
                                   "Einstellungen > elektr.Dosimetrie > Dosimeter konfigurieren"
        MSG_Dosimeter_Unknown(1) = "Unknown dosimeter serial number!" & vbCrLf &
                                   "Store number in IRIS Menu" & vbCrLf &
                                   "Einstellungen > elektr.Dosimetrie > Dosimeter konfigurieren"

        MSG_Eingang(0) = "EINGANG"
        MSG_Eingang(1) = "ENTRY"

        MSG_Eingang_Buchen(0) = "Buche Eingang..."
        MSG_Eingang_Buchen(1) = "Booking Entry..."

        MSG_Eingang_Fehlt(0) = "Eingang fehlt"
        MSG_Eingang_Fehlt(1) = "Entry missing"

        MSG_Eingang_Gebucht(0) = "Eingang gebucht"
        MSG_Eingang_Gebucht(1) = "Entry stored"

        ' The trailing space lets the unknown number be appended straight after the text;
        ' MSG_Job_Unknown below works the same way.
        MSG_ID_Unknown(0) = "Unbekannte ID-Nummer "
        MSG_ID_Unknown(1) = "Unknown ID number "

        MSG_Job_NotAssigned(0) = "Auftragsnummer [1%] nicht zugeordnet"
        MSG_Job_NotAssigned(1) = "Job number [1%] not assigned"

        MSG_Job_Unknown(0) = "Unbekannte Auftragsnummer "
        MSG_Job_Unknown(1) = "Unknown job number "

        MSG_Gateway_Open(0) = "Tür offen"
        MSG_Gateway_Open(1) = "Gateway open"

        MSG_Zutritt_OK(0) = "Zutrittsberechtigt"
        MSG_Zutritt_OK(1) = "Access will be granted"

        MSG_Zutritt_Verweigert(0) = "Zutritt verweigert"
        MSG_Zutritt_Verweigert(1) = "Access denied"

        MSG_MANUELL(0) = "KORREKTUR"
        MSG_MANUELL(1) = "CORRECTION"

        MSG_ARZT_FAELLIG(0) = "Ärztliche Untersuchung fällig!"
        MSG_ARZT_FAELLIG(1) = "Medical checkup past due!"

        MSG_BEL_FAELLIG(0) = "Unterweisung fällig!"
        MSG_BEL_FAELLIG(1) = "Instruction past due!"

        MSG_WKP_FAELLIG(0) = "Wiederkehrende Prüfung des Dosimeters fällig!"
        MSG_WKP_FAELLIG(1) = "Dosimeter's check is due!"

        ' These search and availability texts are pieces: the trailing space here and the leading
        ' space in MSG_COM_Available and MSG_COM_Unavailable leave room for a port number written
        ' between them.
        MSG_Search_COM(0) = "Untersuche COM "
        MSG_Search_COM(1) = "Checking COM "

        MSG_COM_Available(0) = " verfügbar"
        MSG_COM_Available(1) = " available"

        MSG_COM_Unavailable(0) = " nicht verfügbar"
        MSG_COM_Unavailable(1) = " not available"

        MSG_Search_BCReader(0) = "Suche Barcode-Leser auf COM "
        MSG_Search_BCReader(1) = "Searching for Barcode Scanner on COM "

        MSG_Search_Reader(0) = "Suche Dosimeterleser auf COM "
        MSG_Search_Reader(1) = "Searching for Dosimeter Reader on COM "

        MSG_NO_READER(0) = "Es wurde kein Dosimeter-Lesegerät gefunden ! Mögliche Ursachen:" & vbCrLf &
                           "- Dosimeterleser hat keine Stromversorgung (667.9: Lämpchen über Leseschacht muss leuchten)," & vbCrLf &
                           "- Verbindungskabel zum PC nicht richtig angeschlossen oder falsche Baudrate am Dosimeterleser," & vbCrLf &
                           "- Störung des Mikroprozessors (Reset-Taste auf der Rückseite des Dosimeterlesers betätigen)."
        MSG_NO_READER(1) = "Could not find Dosimeter Reader ! Reason may be:" & vbCrLf &
                           "- Dosimeter Reader not powered (667.9: lamp above reading slot must be lit)," & vbCrLf &
                           "- Cable to PC not properly connected or Reader's baud rate set incorrectly," & vbCrLf &
                           "- Reader's microprocessor not operating correctly (press RESET key on Reader's back side)."

    End Sub

    ''' <summary>
    ''' Decides whether person lPNr is enabled from Typ/Frei rows of RadosStatus with DCNr = 1. It
    ''' runs up to five queries built from one template, each with a different Typ condition. The
    ''' result starts True and can only be switched to False, except that an enabled type-5 row ends
    ''' the checks early with True. SqlDataAdapter.Fill opens the connection if it is closed and
    ''' closes it again afterwards.
    ''' </summary>
    Public Shared Function GetPersonEnabled(con As SqlClient.SqlConnection, _
                                            lPNr As Long) As Boolean


        Dim rs As New System.Data.DataSet
        Dim adp1 As SqlClient.SqlDataAdapter

        Dim row As System.Data.DataRow
        Dim bAusweis As Boolean
        Dim lIndex As Long
        Dim sSQL As String

        ' Start from True; every later check ANDs Frei values into it through its "If
        ' GetPersonEnabled Then" guard, so once False it stays False.
        GetPersonEnabled = True

        ' "%" marks where each query's Typ condition goes and is swapped in with Replace before
        ' each Fill; the person number is written into the text through ToString.
        sSQL = "select Typ, Frei from RadosStatus where Typ % " & _
                   "and DCNr = 1 and  PNr = " & lPNr.ToString

        ' Gate check: without any row of type 1, 2, 3, 5 or 9 the person is not enabled. Type 11
        ' is not in this list, so a person with only a type-11 row returns False here.
        adp1 = New SqlClient.SqlDataAdapter(Replace(sSQL, "%", "in (1,2,3,5,9)"), con)
        rs = New DataSet
        adp1.Fill(rs)

        If rs.Tables(0).Rows.Count < 1 Then
            rs.Dispose()
            adp1.Dispose()
            GetPersonEnabled = False
            Return GetPersonEnabled
        Else
            rs.Dispose()
            adp1.Dispose()
        End If

        ' Types 1 to 3 need at least one row, and every row's Frei must convert to True; rows Typ
        ' 1 Frei True and Typ 2 Frei False give False and the method exits below.
        adp1 = New SqlClient.SqlDataAdapter(Replace(sSQL, "%", "in (1,2,3)"), con)
        rs = New DataSet
        adp1.Fill(rs)

        If rs.Tables(0).Rows.Count < 1 Then
            GetPersonEnabled = False
        Else

            For lIndex = 0 To rs.Tables(0).Rows.Count - 1
                row = rs.Tables(0).Rows(lIndex)
                If GetPersonEnabled Then GetPersonEnabled = Basics.CNull2Boolean(row.Item("Frei"))
            Next lIndex
        End If
        rs.Dispose()
        adp1.Dispose()

        ' Past this line the result is True.
        If Not GetPersonEnabled Then Exit Function

        ' Amtsdosimeter prüfen

        bAusweis = False

        ' Only the first type-5 row is read; if its Frei is True the method returns True at once
        ' and skips the type-9 and type-11 checks.
        adp1 = New SqlClient.SqlDataAdapter(Replace(sSQL, "%", "= 5"), con)
        rs = New DataSet
        adp1.Fill(rs)
        If rs.Tables(0).Rows.Count > 0 Then
            row = rs.Tables(0).Rows(0)
            bAusweis = Basics.CNull2Boolean(row.Item("Frei"))
        End If
        rs.Dispose()
        adp1.Dispose()

        ' Example: types 1 to 3 all Frei True plus a type-5 row Frei True gives True, even if a
        ' type-9 row has Frei False.
        If bAusweis Then Exit Function

        ' Besucherausweis

        adp1 = New SqlClient.SqlDataAdapter(Replace(sSQL, "%", "in (9)"), con)
        ' Without an enabled type-5 row, every type-9 row must have Frei True; having no type-9
        ' row leaves the result unchanged.
        rs = New DataSet
        adp1.Fill(rs)
        If rs.Tables(0).Rows.Count > 0 Then
            For lIndex = 0 To rs.Tables(0).Rows.Count - 1
                row = rs.Tables(0).Rows(lIndex)
                If GetPersonEnabled Then GetPersonEnabled = Basics.CNull2Boolean(row.Item("Frei"))
            Next
        End If
        rs.Dispose()
        adp1.Dispose()

        ' Personalschulung / Unterweisung

        adp1 = New SqlClient.SqlDataAdapter(Replace(sSQL, "%", "=11"), con)
        ' Only the first type-11 row counts, and having none leaves the result unchanged.
        rs = New DataSet
        adp1.Fill(rs)
        If rs.Tables(0).Rows.Count > 0 Then
            row = rs.Tables(0).Rows(0)
            If GetPersonEnabled Then GetPersonEnabled = Basics.CNull2Boolean(row.Item("Frei"))
        End If
        rs.Dispose()
        adp1.Dispose()

    End Function

    ''' <summary>
    ''' Builds the PX programming telegram from cDosimeter, without the "_Bxx" checksum. Each
    ''' numeric field is seven digits with leading zeros, e.g. Serial 4711 becomes "N0004711". A
    ''' value above 9999999, or a negative one, widens the field.
    ''' </summary>
    Public Shared Function DosimeterSetData(cDosimeter As clsDosimeter) As String
        ' Each Replace below targets a lowercase run that occurs only once in the template, and
        ' the inserted values are digits, so a later Replace cannot match text that an earlier one
        ' inserted.
        Dim sBefehl As String

        sBefehl = SetDosimeterDatenExt
        ' MessModus fills the single "k" after the K tag, so 3 gives "PX_K3_..."; a value of 10 or
        ' more makes the field two characters wide.
        sBefehl = Replace(sBefehl, "k", cDosimeter.MessModus.ToString)
        sBefehl = Replace(sBefehl, "nnnnnnn", Format(cDosimeter.Serial, "0000000"))
        ' The dose alarms go in reverse order: W takes DosisAlarm4, X DosisAlarm3, Y DosisAlarm2
        ' and Z DosisAlarm1.
        sBefehl = Replace(sBefehl, "wwwwwww", Format(cDosimeter.DosisAlarm4, "0000000"))
        sBefehl = Replace(sBefehl, "xxxxxxx", Format(cDosimeter.DosisAlarm3, "0000000"))
        sBefehl = Replace(sBefehl, "yyyyyyy", Format(cDosimeter.DosisAlarm2, "0000000"))
        sBefehl = Replace(sBefehl, "zzzzzzz", Format(cDosimeter.DosisAlarm1, "0000000"))
        ' Only DLAlarm1 goes into the L field; DLAlarm2 and DLAlarm3 are not part of this
        ' telegram.
        sBefehl = Replace(sBefehl, "lllllll", Format(cDosimeter.DLAlarm1, "0000000"))
        sBefehl = Replace(sBefehl, "iiiiiii", Format(cDosimeter.IDNr, "0000000"))
        sBefehl = Replace(sBefehl, "jjjjjjj", Format(cDosimeter.JobNr, "0000000"))

        ' Eight flag characters replace the eight "f"s after the F tag; only the third one carries
        ' a value.
        Dim sFlags As String = "00000000"

        ' The Mid statement overwrites exactly one character, so only the first character of
        ' Impulsklick's text is used: 1 gives "00100000", and 12 gives the same.
        Mid(sFlags, 3, 1) = cDosimeter.Impulsklick.ToString
        sBefehl = Replace(sBefehl, "ffffffff", sFlags)

        Return sBefehl

    End Function

    ''' <summary>
    ''' Builds a relay command from Summer_Relais with the buzzer field U zeroed and the duration,
    ''' limited to 0..9999, in Q for relay 1 or R for relay 2; SetRelais(2, 1500) gives
    ''' "RS_Q0000_R1500_U0000". Any other lRelais value fills neither Q nor R, so their lowercase
    ''' placeholders stay in the result. The checksum is added separately with GetBlockCheck.
    ''' </summary>
    Public Shared Function SetRelais(lRelais As Integer, lMilliSec As Integer) As String

        If lMilliSec < 0 Then lMilliSec = 0
        If lMilliSec > 9999 Then lMilliSec = 9999

        SetRelais = Replace(Summer_Relais, "uuuu", "0000")

        If lRelais = 1 Then
            SetRelais = Replace(SetRelais, "qqqq", Format(lMilliSec, "0000").ToString)
            SetRelais = Replace(SetRelais, "rrrr", "0000")
        ElseIf lRelais = 2 Then
            SetRelais = Replace(SetRelais, "rrrr", Format(lMilliSec, "0000").ToString)
            SetRelais = Replace(SetRelais, "qqqq", "0000")
        End If

    End Function


    ''' <summary>
    ''' Holds one dosimeter's readings and settings in private fields behind properties.
    ''' DosimeterSetData reads it to build the PX telegram, and TypeText derives the display text
    ''' and TypeIRIS from Type, IsMSP and Batterie. Except for Kapazitaet and TypeText, each
    ''' property stores and returns its value unchanged.
    ''' </summary>
    Public Class clsDosimeter

        Private m_Batterie As Boolean
        Private m_BatterieLow As Boolean
        Private m_BereichNr As Integer
        Private m_Defekt As Boolean
        Private m_Dosis As Integer
        Private m_DosisHaut As Integer
        Private m_DosisAlarm1 As Integer
        Private m_DosisAlarm2 As Integer
        Private m_DosisAlarm3 As Integer
        Private m_DosisAlarm4 As Integer
        Private m_DLAlarm1 As Integer
        Private m_DLAlarm2 As Integer
        Private m_DLAlarm3 As Integer
        Private m_DLMax As Integer
        Private m_DLMaxHaut As Integer
        Private m_IDNr As Integer
        Private m_Impulsklick As Integer
        Private m_JobNr As Integer
        Private m_Kapazitaet As Integer
        Private m_Messen As Boolean
        Private m_MessModus As Integer
        Private m_PersonType As Integer
        Private m_RecNr As Integer
        Private m_Serial As Integer
        Private m_System As Integer
        Private m_Type As Integer
        ''' <summary>
        ''' Written both by the TypeIRIS setter and as a side effect of reading TypeText.
        ''' </summary>
        Private m_TypeIRIS As Integer
        Private m_TypeText As String
        Private m_IsMSP As Boolean
        Private m_IsWKPFaellig As Boolean
        Private m_WKPLast As DateTime
        Private m_WKPValid As DateTime

        ''' <summary>
        ''' Resets the values to zero, False or fixed defaults. m_TypeText reads
        ''' TXT_Unknown_Type(lLanguage), so GetLanguage should already have run and lLanguage must
        ''' be 0 or 1; otherwise the text is Nothing or the index throws. New calls Clear, so the
        ''' same precondition applies when an instance is created.
        ''' </summary>
        Public Sub Clear()
            m_Batterie = False
            m_BereichNr = 0
            m_Defekt = False
            m_Dosis = 0
            m_DosisHaut = 0
            m_DosisAlarm1 = 0
            m_DosisAlarm2 = 0
            m_DosisAlarm3 = 0
            m_DosisAlarm4 = 0
            m_DLAlarm1 = 0
            m_DLAlarm2 = 0
            m_DLAlarm3 = 0
            m_DLMax = 0
            m_DLMaxHaut = 0
            m_IDNr = 0
            m_Impulsklick = 0
            m_JobNr = 0
            m_Kapazitaet = 0
            m_Messen = False
            m_MessModus = 0
            m_PersonType = 0
            m_RecNr = 0
            m_Serial = 0
            m_Type = 0
            m_TypeIRIS = 0
            m_TypeText = TXT_Unknown_Type(lLanguage)
            m_IsMSP = False
            m_IsWKPFaellig = False
            ' Both check dates start at a fixed early DateTime, not DateTime.MinValue.
            m_WKPLast = New DateTime(2000, 1, 1)
            m_WKPValid = New DateTime(2000, 1, 1)

        End Sub

        ''' <summary>
        ''' MemberwiseClone copies every field, and each field is a value type or an immutable
        ''' String, so the copy can be changed without affecting the original.
        ''' </summary>
        Public Function Clone() As clsDosimeter
            Return DirectCast(Me.MemberwiseClone(), clsDosimeter)
        End Function

        Public Sub New()
            Me.Clear()
        End Sub

        Public Property Batterie() As Boolean
            Get
                Return m_Batterie
            End Get
            Set(ByVal value As Boolean)
                m_Batterie = value
            End Set
        End Property

        Public Property BatterieLow() As Boolean
            Get
                Return m_BatterieLow
            End Get
            Set(ByVal value As Boolean)
                m_BatterieLow = value
            End Set
        End Property

        Public Property BereichNr() As Integer
            Get
                Return m_BereichNr
            End Get
            Set(ByVal value As Integer)
                m_BereichNr = value
            End Set
        End Property

        Public Property Defekt() As Boolean
            Get
                Return m_Defekt
            End Get
            Set(ByVal value As Boolean)
                m_Defekt = value
            End Set
        End Property

        Public Property DLAlarm1() As Integer
            Get
                Return m_DLAlarm1
            End Get
            Set(ByVal value As Integer)
                m_DLAlarm1 = value
            End Set
        End Property

        Public Property DLAlarm2() As Integer
            Get
                Return m_DLAlarm2
            End Get
            Set(ByVal value As Integer)
                m_DLAlarm2 = value
            End Set
        End Property

        Public Property DLAlarm3() As Integer
            Get
                Return m_DLAlarm3
            End Get
            Set(ByVal value As Integer)
                m_DLAlarm3 = value
            End Set
        End Property

        Public Property DLMax() As Integer
            Get
                Return m_DLMax
            End Get
            Set(ByVal value As Integer)
                m_DLMax = value
            End Set
        End Property

        Public Property DLMaxHaut() As Integer
            Get
                Return m_DLMaxHaut
            End Get
            Set(ByVal value As Integer)
                m_DLMaxHaut = value
            End Set
        End Property

        Public Property Dosis() As Integer
            Get
                Return m_Dosis
            End Get
            Set(ByVal value As Integer)
                m_Dosis = value
            End Set
        End Property

        Public Property DosisHaut() As Integer
            Get
                Return m_DosisHaut
            End Get
            Set(ByVal value As Integer)
                m_DosisHaut = value
            End Set
        End Property


        Public Property DosisAlarm1() As Integer
            Get
                Return m_DosisAlarm1
            End Get
            Set(ByVal value As Integer)
                m_DosisAlarm1 = value
            End Set
        End Property

        Public Property DosisAlarm2() As Integer
            Get
                Return m_DosisAlarm2
            End Get
            Set(ByVal value As Integer)
                m_DosisAlarm2 = value
            End Set
        End Property

        Public Property DosisAlarm3() As Integer
            Get
                Return m_DosisAlarm3
            End Get
            Set(ByVal value As Integer)
                m_DosisAlarm3 = value
            End Set
        End Property

        Public Property DosisAlarm4() As Integer
            Get
                Return m_DosisAlarm4
            End Get
            Set(ByVal value As Integer)
                m_DosisAlarm4 = value
            End Set
        End Property

        Public Property IDNr() As Integer
            Get
                Return m_IDNr
            End Get
            Set(ByVal value As Integer)
                m_IDNr = value
            End Set
        End Property

        Public Property Impulsklick() As Integer
            Get
                Return m_Impulsklick
            End Get
            Set(ByVal value As Integer)
                m_Impulsklick = value
            End Set
        End Property

        Public Property IsMSP() As Boolean
            Get
                Return m_IsMSP
            End Get
            Set(ByVal value As Boolean)
                m_IsMSP = value
            End Set
        End Property

        ''' <summary>
        ''' A flag that is stored as given; nothing in this class derives it from WKPValid or
        ''' WKPLast.
        ''' </summary>
        Public Property IsWKPFaellig() As Boolean
            Get
                Return m_IsWKPFaellig
            End Get
            Set(ByVal value As Boolean)
                m_IsWKPFaellig = value
            End Set
        End Property

        Public Property JobNr() As Integer
            Get
                Return m_JobNr
            End Get
            Set(ByVal value As Integer)
                m_JobNr = value
            End Set
        End Property

        Public Property Kapazitaet() As Integer
            Get
                Return m_Kapazitaet
            End Get
            Set(ByVal value As Integer)
                ' The setter converts the incoming level to a percentage: 100 - value * 20, so 0
                ' becomes 100, 2 becomes 60, 5 becomes 0, and anything above 5 goes negative. The
                ' getter returns the converted number, so copying b.Kapazitaet = a.Kapazitaet
                ' converts twice (60 becomes -1100).
                m_Kapazitaet = 100 - (value * 20)
            End Set
        End Property

        Public Property Messen() As Boolean
            Get
                Return m_Messen
            End Get
            Set(ByVal value As Boolean)
                m_Messen = value
            End Set
        End Property

        Public Property MessModus() As Integer
            Get
                Return m_MessModus
            End Get
            Set(ByVal value As Integer)
                m_MessModus = value
            End Set
        End Property

        Public Property PersonType() As Integer
            Get
                Return m_PersonType
            End Get
            Set(ByVal value As Integer)
                m_PersonType = value
            End Set
        End Property

        Public Property RecNr() As Integer
            Get
                Return m_RecNr
            End Get
            Set(ByVal value As Integer)
                m_RecNr = value
            End Set
        End Property

        Public Property Serial() As Integer
            Get
                Return m_Serial
            End Get
            Set(ByVal value As Integer)
                m_Serial = value
            End Set
        End Property

        Public Property System() As Integer
            Get
                Return m_System
            End Get
            Set(ByVal value As Integer)
                m_System = value
            End Set
        End Property

        Public Property Type() As Integer
            Get
                Return m_Type
            End Get
            Set(ByVal value As Integer)
                m_Type = value
            End Set
        End Property

        Public Property TypeIRIS() As Integer
            Get
                Return m_TypeIRIS
            End Get
            Set(ByVal value As Integer)
                m_TypeIRIS = value
            End Set
        End Property

        'Dosimeter-Typbezeichnung Text / IRIS-ID

        Public ReadOnly Property TypeText() As String
            Get
                ' The getter also writes m_TypeText and m_TypeIRIS, so TypeIRIS reflects the
                ' current Type only after TypeText has been read. Example: Type = Type_219, IsMSP
                ' False and Batterie True give the base text with a "B" suffix and TypeIRIS 2.
                Select Case m_Type
                    Case Type_219
                        If m_IsMSP Then
                            m_TypeText = "ALADOX-SYS"
                            m_TypeIRIS = 1
                        Else
                            ' IIf returns Object, hence the ToString; the "B" suffix appears only
                            ' when Batterie is True.
                            m_TypeText = "219.x" & IIf(m_Batterie, "B", "").ToString
                            m_TypeIRIS = 2
                        End If
                    Case Type_ALADOS
                        m_TypeText = IIf(m_IsMSP, "ALADOX", "ALADOS").ToString
                        m_TypeIRIS = 3
                    Case Type_ALADOS_F
                        m_TypeText = IIf(m_IsMSP, "ALADOX-F", "ALADOS-F").ToString
                        m_TypeIRIS = 4
                    Case Type_TF_G
                        m_TypeText = "EPD-G"
                        m_TypeIRIS = 5
                    Case Type_TF_BG
                        m_TypeText = "EPD-BG"
                        m_TypeIRIS = 6
                    Case Type_TF_N2
                        m_TypeText = "EPD-N2"
                        m_TypeIRIS = 7
                    Case Else
                        ' Any unlisted code, Type_Unknown (0) included, gives the unknown text for
                        ' the current lLanguage, which needs GetLanguage to have run.
                        m_TypeText = TXT_Unknown_Type(lLanguage)
                        m_TypeIRIS = 0
                End Select
                Return m_TypeText
            End Get
        End Property

        Public Property WKPLast() As DateTime
            Get
                Return m_WKPLast
            End Get
            Set(ByVal value As DateTime)
                m_WKPLast = value
            End Set
        End Property

        Public Property WKPValid() As DateTime
            Get
                Return m_WKPValid
            End Get
            Set(ByVal value As DateTime)
                m_WKPValid = value
            End Set
        End Property

    End Class
End Class
