' Tests of NormeNia's library jobs (clsDosiCon, clsBRABEZA, the service proxy) through their public
' calls, against the SQL Server and dosimetry service stand-ins.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Serialization
Imports NormeNia
Imports NormeNia.DosiCon

Public Class NormeNiaTests

    ''' <summary>A clsDosiCon on a new local catalog, logged in to the service as frmMain does it.</summary>
    Private Shared Function NewDosiCon(Optional sPassword As String = Password) As clsDosiCon
        ' Each call gets its own catalog built from the DosiCon script, so the tests share no rows
        ' with one another.
        Dim sCatalog As String = NewCatalog("NormeNia/src/DosiCon.sql")
        Using cn As SqlConnection = Open(sCatalog)
            ' The login row, with URLType 0, must exist before ReadConnectionParameter runs on it.
            ' A different sPassword is carried into the client, which is how
            ' AWrongPasswordIsRefusedByTheService gets refused.
            Exec(cn, "insert into DosiConConnection (Username, Password, URLType) values (@u, @p, @t)", "@u", User, "@p", sPassword, "@t", 0)
        End Using
        Dim d As New clsDosiCon
        d.DatabaseOpen(New SqlConnectionStringBuilder(ConnectionString(sCatalog)))
        d.ReadConnectionParameter()
        ' ServiceUrl is copied into a local because CreateClient replaces the [1%] part of the
        ' string it is handed, as the mode loop in CreateClientLogsInWithTheMd5OfThePassword
        ' checks on its own variable.
        Dim sUrl As String = ServiceUrl
        d.CreateClient(sUrl)
        Return d
    End Function

    ''' <summary>The service's companies stored locally, as frmMain's ReadCompanys stores them.</summary>
    Private Shared Sub StoreServiceCompanies(d As clsDosiCon)
        ' Each company the service lists is written locally, and each write must return 0. The
        ' tests that use keys 101 and 102 depend on these rows.
        For Each c As companyDTO In d.Client.getAvailabeCompanyList()
            Assert.Equal(0, d.WriteCompany(c))
        Next
    End Sub

    Private Shared Function NewCompany(sName As String) As companyDTO
        ' The company key 901 and number "10042" match the companyId that NewEmployee puts on
        ' every employee, so WriteEmployee can find the company.
        Return New companyDTO With {
            .companyId = New companyIdentifier With {.companyKey = 901, .awstCompanyNumber = "10042"},
            .name = sName, .companyActive = True, .companyClassification = companyClassification.K12, .companyClassificationSpecified = True,
            .lastModified = #1/2/2026#,
            .mainAddress = New companyAddressDTO With {.addressType = addressType.STREET, .nameLine1 = sName, .city = "Bremen", .street = "Am Wall", .country = country.DE}}
    End Function

    Private Shared Function NewEmployee(lKey As Integer, sName As String) As employeeDTO
        ' lKey sets both keys, so 1 gives awstEmployeeNumber "MA1". Gender DIVERS is what
        ' WriteEmployeeIsListedByGetTableEmployee expects to come back as MALE.
        Return New employeeDTO With {
            .employeeId = New employeeIdentifier With {.employeeKey = lKey, .awstEmployeeNumber = "MA" & lKey},
            .companyId = New companyIdentifier With {.companyKey = 901, .awstCompanyNumber = "10042"},
            .lastModified = #1/2/2026#,
            .personData = New employeePersonDTO With {.lastName = sName, .firstName = "Eva", .gender = gender.DIVERS, .genderSpecified = True,
                .dateOfBirth = #5/6/1980#, .dateOfBirthSpecified = True, .currentlyMonitored = True, .radProtArea = radProtArea.B, .radProtAreaSpecified = True},
            .contextData = New employeeContextDTO With {.monitoringReason = monitoringReason.XRAY, .radiationCodeX = radiationCodeX.K2, .radiationCodeXSpecified = True}}
    End Function

    Private Shared Function Count(d As clsDosiCon, sTable As String) As Integer
        ' The table name is joined into the SQL text because a name cannot be a parameter. Callers
        ' pass only fixed names.
        Return CInt(Exec(d.Conn, "select count(*) from " & sTable))
    End Function

    <Fact>
    Public Sub DatabaseEditFillsTheLookupTablesFromTheEnums()
        ' A clsDosiCon whose database was never opened is expected to report -1.
        Assert.Equal(-1, New clsDosiCon().DatabaseEdit())
        Dim d As clsDosiCon = NewDosiCon()
        Using cnIRIS As SqlConnection = Open(NewCatalog("DALLAZO/src/IRIS.sql"))
            ' DatabaseEdit reads classification texts from the IRIS connection. This row is
            ' expected back as the text for K12 in eCompanyClassification2.
            Exec(cnIRIS, "insert into BfSBetriebe (Code, Name) values (@c, @n)", "@c", "K12", "@n", "Krankenhaus")
            d.cnIRIS = cnIRIS
            Assert.Equal(0, d.DatabaseEdit())
            ' Every start runs it again over the tables it made.
            Assert.Equal(0, d.DatabaseEdit())
        End Using
        Dim dt As DataTable = EvtaRex.Basics.FillTable(d.Conn, "select Nr, Name from eGender order by Nr")
        ' Nr follows the enum order, so MALE is 0, FEMALE is 1 and DIVERS is 2.
        Assert.Equal({"0 MALE", "1 FEMALE", "2 DIVERS"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("Nr") & " " & r("Name")))
        ' The lookup table is expected to hold 7 rows, keyed by each value's integer, as the
        ' WHOLE_BODY_TOP lookup shows.
        Assert.Equal(7, Count(d, "eDosimeterFunction"))
        Assert.Equal("GK Rumpf oben", Exec(d.Conn, "select Text from eDosimeterFunction where Nr = @n", "@n", CInt(dosimeterFunction.WHOLE_BODY_TOP)))
        Assert.Equal("Krankenhaus", Exec(d.Conn, "select Text from eCompanyClassification2 where Name = @n", "@n", "K12"))
    End Sub

    <Fact>
    Public Sub WriteCompanyIsReadBackByTheLookups()
        Dim d As clsDosiCon = NewDosiCon()
        Assert.Equal(0, d.DatabaseEdit())
        ' Writing the same companyKey twice must leave one row, because Single below would throw
        ' on two. That row carries the second name.
        Assert.Equal(0, d.WriteCompany(NewCompany("Strahl & Co")))
        ' The next download of the same company updates its rows.
        Assert.Equal(0, d.WriteCompany(NewCompany("Strahl & Partner")))

        Dim row As DataRow = d.GetTableCompany().Rows.Cast(Of DataRow).Single()
        Dim lID As Integer = CInt(row("CompanyID"))
        Assert.Equal("Strahl & Partner", row("Name"))
        ' Category holds the classification's enum name, not its number.
        Assert.Equal("K12", row("Category"))
        ' GetCompanyID maps the service key 901 to the local CompanyID, and GetCompanyKey maps
        ' that ID back to 901.
        Assert.Equal(lID, d.GetCompanyID(901))
        Assert.Equal(901, d.GetCompanyKey(lID))
        Assert.Equal("Strahl & Partner", d.GetCompanyName(901))
        Assert.Equal("10042", d.GetCompanyNumber(901))
        ' Only the address that has a City counts here. Its type is shown as the German word, and
        ' its country as the short code.
        Dim addr As DataRow = d.GetTableCompanyAddresses(lID).Select("City is not null").Single()
        Assert.Equal({"Straße", "Am Wall", "DE"}, {addr("TypeName"), addr("Street"), addr("CountryShort")})

        Using cnIRIS As SqlConnection = Open(NewCatalog("DALLAZO/src/IRIS.sql"))
            ' The IRIS row holds the number with a leading zero, "010042", against the company's
            ' "10042". The lookup is still expected to return the ID that scope_identity gave for
            ' the inserted row.
            Dim lNr As Integer = CInt(Exec(cnIRIS, "insert into MSNummer (MSNr, Nummer) values (1, @n); select cast(scope_identity() as int);", "@n", "010042"))
            Assert.Equal(CLng(lNr), d.GetIRISID2CompanyNumber(cnIRIS, d.GetCompanyNumber(901)))
        End Using
    End Sub

    <Fact>
    Public Sub WriteEmployeeIsListedByGetTableEmployee()
        Dim d As clsDosiCon = NewDosiCon()
        Assert.Equal(0, d.DatabaseEdit())
        Assert.Equal(0, d.WriteCompany(NewCompany("Strahl & Co")))
        Assert.Equal(0, d.WriteEmployee(NewEmployee(1, "Eins")))
        ' The next download of the same employee updates the person.
        Assert.Equal(0, d.WriteEmployee(NewEmployee(1, "Erste")))
        Dim e As employeeDTO = NewEmployee(2, "Zwei")
        ' An unknown company key makes WriteEmployee return -1 and put the key into Msg.
        e.companyId.companyKey = 999
        Assert.Equal(-1, d.WriteEmployee(e))
        Assert.Contains("999 nicht gefunden", d.Msg)

        ' Single here also proves that the failed write of employee 2 added no row.
        Dim row As DataRow = d.GetTableEmployee().Rows.Cast(Of DataRow).Single()
        ' awstCompanyNumber comes from the company written above, joined through key 901.
        Assert.Equal({"Erste", "MA1", "10042", "B", "K2"}, {row("Lastname"), row("awstEmployeeNumber"), row("awstCompanyNumber"), row("RadProtArea"), row("RCX")})
        ' DIVERS is kept as MALE.
        Assert.Equal(CInt(gender.MALE), CInt(Exec(d.Conn, "select gender from EmployeePersonDTO")))
    End Sub

    <Fact>
    Public Sub DeleteLocalEmployeeRemovesExactlyOnePerson()
        Dim d As clsDosiCon = NewDosiCon()
        Assert.Equal(0, d.DatabaseEdit())
        Assert.Equal(0, d.WriteCompany(NewCompany("Strahl & Co")))
        Assert.Equal(0, d.WriteEmployee(NewEmployee(1, "Eins")))
        Assert.Equal(0, d.WriteEmployee(NewEmployee(2, "Zwei")))
        ' PersonID is read from the listing because DeleteLocalEmployee needs it together with the
        ' employee and company keys.
        Dim lPersonID As Long = CLng(d.GetTableEmployee().Select("EmployeeKey = 1").Single()("PersonID"))

        Assert.True(d.DeleteLocalEmployee(1, 901, lPersonID))
        Assert.Equal("Zwei", d.GetTableEmployee().Rows.Cast(Of DataRow).Single()("Lastname"))
        ' Each of the four tables drops from two rows to one, so only employee 1's rows were
        ' removed.
        For Each sTable As String In {"EmployeeIdentifier", "EmployeePersonDTO", "EmployeeContextDTO", "EmployeeDTO"}
            Assert.Equal(1, Count(d, sTable))
        Next
    End Sub

    <Fact>
    Public Sub EmployeeDtoTravelsWithItsEnumNames()
        ' This round trip needs no service. Enums travel as their names, and one whose Specified
        ' flag is false, such as jobClassification, is left out of the XML entirely.
        Dim x As New XmlSerializer(GetType(employeeDTO))
        Dim sw As New StringWriter
        x.Serialize(sw, NewEmployee(7, "Xml"))
        Dim doc As New XmlDocument
        doc.LoadXml(sw.ToString)
        ' The child elements are looked up with an empty namespace URI.
        Dim p As XmlElement = doc.DocumentElement("personData", "")
        Assert.Equal("DIVERS", p("gender", "").InnerText)
        Assert.Equal("B", p("radProtArea", "").InnerText)
        Assert.Null(p("jobClassification", ""))
        Assert.Equal("XRAY", doc.DocumentElement("contextData", "")("monitoringReason", "").InnerText)
        ' Reading the XML back sets genderSpecified again, because the element was present.
        Dim back As employeeDTO = CType(x.Deserialize(New StringReader(sw.ToString)), employeeDTO)
        Assert.Equal({gender.DIVERS, radProtArea.B, radiationCodeX.K2}, {CObj(back.personData.gender), back.personData.radProtArea, back.contextData.radiationCodeX})
        Assert.True(back.personData.genderSpecified)
        Assert.False(back.personData.jobClassificationSpecified)

        ' And from the service, over SOAP.
        Dim e As employeeDTO = NewDosiCon().Client.getSingleEmployeeData(New employeeIdentifier With {.employeeKey = 5001})
        Assert.Equal(gender.FEMALE, e.personData.gender)
        Assert.True(e.personData.genderSpecified)
    End Sub

    <Fact>
    Public Sub CanSwitchDosimeterAsksTheServiceForLocallyKnownCompanies()
        Dim d As clsDosiCon = NewDosiCon()
        StoreServiceCompanies(d)
        ' The expected answers follow the service's data: 101 may switch with 102 but not with
        ' 103, and key 999 is unknown and refused.
        Assert.True(d.CanSwitchDosimeter(101, 102))
        Assert.False(d.CanSwitchDosimeter(101, 103))
        Assert.False(d.CanSwitchDosimeter(101, 999))
    End Sub

    <Fact>
    Public Sub DownloadCompanyRefreshesAKnownCompany()
        Dim d As clsDosiCon = NewDosiCon()
        StoreServiceCompanies(d)
        ' Every local company is renamed, so only the company that DownloadCompany refreshes gets
        ' its service name back.
        Exec(d.Conn, "update CompanyDTO set name = @n", "@n", "alt")
        d.DownloadCompany(101)
        ' A key the service does not have must neither throw nor add a row, so GetCompanyID gives
        ' 0 for it.
        d.DownloadCompany(999)
        Assert.Equal("Klinikum Nordstadt", d.GetCompanyName(101))
        Assert.Equal("alt", d.GetCompanyName(102))
        Assert.Equal(0, d.GetCompanyID(999))
    End Sub

    <Fact>
    Public Sub ClearTableAssignedDropsWhatTheServiceNoLongerHasOut()
        Dim d As clsDosiCon = NewDosiCon()
        StoreServiceCompanies(d)
        ' 7008 is available and 7009 returned at the service; 9999 it does not know.
        For Each lKey As Integer In {7008, 7009, 9999}
            ' WriteDosimeterIdentifier returns the local ID that the assignment then points at.
            ' Each key gets one assignment with the same wearing period.
            Dim lID As Integer = d.WriteDosimeterIdentifier(New dosimeterIdentifier With {.dosimeterKey = lKey, .awstDosimeterNumber = "GD" & lKey})
            Assert.Equal(0, d.WriteAssignmentDTO(New assignmentDTO With {.wearingStartDate = #1/1/2026#, .wearingEndDate = #1/31/2026#}, lID))
        Next
        ' Only the dosimeter the service reports as returned is expected to be removed. The key it
        ' does not know stays, as the ordered list shows.
        d.ClearTableAssigned()
        Dim dt As DataTable = EvtaRex.Basics.FillTable(d.Conn, "select I.dosimeterKey from AssignmentDTO A join DosimeterIdentifier I on A.dosimeterId = I.ID order by I.dosimeterKey")
        Assert.Equal({7008L, 9999L}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
        Assert.StartsWith("ClearTableAssigned: ", d.Msg)
    End Sub

    <Fact>
    Public Sub EmptyTablesClearsTheSyncTablesButKeepsTheLogin()
        Dim d As clsDosiCon = NewDosiCon()
        StoreServiceCompanies(d)
        Dim e As employeeDTO = NewEmployee(1, "Eins")
        ' Company 101 exists locally after StoreServiceCompanies, so this write can succeed.
        e.companyId.companyKey = 101
        Assert.Equal(0, d.WriteEmployee(e))
        ' One row is expected to be written. EmptyTables must later reset it to the default value
        ' checked below.
        Assert.Equal(1, d.WriteLastDownUpLoad(0, True))

        Assert.Equal(0, d.EmptyTables())
        For Each sTable As String In {"CompanyIdentifier", "CompanyDTO", "CompanyAddressDTO", "EmployeeIdentifier", "EmployeePersonDTO", "EmployeeContextDTO", "EmployeeDTO"}
            Assert.Equal(0, Count(d, sTable))
        Next
        Assert.Equal(#1/1/2000#, d.GetLastDownUpLoad(0, True))
        ' The login row survives, so the client can still log in after the sync tables are
        ' cleared.
        Assert.Equal(1, Count(d, "DosiConConnection"))
    End Sub

    <Fact>
    Public Sub ConvertOldNuc2NewMapsOldCodes()
        Dim d As clsDosiCon = NewDosiCon()
        ' DownloadNuclides must run first, because it fills the list that ConvertOldNuc2New maps
        ' against.
        Assert.Equal(0, d.DownloadNuclides())
        ' The lower-case old code is mapped to the new name, while a code that is already current
        ' passes through unchanged.
        Assert.Equal("I131", d.ConvertOldNuc2New("j131"))
        Assert.Equal("CS137", d.ConvertOldNuc2New("CS137"))
        ' Unknown, and known to the service but not usable.
        Assert.Equal("NUKLIDGEMISCH", d.ConvertOldNuc2New("XY99"))
        ' Unknown codes and known but unusable ones both fall back to NUKLIDGEMISCH, while an
        ' empty code stays empty.
        Assert.Equal("NUKLIDGEMISCH", d.ConvertOldNuc2New("RA226"))
        Assert.Equal("", d.ConvertOldNuc2New(""))
    End Sub

    <Fact>
    Public Sub BrabezaStoresTheLoginThatClsDosiConReads()
        Dim d As clsDosiCon = NewDosiCon()
        Dim b As New clsBRABEZA
        ' clsBRABEZA is opened on the same catalog as d, so the login it writes is the one
        ' ReadConnectionParameter reads back.
        b.DatabaseOpen(New SqlConnectionStringBuilder(ConnectionString(d.Conn.Database)))
        Assert.True(b.DBConnected)
        b.WriteUserPassword("neu", "geheim")
        d.ReadConnectionParameter()
        Assert.Equal({"neu", "geheim"}, {d.User, d.Password})

        ' Port 1 on loopback with a 3-second timeout makes the open fail quickly. The failure is
        ' expected to be reported through DBConnected and Msg, not thrown.
        b.DatabaseOpen(New SqlConnectionStringBuilder("Data Source=127.0.0.1,1;Initial Catalog=x;User ID=u;Password=x;Connect Timeout=3"))
        Assert.False(b.DBConnected)
        Assert.NotEmpty(b.Msg)
    End Sub

    <Fact>
    Public Sub CreateClientLogsInWithTheMd5OfThePassword()
        Dim d As clsDosiCon = NewDosiCon()
        ' An empty Msg means that building the client raised no message.
        Assert.Equal("", d.Msg)
        Assert.Equal(ServiceUrl.Replace("[1%]", "demo"), d.Client.Url)
        ' The password held in the Basic credential is the hashed value given here, not the plain
        ' password.
        Assert.Equal("fe9d483299598c8a8a7727714d57daa4", d.Client.Credentials.GetCredential(New Uri(d.Client.Url), "Basic").Password)
        Assert.True(d.Client.isServerRunnning())
        ' Each mode replaces [1%] with its own name in lower case. URLType 0, set by NewDosiCon,
        ' gives "demo", as checked above.
        For Each m As clsDosiCon.ClientMode In {clsDosiCon.ClientMode.Test, clsDosiCon.ClientMode.Prod}
            Dim sUrl As String = ServiceUrl
            d.URLType = m
            d.CreateClient(sUrl)
            Assert.Equal(ServiceUrl.Replace("[1%]", m.ToString.ToLower), sUrl)
        Next
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefusedByTheService()
        Dim d As clsDosiCon = NewDosiCon("falsch")
        ' Building the client with a wrong password raises no message. The refusal only shows on
        ' the first call, as a WebException carrying HTTP 401.
        Assert.Equal("", d.Msg)
        Dim ex As WebException = Assert.Throws(Of WebException)(Sub() d.Client.isServerRunnning())
        Assert.Equal(HttpStatusCode.Unauthorized, CType(ex.Response, HttpWebResponse).StatusCode)
    End Sub

End Class
