''' <summary>
''' Appointment record of one person: the constructor loads a Termine row by its Nr together with
''' its type from Terminart. This gives the type name, the interval in months, the date of the
''' appointment and an optional result number. ClearData runs before each load, so after a missing
''' row every property keeps its cleared value. DateNext and RecNrNext are never read from the
''' database and change only through their properties.
''' </summary>
Public Class clsTermin
    Private m_RecNrPerson As Integer
    Private m_RecNrType As Integer
    Private m_Name As String
    Private m_Months As Integer
    Private m_DateLast As Date
    Private m_RecNrLast As Integer
    Private m_RecNrResult As Integer
    Private m_DateNext As Date
    Private m_RecNrNext As Integer

    Public Sub ClearData()
        m_DateLast = Date.MinValue
        m_DateNext = Date.MinValue
        m_Months = 0
        m_Name = ""
        m_RecNrType = 0
        m_RecNrLast = 0
        m_RecNrNext = 0
        m_RecNrResult = 0
    End Sub

    ''' <summary>
    ''' Loads at once, so each new instance makes one database query on con.
    ''' </summary>
    Public Sub New(ByVal con As SqlClient.SqlConnection, ByVal lRecNrLast As Integer)
        ReadData(con, lRecNrLast)
    End Sub

    Public Sub ReadData(ByVal con As SqlClient.SqlConnection, ByVal lRecNr As Integer)
        Dim sSQL As String
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim row As DataRow
        Dim lResultNr As Integer

        ClearData()
        lResultNr = 0
        ' The left join keeps the appointment when its type row is missing; the name and months
        ' then come out empty and 0.
        sSQL = "select L.Nr, L.ENr, L.PNr, L.LDatum, A.Nr as TANr, A.Name, A.Jahre, A.Monate from dbo.Termine L left join dbo.Terminart A on L.ArtNr = A.Nr where L.Nr = " & lRecNr.ToString
        da = New SqlClient.SqlDataAdapter(sSQL, con)
        ds = New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            row = ds.Tables(0).Rows(0)
            m_RecNrPerson = CNull2Int32(row("PNr"))
            ' The interval combines years and months, e.g. 1 year and 6 months give 18.
            m_Months = CNull2Int32(row("Jahre")) * 12 + CNull2Int32(row("Monate"))
            m_Name = CNull2Str(row("Name"))
            m_RecNrType = CNull2Int32(row("TANr"))
            m_DateLast = CNull2Date(row("LDatum"))
            m_RecNrLast = CNull2Int32(row("Nr"))
            lResultNr = CNull2Int32(row("ENr"))
            ' A result number of 0 or less leaves RecNrResult at 0.
            If lResultNr > 0 Then m_RecNrResult = lResultNr
        End If
        ds.Dispose()
        da.Dispose()
    End Sub

    Public Property DateLast() As Date
        Get
            Return m_DateLast
        End Get
        Set(ByVal value As Date)
            m_DateLast = value
        End Set
    End Property

    Public Property DateNext() As Date
        Get
            Return m_DateNext
        End Get
        Set(ByVal value As Date)
            m_DateNext = value
        End Set
    End Property

    Public Property Months() As Integer
        Get
            Return m_Months
        End Get
        Set(ByVal value As Integer)
            m_Months = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property RecNrLast() As Integer
        Get
            Return m_RecNrLast
        End Get
        Set(ByVal value As Integer)
            m_RecNrLast = value
        End Set
    End Property

    Public Property RecNrNext() As Integer
        Get
            Return m_RecNrNext
        End Get
        Set(ByVal value As Integer)
            m_RecNrNext = value
        End Set
    End Property

    Public Property RecNrResult() As Integer
        Get
            Return m_RecNrResult
        End Get
        Set(ByVal value As Integer)
            m_RecNrResult = value
        End Set
    End Property

    Public Property RecNrType() As Integer
        Get
            Return m_RecNrType
        End Get
        Set(ByVal value As Integer)
            m_RecNrType = value
        End Set
    End Property
End Class
