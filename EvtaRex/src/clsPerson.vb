''' <summary>
''' Person record read from the database: New calls Clear to set defaults, and ReadData fills the
''' fields from the Personen row with the given Nr. ReadData then normalises the category from
''' Einstufung, loads the latest appointment of each type into Termine and computes day, week, month
''' and year dose sums. ReadDataVisitor fills a smaller set of fields for a visitor who belongs to a
''' group on a given date. Every dose sum adds the plain dose to the beta dose weighted by the skin
''' factor from GetWFHaut. The public lookup functions take a connection and a number and leave the
''' instance fields untouched.
''' </summary>
Public Class clsPerson
    Private m_Alter As Integer
    Private m_BegleiterNr As Integer
    Private m_DoseDay As Integer
    Private m_DoseWeek As Integer
    Private m_DoseMonth As Integer
    Private m_DoseYear As Integer
    Private m_ENr As Integer
    Private m_EPDID As Integer
    Private m_FFNr As Integer
    Private m_GebDatum As Date
    Private m_GebName As String
    Private m_GebOrt As String
    Private m_GroupNr As Integer
    Private m_IsFremd As Boolean
    Private m_IsNPerson As Boolean
    Private m_Kat As String
    Private m_Male As Boolean
    Private m_Name As String
    Private m_OENr As Integer
    ''' <summary>
    ''' Nr of the Personen row, or of the visitor row after ReadDataVisitor; GetDoseSum selects dose
    ''' records by it.
    ''' </summary>
    Private m_RecNr As Integer
    Private m_Vorname As String
    Private m_WFHaut As Single
    Private m_Nation1 As String
    Private m_Nation2 As String
    Private m_SSR As String
    ''' <summary>
    ''' Clear creates this list empty and ReadData appends to it, so reading twice without Clear
    ''' accumulates entries.
    ''' </summary>
    Private m_Termine As List(Of clsTermin)

    Property EPDNr() As Integer
        Get
            Return m_EPDID
        End Get
        Set(ByVal Value As Integer)
            m_EPDID = Value
        End Set
    End Property

    ReadOnly Property Alter() As Integer
        Get
            ' The age is computed on the first read and cached in m_Alter until Clear sets it back
            ' to zero. One year is subtracted while this year's birthday is still ahead, e.g. born
            ' 15 June 1990 and read on 1 March 2024 gives 34 - 1 = 33.
            If m_Alter = 0 Then m_Alter = (Today.Year - m_GebDatum.Year) - If(Today < DateSerial(Today.Year, m_GebDatum.Month, m_GebDatum.Day), 1, 0)
            Return m_Alter
        End Get
    End Property

    Property BegleiterNr() As Integer
        Get
            Return m_BegleiterNr
        End Get
        Set(ByVal Value As Integer)
            m_BegleiterNr = Value
        End Set
    End Property

    Property DoseDay() As Integer
        Get
            Return m_DoseDay
        End Get
        Set(ByVal Value As Integer)
            m_DoseDay = Value
        End Set
    End Property

    Property DoseWeek() As Integer
        Get
            Return m_DoseWeek
        End Get
        Set(ByVal Value As Integer)
            m_DoseWeek = Value
        End Set
    End Property

    Property DoseMonth() As Integer
        Get
            Return m_DoseMonth
        End Get
        Set(ByVal Value As Integer)
            m_DoseMonth = Value
        End Set
    End Property

    Property DoseYear() As Integer
        Get
            Return m_DoseYear
        End Get
        Set(ByVal Value As Integer)
            m_DoseYear = Value
        End Set
    End Property

    Property ENr() As Integer
        Get
            Return m_ENr
        End Get
        Set(ByVal Value As Integer)
            m_ENr = Value
        End Set
    End Property

    Property FFNr() As Integer
        Get
            Return m_FFNr
        End Get
        Set(ByVal Value As Integer)
            m_FFNr = Value
        End Set
    End Property

    Property GebDatum() As Date
        Get
            Return m_GebDatum
        End Get
        Set(ByVal Value As Date)
            m_GebDatum = Value
        End Set
    End Property

    Property GebName() As String
        Get
            Return m_GebName
        End Get
        Set(ByVal Value As String)
            m_GebName = Value
        End Set
    End Property

    Property GebOrt() As String
        Get
            Return m_GebOrt
        End Get
        Set(ByVal Value As String)
            m_GebOrt = Value
        End Set
    End Property

    Property GroupNr() As Integer
        Get
            Return m_GroupNr
        End Get
        Set(ByVal Value As Integer)
            m_GroupNr = Value
        End Set
    End Property

    Property IsFremd() As Boolean
        Get
            Return m_IsFremd
        End Get
        Set(ByVal Value As Boolean)
            m_IsFremd = Value
        End Set
    End Property

    Property IsNPerson() As Boolean
        Get
            Return m_IsNPerson
        End Get
        Set(ByVal Value As Boolean)
            m_IsNPerson = Value
        End Set
    End Property

    Property Kat() As String
        Get
            Return m_Kat
        End Get
        Set(ByVal Value As String)
            m_Kat = Value
        End Set
    End Property

    Property Male() As Boolean
        Get
            Return m_Male
        End Get
        Set(ByVal Value As Boolean)
            m_Male = Value
        End Set
    End Property

    Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Property Nation1() As String
        Get
            Return m_Nation1
        End Get
        Set(ByVal Value As String)
            m_Nation1 = Value
        End Set
    End Property

    Property Nation2() As String
        Get
            Return m_Nation2
        End Get
        Set(ByVal Value As String)
            m_Nation2 = Value
        End Set
    End Property

    Property OENr() As Integer
        Get
            Return m_OENr
        End Get
        Set(ByVal Value As Integer)
            m_OENr = Value
        End Set
    End Property

    Property RecNr() As Integer
        Get
            Return m_RecNr
        End Get
        Set(ByVal Value As Integer)
            m_RecNr = Value
        End Set
    End Property

    Property SSR() As String
        Get
            Return m_SSR
        End Get
        Set(ByVal Value As String)
            m_SSR = Value
        End Set
    End Property

    Property Termine() As List(Of clsTermin)
        Get
            Return m_Termine
        End Get
        Set(ByVal Value As List(Of clsTermin))
            m_Termine = Value
        End Set
    End Property

    Property Vorname() As String
        Get
            Return m_Vorname
        End Get
        Set(ByVal Value As String)
            m_Vorname = Value
        End Set
    End Property

    Property WFHaut() As Single
        Get
            Return m_WFHaut
        End Get
        Set(ByVal Value As Single)
            m_WFHaut = Value
        End Set
    End Property

    ''' <summary>
    ''' Resets every field to its default; New relies on it to create the Termine list before
    ''' ReadData appends to it.
    ''' </summary>
    Public Sub Clear()
        m_Alter = 0
        m_BegleiterNr = 0
        m_DoseDay = 0
        m_DoseWeek = 0
        m_DoseMonth = 0
        m_DoseYear = 0
        m_EPDID = 0
        m_ENr = 0
        m_FFNr = 0
        m_GebDatum = Date.MinValue
        m_GebName = ""
        m_GebOrt = ""
        m_GroupNr = 0
        m_IsFremd = False
        m_IsNPerson = False
        m_Kat = ""
        ' The default is male and a skin weighting factor of 0.01, the same fallback GetWFHaut
        ' returns when no factor is stored.
        m_Male = True
        m_Name = ""
        m_Nation1 = ""
        m_Nation2 = ""
        m_OENr = 0
        m_RecNr = 0
        m_SSR = ""
        m_Vorname = ""
        m_WFHaut = 0.01
        m_Termine = New List(Of clsTermin)
    End Sub

    ''' <summary>
    ''' Sums the weighted dose of this person's (m_RecNr) records in RadosBegehungen over the period
    ''' chosen by lMode, leaving out rows with PersonType 2. Returns 0 when the query yields no row.
    ''' </summary>
    Private Function GetDoseSum(ByVal con As SqlClient.SqlConnection, ByRef tBeginn As Date, ByRef tEnde As Date, ByRef lMode As Integer) As Integer
        Dim lWFHaut As Single = GetWFHaut(con)
        Dim sSQL As String
        Dim ds As New DataSet
        GetDoseSum = 0
        sSQL = ""
        ' Mode 0 takes records dated between tBeginn and tEnde, mode 1 the calendar month of
        ' tBeginn and mode 2 its calendar year. Only mode 0 reads tEnde, so callers pass Nothing
        ' for modes 1 and 2.
        Select Case lMode
            Case 0 ' beliebigen Zeitraum
                sSQL = CDateTime2Date("Datum") & " between " & CDate2SQL(tBeginn, False) & " and " & CDate2SQL(tEnde, False)
            Case 1 ' innerhalb eines Monats
                sSQL = "Year(Datum) = " & Year(tBeginn).ToString & " and Month(Datum) = " & Month(tBeginn).ToString
            Case 2 ' innerhalb eines Jahres
                sSQL = "Year(Datum) = " & Year(tBeginn).ToString
        End Select
        ' Each record contributes Dosis plus BetaDosis times the skin factor, with missing values
        ' counted as 0; e.g. Dosis 10 and BetaDosis 100 with factor 0.01 give 11.
        sSQL = "select sum(IsNull(Dosis, 0) + IsNull(BetaDosis, 0) * " & CSingle2SQL(lWFHaut) & ") as DoseSum from RadosBegehungen where PersonType <> 2 and PNr = " & m_RecNr.ToString & " and " & sSQL
        Dim da As New SqlClient.SqlDataAdapter(sSQL, con)
        ds = New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            GetDoseSum = CNull2Int32(row("DoseSum"))
        End If
        ds.Dispose()
        da.Dispose()
    End Function

    ''' <summary>
    ''' Returns the weighted dose of one member or visitor on the given calendar day, read through
    ''' ExecuteScalar. On any error the statement and message are logged and 0 is returned.
    ''' </summary>
    Public Function GetDoseSumDay(ByVal con As SqlClient.SqlConnection, ByVal lPNr As Integer, ByVal tDay As Date, Optional ByVal bIsVisitor As Boolean = False) As Integer
        Dim lWFHaut As Single = GetWFHaut(con)
        Dim sSQL As String

        GetDoseSumDay = 0

        sDebugText = Reflection.MethodBase.GetCurrentMethod.Name & " P/B-ID=" & lPNr.ToString & " at " & tDay.ToString
        Write2Log()
        ' The placeholders [%1], [%2] and [%3] stand for the table suffix, the id column prefix
        ' and the date column. Converting the date column to char(11) and back drops its time
        ' part, so every record of that day matches.
        sSQL = "select sum(IsNull(Dosis, 0) + IsNull(BetaDosis, 0) * " & CSingle2SQL(lWFHaut) & ") from Rados[%1] where [%2]Nr = " & lPNr.ToString & " and convert(datetime,convert(char(11),[%3]),0) = " & CDate2ISO(tDay, False)
        ' Members are looked up in RadosBegehungen by PNr and Eingang, visitors in
        ' RadosBesucherBegehungen by BNr and Von.
        If bIsVisitor = False Then
            sSQL = Replace(sSQL, "[%1]", "Begehungen")
            sSQL = Replace(sSQL, "[%2]", "P")
            sSQL = Replace(sSQL, "[%3]", "Eingang")
        Else
            sSQL = Replace(sSQL, "[%1]", "BesucherBegehungen")
            sSQL = Replace(sSQL, "[%2]", "B")
            sSQL = Replace(sSQL, "[%3]", "Von")
        End If
        Try
            GetDoseSumDay = ExecuteScalar(con, sSQL, False)
        Catch ex As Exception
            sDebugText = "- " & sSQL & vbNewLine & "- " & ex.Message
            Write2Log()
        End Try
    End Function

    Public Function GetDosimeterNrToPNr(ByVal con As SqlClient.SqlConnection, ByVal lPNr As Integer) As Integer
        Dim lDosimeter As Integer = 0
        Dim sSQL As String = ""
        Dim s As String = ""

        Return lDosimeter
    End Function

    ''' <summary>
    ''' Returns the RadosNr stored for Personen row lPNr, as ExecuteScalar gives it; GetRecNrToEPDNr
    ''' does the reverse lookup.
    ''' </summary>
    Public Function GetEPDNr2PNr(ByVal con As SqlClient.SqlConnection, ByVal lPNr As Integer) As Integer
        ' Lieferung der Radosnummer zur Personennummer
        Dim sSQL As String
        sSQL = "select RadosNr from Personen where Nr = " & lPNr.ToString
        GetEPDNr2PNr = ExecuteScalar(con, sSQL, False)
    End Function

    ''' <summary>
    ''' Returns through lVon and lBis the number range from the first RadosNummern row: the B
    ''' columns for visitors, the M columns otherwise. Both stay 0 when the table has no row.
    ''' </summary>
    Public Sub GetIDCodeRange(ByVal con As SqlClient.SqlConnection, ByRef lVon As Integer, ByRef lBis As Integer, Optional ByVal bVisitor As Boolean = False)
        lVon = 0
        lBis = 0
        Dim sSQL As String = "select * from RadosNummern"
        Dim row As DataRow = GetDataRow(con, sSQL)
        If IsNothing(row) Then Exit Sub

        If bVisitor = True Then
            lVon = CNull2Int32(row("BVon"))
            lBis = CNull2Int32(row("BBis"))
        Else
            lVon = CNull2Int32(row("MVon"))
            lBis = CNull2Int32(row("MBis"))
        End If
    End Sub

    Public Function GetPersonIsFremd(ByVal con As SqlClient.SqlConnection, ByVal lPNr As Integer) As Boolean
        ' Lieferung, ob eine Person als Fremd markiert ist
        Dim lIsFremd As Integer
        Dim sSQL As String
        sSQL = "select Fremd from Personen where Nr = " & lPNr.ToString
        lIsFremd = ExecuteScalar(con, sSQL, False)
        ' Any nonzero Fremd value counts as True.
        Return CType(IIf(lIsFremd = 0, False, True), Boolean)
    End Function

    ''' <summary>
    ''' Builds "Name, Vorname" for Personen row lPNr. With bFull, the title from Titel is prefixed
    ''' when present and "  (Hr.)" or "  (Fr.)" is appended according to Male, e.g. "Dr. Name,
    ''' Vorname  (Hr.)". Returns an empty string unless exactly one row matches.
    ''' </summary>
    Public Function GetPersonName(ByVal con As SqlClient.SqlConnection, ByVal lPNr As Integer, Optional ByVal bFull As Boolean = False) As String
        Dim sName As String = ""
        Dim sSQL As String = ""

        sSQL = "select P.Name, P.Vorname, P.Male, T.Name as TName from Personen P left join Titel T on P.TNr = T.Nr where P.Nr = " & lPNr.ToString
        Dim da As New SqlClient.SqlDataAdapter(sSQL, con)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count = 1 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            sName = CNull2Str(row("TName"))
            ' Without bFull, or when no title is stored, the title text is dropped so the result
            ' starts with the surname.
            If bFull And Len(sName) > 0 Then
                sName += " "
            Else
                sName = ""
            End If
            sName += CNull2Str(row("Name")) & ", " & CNull2Str(row("Vorname"))
            If bFull Then
                sName += "  (" & IIf(CNull2Boolean(row("Male")) = True, "H", "F").ToString & "r.)"
            End If
        End If
        ds.Dispose()
        da.Dispose()

        Return sName
    End Function

    ''' <summary>
    ''' Returns Nr of the first Personen row with the given RadosNr, or 0 when there is none.
    ''' </summary>
    Public Function GetRecNrToEPDNr(ByVal con As SqlClient.SqlConnection, ByVal lEPDNr As Integer) As Integer
        Dim sSQL As String = ""

        GetRecNrToEPDNr = 0
        sSQL = "select Nr from dbo.Personen where RadosNr = " & lEPDNr.ToString
        Dim da As New SqlClient.SqlDataAdapter(sSQL, con)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            GetRecNrToEPDNr = CNull2Int32(row("Nr"))
        End If
        ds.Dispose()
        da.Dispose()
    End Function

    ''' <summary>
    ''' Reads the weighting factor of the organ 'Haut' from Organe, falling back to 0.01 when no
    ''' such row exists. GetDoseSum and GetDoseSumDay both call it to weight beta doses.
    ''' </summary>
    Public Function GetWFHaut(ByVal con As SqlClient.SqlConnection) As Single
        Dim lWFHaut As Single = 0.01
        Dim sSQL As String = "select WF from dbo.Organe where Name = 'Haut'"
        Dim da As New SqlClient.SqlDataAdapter(sSQL, con)
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            lWFHaut = CNull2Single(row("WF"))
        End If
        ds.Dispose()
        da.Dispose()
        Return lWFHaut
    End Function

    ''' <summary>
    ''' Clear must run first so that Termine exists and the defaults are in place.
    ''' </summary>
    Public Sub New()
        Clear()
    End Sub

    ''' <summary>
    ''' Returns True only when the Personen row exists, but the steps below run either way. The
    ''' category lookup uses m_ENr and the dose sums use m_RecNr as they stand; the appointment
    ''' query uses lRecNr.
    ''' </summary>
    Public Function ReadData(ByVal con As SqlClient.SqlConnection, ByVal lRecNr As Integer) As Boolean
        Dim sSQL As String
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim row As DataRow

        ReadData = False
        sSQL = "select * from dbo.Personen where Nr = " & lRecNr.ToString
        da = New SqlClient.SqlDataAdapter(sSQL, con)
        ds = New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            ReadData = True
            row = ds.Tables(0).Rows(0)
            m_EPDID = CNull2Int32(row("RadosNr"))
            m_ENr = CNull2Int32(row("EinstufungNr"))
            m_FFNr = CNull2Int32(row("FFNr"))
            m_GebDatum = CNull2Date(row("GebDatum"))
            m_GebName = CNull2Str(row("GebName"))
            m_GebOrt = CNull2Str(row("GebOrt"))
            m_IsFremd = CNull2Boolean(row("Fremd"))
            m_IsNPerson = CNull2Boolean(row("NPerson"))
            m_Male = CNull2Boolean(row("Male"))
            m_Name = CNull2Str(row("Name"))
            m_Nation1 = CNull2Str(row("Nation1"))
            m_Nation2 = CNull2Str(row("Nation2"))
            m_OENr = CNull2Int32(row("OENr"))
            m_RecNr = CNull2Int32(row("Nr"))
            m_SSR = CNull2Str(row("SSR"))
            m_Vorname = CNull2Str(row("Vorname"))
            ' The skin factor is stored here for the WFHaut property; the dose sums below fetch it
            ' again on their own.
            m_WFHaut = GetWFHaut(con)
        End If
        ds.Dispose()
        da.Dispose()

        sSQL = "select Kat from dbo.Einstufung where Nr = " & m_ENr.ToString
        da = New SqlClient.SqlDataAdapter(sSQL, con)
        ds = New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            row = ds.Tables(0).Rows(0)
            m_Kat = UCase(CNull2Str(row("Kat")))
        End If
        ds.Dispose()
        da.Dispose()
        ' The category is upper-cased above, and anything other than "A" or "B" is stored as an
        ' empty category.
        If (m_Kat <> "A") AndAlso (m_Kat <> "B") Then
            m_Kat = ""
        End If

        ' The inner query finds the latest LDatum for each person and appointment type. Joining
        ' back picks this person's Termine rows with that date, ordered by type, so Termine holds
        ' the most recent appointment of each type, or several when two share the latest date.
        sSQL = "select T.Nr from Termine T inner join (select PNr, ArtNr, max(LDatum) as LastTermin from Termine group by PNr, ArtNr) TL on T.PNr = TL.PNr and T.ArtNr = TL.ArtNr and T.LDatum = TL.LastTermin where T.PNr = " & lRecNr.ToString & " order by T.ArtNr"
        da = New SqlClient.SqlDataAdapter(sSQL, con)
        ds = New DataSet
        da.Fill(ds)
        Dim tVon As Date
        Dim tBis As Date
        If ds.Tables(0).Rows.Count > 0 Then
            For Each row In ds.Tables(0).Rows
                ' Each clsTermin loads its own row by Nr with a further query on the same
                ' connection.
                m_Termine.Add(New clsTermin(con, CNull2Int32(row("Nr"))))
            Next
        End If
        ds.Dispose()
        da.Dispose()

        ' Ermitteln der benötigten Summen
        tVon = Date.Today
        tBis = tVon
        ' The day sum passes today as both tVon and tBis, so mode 0 covers only today's records.
        m_DoseDay = GetDoseSum(con, tVon, tBis, 0)
        ' (Now.DayOfWeek + 6) Mod 7 counts the days since Monday, e.g. Sunday 0 gives 6 and
        ' Wednesday 3 gives 2. So tVon is this week's Monday, keeping the current time, and tBis
        ' is the Sunday six days later.
        tVon = DateAdd(DateInterval.Day, -((CInt(Now.DayOfWeek) + 6) Mod 7), Now)
        tBis = DateAdd(DateInterval.Day, 6, tVon)
        m_DoseWeek = GetDoseSum(con, tVon, tBis, 0)
        tVon = Date.Today
        ' The month and year sums depend only on today's month and year, so no end date is passed.
        m_DoseMonth = GetDoseSum(con, tVon, Nothing, 1)
        m_DoseYear = GetDoseSum(con, tVon, Nothing, 2)
    End Function

    ''' <summary>
    ''' Loads the visitor whom RadosB2G links through IDNr lEPDID to a visitor group dated tDatum,
    ''' taking GroupNr and BegleiterNr from that group's Nr and PNr. Returns True when a row is
    ''' found; errors are logged, not thrown.
    ''' </summary>
    Public Function ReadDataVisitor(ByVal con As SqlClient.SqlConnection, ByVal lEPDID As Integer, ByVal tDatum As Date) As Boolean
        Dim sSQL As String = ""
        Dim da As SqlClient.SqlDataAdapter = Nothing
        Dim ds As New DataSet

        sDebugText = Reflection.MethodBase.GetCurrentMethod.Name & " EPDID=" & lEPDID.ToString & " at " & tDatum.ToString
        Write2Log()
        ReadDataVisitor = False
        Try
            ' When several rows match, only the first one is used.
            sSQL = "select B.*, G.Nr as GroupNr, G.PNr as BegleiterNr from dbo.RadosBesucherGruppe G left join dbo.RadosB2G BG on G.Nr = BG.GNr left join RadosBesucher B on B.Nr = BG.BNr where G.Datum = " & CDate2ISO(tDatum, False) & " and BG.IDNr = " & lEPDID.ToString
            da = New SqlClient.SqlDataAdapter(sSQL, con)
            ds = New DataSet
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                ReadDataVisitor = True
                Dim row As DataRow = ds.Tables(0).Rows(0)
                m_BegleiterNr = CNull2Int32(row("BegleiterNr"))
                m_EPDID = lEPDID
                m_GebDatum = CNull2Date(row("GebDatum"))
                m_GroupNr = CNull2Int32(row("GroupNr"))
                m_Name = CNull2Str(row("Name"))
                m_RecNr = CNull2Int32(row("Nr"))
                m_Vorname = CNull2Str(row("Vorname"))
                ' DoseDay is the only dose filled for a visitor, summed from their own records for
                ' today.
                m_DoseDay = GetDoseSumDay(con, m_RecNr, Date.Today, True)
            End If
        Catch ex As Exception
            sDebugText = "- " & sSQL & vbNewLine & "- " & ex.Message
            Write2Log()
        Finally
            ds.Dispose()
            da.Dispose()
            ' The Finally block logs whether a record was found, including after a caught
            ' exception.
            If ReadDataVisitor = True Then
                sDebugText = "- found record no. " & m_RecNr.ToString
            Else
                sDebugText = "- not found"
            End If
            Write2Log()
        End Try
    End Function
End Class
