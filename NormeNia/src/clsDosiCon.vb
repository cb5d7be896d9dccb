' Wraps a web service client and a local SQL Server connection that hold dosimeter and company
' data. CreateClient must run before any method that calls m_Client, and DatabaseOpen before the
' database methods, because all of them share the fields m_Client and m_Conn. ClearTableAssigned
' and CanSwitchDosimeter read local rows and ask the service about each one. ClearTableAssigned
' then deletes local assignment rows according to the answer. Several methods catch failures and
' put the message in Msg, and most record their own name in CurrentMethod.
Imports System.Data.SqlClient
Imports System.Net
Imports System.ServiceModel

Imports EvtaRex.Basics
Imports NormeNia.DosiCon

Partial Public Class clsDosiCon

    Public Shared Event Progress As ProgressEventHandler
    Public Shared Event LastSync As LastSyncEventHandler

#Region "Properties"
    Private m_Client As GkSstServerService = Nothing
    Public Property Client() As GkSstServerService
        Get
            Return m_Client
        End Get
        Set(value As GkSstServerService)
            m_Client = value
        End Set
    End Property

    ''' <summary>
    ''' The default is Prod, so CreateClient substitutes "prod" unless another mode is set first.
    ''' </summary>
    Private m_URLType As ClientMode = ClientMode.Prod
    Public Property URLType() As ClientMode
        Get
            Return m_URLType
        End Get
        Set(ByVal value As ClientMode)
            m_URLType = value
        End Set
    End Property

    Private m_cnIRIS As SqlConnection
    Public Property cnIRIS() As SqlConnection
        Get
            Return m_cnIRIS
        End Get
        Set(ByVal value As SqlConnection)
            m_cnIRIS = value
        End Set
    End Property

    ''' <summary>
    ''' Created up front so that DatabaseClose can test State before any DatabaseOpen. DatabaseOpen
    ''' replaces it with a new instance.
    ''' </summary>
    Private m_Conn As New SqlConnection
    Public Property Conn() As SqlConnection
        Get
            Return m_Conn
        End Get
        Set(ByVal value As SqlConnection)
            m_Conn = value
        End Set
    End Property

    ''' <summary>
    ''' Several methods overwrite this with their own name via reflection on entry, so it holds the
    ''' name of the last such method entered.
    ''' </summary>
    Private m_CurrentMethod As String
    Public Property CurrentMethod() As String
        Get
            Return m_CurrentMethod
        End Get
        Set(ByVal value As String)
            m_CurrentMethod = value
        End Set
    End Property

    Private m_DBConnected As Boolean
    Public Property DBConnected() As Boolean
        Get
            Return m_DBConnected
        End Get
        Set(ByVal value As Boolean)
            m_DBConnected = value
        End Set
    End Property

    Private m_DBVersion As Integer = 0
    Public Property DBVersion() As Integer
        Get
            Return m_DBVersion
        End Get
        Set(ByVal value As Integer)
            m_DBVersion = value
        End Set
    End Property


    Private m_Err As String
    Public Property Err() As String
        Get
            Return m_Err
        End Get
        Set(ByVal value As String)
            m_Err = value
        End Set
    End Property

    Private m_Msg As String
    Public Property Msg() As String
        Get
            Return m_Msg
        End Get
        Set(ByVal value As String)
            m_Msg = value
        End Set
    End Property

    Private m_Password As String
    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
        End Set
    End Property

    Private m_User As String
    Public Property User() As String
        Get
            Return m_User
        End Get
        Set(ByVal value As String)
            m_User = value
        End Set
    End Property
#End Region ' Properties


#Region "DosimeterSwitch"
    ''' <summary>
    ''' Looks up both companies in CompanyIdentifier by key, copies the key and number into service
    ''' objects and asks the service. Returns False when either row is missing or when the call
    ''' throws, for example when CreateClient has not run and m_Client is Nothing.
    ''' </summary>
    Public Function CanSwitchDosimeter(lSourceCompanyKey As Int32, lTargetCompanyKey As Int32) As Boolean
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name
        CanSwitchDosimeter = False

        ' The key is appended as integer text, so 42 gives "... where companyKey = 42".
        Dim StrSquery As String = "select * from dbo.CompanyIdentifier where companyKey = "
        Dim drComp As DataRow = GetDataRow(m_Conn, StrSquery & lSourceCompanyKey.ToString)
        If IsNothing(drComp) Then Exit Function
        Dim sourceComp As New companyIdentifier
        With sourceComp
            .companyKey = CNull2Int32(drComp("CompanyKey"))
            .awstCompanyNumber = CNull2Str(drComp("awstCompanyNumber"))
        End With

        drComp = GetDataRow(m_Conn, StrSquery & lTargetCompanyKey.ToString)
        If IsNothing(drComp) Then Exit Function
        Dim targetComp As New companyIdentifier
        With targetComp
            .companyKey = CNull2Int32(drComp("CompanyKey"))
            .awstCompanyNumber = CNull2Str(drComp("awstCompanyNumber"))
        End With

        ' The exception is discarded, so a failed call returns the same False as a refusal.
        Try
            CanSwitchDosimeter = m_Client.canSwitchDosimeters(sourceComp, targetComp)
        Catch ex As Exception                ' Com-Fehler
        End Try

        Return CanSwitchDosimeter
    End Function
#End Region

    ''' <summary>
    ''' Does nothing unless DatabaseOpen succeeded. Rows come through a left join ordered by
    ''' dosimeter number, so a dosimeter with several assignments appears once per assignment row.
    ''' </summary>
    Public Sub ClearTableAssigned()
        If Not m_DBConnected Then Exit Sub

        Dim StrSquery As String = "select A.ID as AssignedRecID, I.DosimeterKey, I.awstDosimeterNumber from AssignmentDTO A " &
                                  "left join DosimeterIdentifier I on A.DosimeterID = I.ID order by I.awstDosimeterNumber"
        Dim dt As DataTable = FillTable(m_Conn, StrSquery)
        If IsNothing(dt) Then Exit Sub
        If dt.Rows.Count < 1 Then Exit Sub

        ' One identifier object is reused for every row, with its two fields overwritten on each
        ' pass.
        Dim dosiIdent As New dosimeterIdentifier
        Dim dosiState As dosimeterStateResponseMessage

        Dim lDosimeterID, lAssignedRecID As Integer
        For Each Row As DataRow In dt.Rows
            dosiIdent.awstDosimeterNumber = CNull2Str(Row("awstDosimeterNumber"))
            dosiIdent.dosimeterKey = CNull2Int32(Row("DosimeterKey"))
            Try
                dosiState = m_Client.getSingleDosimeterState(dosiIdent)
                ' Only a state other than AVAILABLE removes the local assignment, and it removes
                ' every assignment row of that dosimeter.
                If dosiState.state <> dosimeterState.AVAILABLE Then
                    lDosimeterID = GetDosimeterID(dosiIdent.dosimeterKey)
                    StrSquery = "delete from [dbo].[AssignmentDTO] where DosimeterID = " & lDosimeterID.ToString
                    lAssignedRecID = ExecuteQuery(m_Conn, StrSquery, "")
                End If
            Catch ex As Exception
                ' The first failure ends the loop. Rows after it keep their assignments, while
                ' rows already deleted stay deleted.
                m_Msg = "ClearTableAssigned: " & ex.Message
                Exit For
            End Try
        Next
    End Sub
    Public Function ConvertOldNuc2New(ByVal sOldNuc As String) As String
        ConvertOldNuc2New = ""
        If Len(sOldNuc) = 0 Then Exit Function

        Dim SQuery As String, sNewNuc As String = UCase(sOldNuc)
        If sNewNuc.StartsWith("J") Then
            sNewNuc = "I" & Mid(sOldNuc, 2)
            Return sNewNuc
        End If
        ' Single quotes are doubled so the name stays one SQL string literal.
        SQuery = "select ID from dbo.eNuclideCode where Name = '" & Replace(sOldNuc, "'", "''") & "'"
        Dim lNucID As Integer = ExecuteScalar(m_Conn, SQuery, False)
        If lNucID > 0 Then
            Return sOldNuc
        End If

        Return "NUKLIDGEMISCH"
    End Function

#Region "Client-Verbindungen JALSANIX-Server"
    ''' <summary>
    ''' sURL is ByRef: the "[1%]" placeholder is replaced by demo, test or prod according to
    ''' URLType, and the caller sees the result. An unknown mode exits before any client is created
    ''' and leaves m_Client as it was. Any exception lands in Msg.
    ''' </summary>
    Public Sub CreateClient(ByRef sURL As String)                        '16.05.2017
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name
        Dim sPwdHash As String
        m_Msg = ""

        Try
            Select Case m_URLType
                Case ClientMode.Demo                                               'Demo-Client
                    sURL = Replace(sURL, "[1%]", "demo")
                Case ClientMode.Test                                               'Test-Client
                    sURL = Replace(sURL, "[1%]", "test")
                Case ClientMode.Prod                                               'Produktion-Client
                    sURL = Replace(sURL, "[1%]", "prod")
                Case Else
                    Exit Sub
            End Select

            ' These ServicePointManager settings are process-wide and affect HTTP connections made
            ' afterwards, not just this client.
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            System.Net.ServicePointManager.Expect100Continue = False

            m_Client = New GkSstServerService
            m_Client.Url = sURL

            ' Set the binding by creating a new BasicHttpBinding and set the security elements and name
            Dim binding As New BasicHttpBinding()
            binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Basic
            binding.Security.Mode = BasicHttpSecurityMode.Transport
            binding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
            binding.Name = "GkSstServerBinding"

            ' Set up HTTP Credentials
            Dim Credential As New CredentialCache()
            ' The password sent is the value CreateMD5Hash returns for Password, not Password
            ' itself.
            sPwdHash = CreateMD5Hash(m_Password)
            Dim NetworkCredentialInstance As New System.Net.NetworkCredential(m_User, sPwdHash)
            ' The credential is registered for the exact final URL and the Basic scheme only.
            ' PreAuthenticate lets later requests carry the header without waiting for a
            ' challenge.
            Credential.Add(New Uri(sURL), "Basic", NetworkCredentialInstance)
            m_Client.PreAuthenticate = True
            m_Client.Credentials = Credential
            If IsNothing(m_Client.Credentials) Then
                m_Msg = "Ungültige Anmeldeparameter"
                Exit Sub
            End If

        Catch ex As Exception
            m_Msg = ex.Message
        End Try
    End Sub
#End Region


#Region "SQL-Server"
    ''' <summary>
    ''' Any open connection is closed first. On failure, Msg gets the reason, DBConnected becomes
    ''' False, and m_Conn keeps the new unopened connection.
    ''' </summary>
    Public Sub DatabaseOpen(csb As SqlConnectionStringBuilder)
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try
            DatabaseClose()
            m_Conn = New SqlConnection(csb.ConnectionString)
            m_Conn.Open()
            m_DBConnected = True
        Catch ex As Exception
            m_Msg = ex.Message
            m_DBConnected = False
        End Try
    End Sub

    ''' <summary>
    ''' Only an open connection is closed and flagged. In any other state, DBConnected is left as it
    ''' is.
    ''' </summary>
    Public Sub DatabaseClose()
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name
        If m_Conn.State = ConnectionState.Open Then
            m_Conn.Close()
            m_DBConnected = False
        End If
    End Sub

    ''' <summary>
    ''' Structure check of the local database, run on every start: the code tables are created
    ''' where missing and filled from the service's enums. Returns 0, or -1 with the reason in Msg.
    ''' </summary>
    Public Function DatabaseEdit() As Integer
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name
        ' The test reads the connection's own state, not the DBConnected flag.
        If m_Conn.State <> ConnectionState.Open Then
            SetMessageError("Database closed")
            Return -1
        End If
        Try
            Return WriteEnums()
        Catch ex As Exception
            SetMessageError(ex.Message)
            Return -1
        End Try
    End Function
#End Region

End Class
