' Reads and writes a local SQL Server copy of dosimeter, company, employee and measurement data
' over the shared connection m_Conn, and pushes one employee change to a remote service through
' m_Client. Most Get methods build a SELECT that left-joins DTO tables with numbered lookup tables
' (the e-prefixed tables, joined on Nr) and hand it to FillTable, which returns a DataTable.
' ReadEmployeeDTO assembles an employeeDTO from four tables, and UploadEmployeeMonitored builds on
' it to send one flag to the service. Several methods write their own name into m_CurrentMethod,
' and SetMessageError uses that name when it writes error text into m_Msg. Only
' ReadConnectionParameter checks whether m_Conn is closed; the others use the connection as given.
Option Strict On

Imports System.Data.SqlClient
Imports EvtaRex.Basics
Imports NormeNia.DosiCon


Partial Public Class clsDosiCon

    ''' <summary>
    ''' Returns the newest LastSynchronized value of the table whose name is joined into the SQL
    ''' text, so the table must have that column. On any failure it returns the 2000-01-01 default
    ''' rather than raising.
    ''' </summary>
    Public Function GetLastSynchronized(ByVal sTable As String) As Date

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        Dim tDefault As Date = New Date(2000, 1, 1, 0, 0, 0)

        Dim sql As String = "select max(LastSynchronized) from dbo." & sTable

        Dim cmd As New SqlCommand

        cmd.Connection = m_Conn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = sql

        Try
            Dim v = cmd.ExecuteScalar

            ' ExecuteScalar gives Nothing only when no row comes back. On an empty table max()
            ' still returns one row holding DBNull, CDate then throws, and the Catch returns the
            ' default as well.
            If IsNothing(v) Then
                Return tDefault
            End If

            Return CDate(v)

        Catch ex As Exception

            Return tDefault
        End Try

    End Function


    ''' <summary>
    ''' Lists assignments joined with their dosimeter, employee, person, company and upload log,
    ''' leaving out dosimeters recorded in LostDosimeterDTO. A zero company key or dosimeter type
    ''' means that filter is not applied.
    ''' </summary>
    Public Function GetTableAssigned(ByVal lCompanyKey As Int32, ByVal lDosimeterType As Int32) As DataTable

        ' Uploaded joins the log timestamp as style 4 (dd.mm.yy) and style 108 (hh:mi:ss) with the
        ' result name. With SQL Server's default null handling, an assignment with no log or no
        ' result name gets a null Uploaded.
        Dim sql As String = "select D.ID as AvailableRecID, D.DosimeterID, DI.DosimeterKey, A.DosimeterFunction, A.AssignedEmployeeID, EI.EmployeeKey, A.RadiationCodeN, " & _
        "D.DosimeterSpecificationName, DI.awstDosimeterNumber, C.awstCompanyNumber, EI.awstEmployeeNumber, P.Lastname, P.Firstname, P.DateOfBirth, " & _
        "A.WearingStartDate, A.WearingEndDate, DF.Text as WearingPosition, A.Unworn, A.NonLegal, RN.Text as CodeNText, " & _
        "convert(char(8),L.TimeStamp,4)+' '+convert(char(8),L.TimeStamp,108)+' '+ RR.Name as Uploaded " & _
        "from AssignmentDTO A " & _
        "left join AvailableDosimeterDTO D on A.DosimeterID = D.DosimeterID left join DosimeterIdentifier DI on D.DosimeterID = DI.ID " & _
        "left join eDosimeterFunction DF on A.DosimeterFunction = DF.Nr " & _
        "left join eRadiationCodeN RN on A.RadiationCodeN = RN.Nr left join EmployeeIdentifier EI on A.AssignedEmployeeID = EI.ID " & _
        "left join EmployeeDTO E on EI.ID = E.EmployeeID " & _
        "left join EmployeePersonDTO P on E.PersonData = P.ID left join CompanyIdentifier C on C.ID = D.CompanyID " & _
        "left join DosiConLogs L on L.ID = A.LogsID " & _
        "left join eResponseResult RR on RR.Nr = L.BRABEZA_Result " & _
        "where A.DosimeterID not in (select DosimeterID from LostDosimeterDTO)"

        ' These filters test columns of left-joined tables, so rows whose company or dosimeter
        ' join found nothing are dropped once a filter is active.
        If lCompanyKey <> 0 Then
            sql &= " and C.CompanyKey = " & lCompanyKey.ToString
        End If

        If lDosimeterType <> 0 Then
            sql &= " and D.DosimeterType = " & lDosimeterType.ToString
        End If

        sql &= " order by DI.awstDosimeterNumber, P.Lastname, P.Firstname, P.DateOfBirth"

        Return FillTable(m_Conn, sql)

    End Function


    ''' <summary>
    ''' Returns the same column layout as GetTableAssigned, but reads assignment fields from
    ''' AvailableDosimeterDTO itself and reports LastEdit from LastModified instead of an upload
    ''' log. Both filters are always applied here, so a zero argument matches only rows whose key or
    ''' type is 0.
    ''' </summary>
    Public Function GetTableAvailable(ByVal lCompanyKey As Int32, ByVal lDosimeterType As Int32) As DataTable

        Dim sql As String

        sql = "select D.ID as AvailableRecID, D.DosimeterID, DI.DosimeterKey, D.DosimeterFunction, D.AssignedEmployeeID, EI.EmployeeKey, D.RadiationCodeN, " & _
        "D.DosimeterSpecificationName, DI.awstDosimeterNumber, C.awstCompanyNumber, EI.awstEmployeeNumber, P.Lastname, P.Firstname, P.DateOfBirth, " & _
        "D.WearingStartDate, D.WearingEndDate, DF.Text as WearingPosition, D.Unworn, D.NonLegal, " & _
        "RN.Text as CodeNText, convert(char(8),D.LastModified,4)+' '+convert(char(8),D.LastModified,108) as LastEdit " & _
        "from AvailableDosimeterDTO D left join DosimeterIdentifier DI on D.DosimeterID = DI.ID " & _
        "left join eDosimeterFunction DF on D.DosimeterFunction = DF.Nr " & _
        "left join eRadiationCodeN RN on D.RadiationCodeN = RN.Nr left join EmployeeIdentifier EI on D.AssignedEmployeeID = EI.ID " & _
        "left join EmployeeDTO E on EI.ID = E.EmployeeID " & _
        "left join EmployeePersonDTO P on E.PersonData = P.ID left join CompanyIdentifier C on C.ID = D.CompanyID " & _
        "where D.DosimeterID not in (select DosimeterID from LostDosimeterDTO)" & _
        " and C.CompanyKey = " & lCompanyKey.ToString & _
        " and D.DosimeterType = " & lDosimeterType.ToString & _
        " order by DI.awstDosimeterNumber, P.Lastname, P.Firstname, P.DateOfBirth"

        Return FillTable(m_Conn, sql)

    End Function

    ''' <summary>
    ''' Returns one row per available company, ordered by company number.
    ''' </summary>
    Public Function GetTableCompany() As DataTable

        Dim sql As String = "select CI.ID as CompanyID, CI.CompanyKey, CI.awstCompanyNumber, CD.Name, CD.CompanyActive, " & _
        "CC.Name +  case when CC.Text is Null then '' else ' - ' + CC.Text end as Category, CD.PhoneNumber, CD.FaxNumber from CompanyIdentifier CI " & _
        "left join CompanyDTO CD on CI.ID = CD.CompanyID " & _
        "left join eCompanyClassification2 CC on CC.Nr = CD.CompanyClassification2 " & _
        "where CD.Available = 1 order by CI.awstCompanyNumber"

        ' Aktive is a correlated count of the company's employee records whose person is currently
        ' monitored. Category is the classification name alone, or "name - text" when a text
        ' exists.
        Dim sql2 As String = "select CI.ID as CompanyID, CI.CompanyKey, CI.awstCompanyNumber, CD.Name, " & _
                            "(select count(ED.PersonData) from EmployeeDTO ED left join EmployeePersonDTO EP on ED.personData = EP.ID " & _
                            "where ED.companyId = CI.ID and EP.currentlyMonitored = 1) as Aktive, " & _
                            "CC.Name +  case when CC.Text is Null then '' else ' - ' + CC.Text end as Category, CD.PhoneNumber, CD.FaxNumber, CD.CompanyActive from CompanyIdentifier CI " & _
                            "left join CompanyDTO CD on CI.ID = CD.CompanyID " & _
                            "left join eCompanyClassification2 CC on CC.Nr = CD.CompanyClassification2 " & _
                            "where CD.Available = 1 order by CI.awstCompanyNumber"

        Return FillTable(m_Conn, sql2)

    End Function

    ''' <summary>
    ''' The company condition sits in the ON clause of the right join, so every address type yields
    ''' a row even when the company has no address of that type. Example: with three address types
    ''' and one stored address, three rows return, two of them with null address columns.
    ''' </summary>
    Public Function GetTableCompanyAddresses(ByVal lCompanyID As Int32) As DataTable

        Dim sql As String = "select A.ID, A.CompanyID, T.Nr as AddressType, A.Country, T.Text as TypeName, " & _
            "A.NameLine1, A.NameLine2, A.NameLine3, A.AdditionalLine, A.PostalCode, A.City, A.POBox, A.Street, A.HouseNumber, " & _
            "C.Name as CountryShort from CompanyAddressDTO A" & _
            " right join eAddressType T on A.AddressType = T.Nr and A.CompanyID = " & lCompanyID.ToString & _
            " left join eCountry C on A.Country = C.Nr" & _
            " order by T.Nr"

        Return FillTable(m_Conn, sql)

    End Function


    ''' <summary>
    ''' Lists persons with their employee, context, company and lookup names, starting from
    ''' EmployeePersonDTO. Each condition is appended after whatever AddWhereAnd returns for the
    ''' statement built so far.
    ''' </summary>
    Public Function GetTableEmployee(Optional ByVal bIncludeInactiv As Boolean = False, Optional ByVal lCompanyID As Int32 = 0) As DataTable

        Dim sql As String = "select P.ID as PersonID, I.EmployeeKey, D.EmployeeID, D.PersonData, B.CompanyKey, D.CompanyID, C.ID as ContextID, " & _
             "D.IsModified, C.MonitoringReason, P.JobClassification2, " & _
            "C.RadiationCodeE, C.RadiationCodeN, C.RadiationCodeX, P.IRISID, P.Lastname, P.Firstname, " & _
            "P.DateOfBirth, P.Nationalitaet1, P.ssrNummer, B.awstCompanyNumber, I.awstEmployeeNumber, " & _
            "P.CurrentlyMonitored, P.AssignOnShipment, " & _
            "ePA.Name as RadProtArea, eJC.Name as JobClassification, eRE.Name as RCE, eRN.Name as RCN, eRX.Name as RCX, " & _
            "C.Reactor, C.OpenSubstance, C.nuclide1 as Nuklid1, C.nuclide2 as Nuklid2, C.nuclide3 as Nuklid3 from EmployeePersonDTO P " & _
            "left join EmployeeDTO D on P.ID = D.PersonData " & _
            "left join EmployeeContextDTO C on D.ContextData = C.ID " & _
            "left join EmployeeIdentifier I on I.ID = D.EmployeeID " & _
            "left join CompanyIdentifier B on D.CompanyID = B.ID " & _
            "left join eJobClassification2 eJC on P.JobClassification2 = eJC.Nr " & _
            "left join eRadProtArea ePA on P.RadProtArea = ePA.Nr " & _
            "left join eRadiationCodeE eRE on C.RadiationCodeE = eRE.Nr " & _
            "left join eRadiationCodeN eRN on C.RadiationCodeN = eRN.Nr " & _
            "left join eRadiationCodeX eRX on C.RadiationCodeX = eRX.Nr"

        ' By default only currently monitored persons are returned; pass True to include the
        ' others.
        If bIncludeInactiv = False Then sql &= AddWhereAnd(sql) & " P.CurrentlyMonitored = 1"

        ' A zero or negative company ID means all companies.
        If lCompanyID > 0 Then sql &= AddWhereAnd(sql) & " D.CompanyID = " & lCompanyID.ToString

        ' This condition is always added. A person without an EmployeeDTO row has a null
        ' D.CompanyID, the IN test is then not true, and that person is dropped despite the left
        ' joins.
        sql &= AddWhereAnd(sql) & " D.CompanyID in (select companyID from CompanyDTO where Available = 1)"

        sql &= " order by P.Lastname, P.Firstname, P.DateOfBirth, B.awstCompanyNumber, I.awstEmployeeNumber"

        Return FillTable(m_Conn, sql)

    End Function

    ''' <summary>
    ''' Returns a company's measurement results whose wearing start date lies between tVon and tBis;
    ''' BETWEEN includes both ends. Each row carries formatted dose values, joined remarks and a
    ''' flag for the newest result of its dosimeter.
    ''' </summary>
    Public Function GetTableResults(ByVal lCompanyID As Int32, ByVal tVon As Date, ByVal tBis As Date, Optional ByVal lEmployeeID As Int32 = 0) As DataTable

        Dim sql As String

        Dim s As String = "(R.WearingStartDate between " & CDate2SQL(tVon, False) & " and " & CDate2SQL(tBis, False) & ")"

        ' Each dose value is divided by 1000 and shown with three decimals as text, or '-' when
        ' the dose row is missing. Example: a stored value of 1234 is shown as 1.234.
        sql = "select R.ID as ResultRecID, R.ResultSheetNumber as IDSheetNumber, R.DosimeterSpecificationName, " & _
                            "R.awstDosimeterNumber, R.awstEmployee, R.Lastname, " & _
                            "R.FirstName, P.DateOfBirth, R.WearingStartDate, R.WearingEndDate, R.SubstituteResult, R.NonLegal, R.UnWorn, " & _
                            "case when DG.Value is Null then '-' else cast(convert(decimal(10,3),(cast(DG.Value as decimal(10,0)) / 1000)) as varchar(6)) end as GValue, " & _
                            "DG.Legal as GLegal, " & _
                            "case when DN.Value is Null then '-' else cast(convert(decimal(10,3),(cast(DN.Value as decimal(10,0)) / 1000)) as varchar(6)) end as NValue, " & _
                            "DN.Legal as NLegal, " & _
                            "case when DB.Value is Null then '-' else cast(convert(decimal(10,3),(cast(DB.Value as decimal(10,0)) / 1000)) as varchar(6)) end as BValue, " & _
                            "DB.Legal as BLegal,"

        ' FOR XML PATH('') joins ", name" for each remark in remark-number order. Starting the
        ' substring at character 2 removes the first comma, so the text begins with the space that
        ' followed it and is cut at 1000 characters.
        sql &= " substring((SELECT  ', ' + RTrim(convert(char(50),FD.Name)) AS [text()] from MeasurementRemarks F " & _
                            "left join eMeasurementRemark FD on F.Value = FD.Nr " & _
                            "where F.MeasurementResultID = R.ID and F.Value Is Not Null order by F.Value FOR XML PATH('')),2,1000) as Remarks, " & _
                 "case when R.ID = (select max(ID) from MeasurementResultDTO where DosimeterID = R.DosimeterID) then 1 else 0 end as Aktuell " & _
                 "from MeasurementResultDTO R"

        sql &= " left join DosimeterIdentifier DI on R.DosimeterID = DI.ID left join ShippedDosimeterDTO S on DI.ID = S.DosimeterID"

        ' EmployeeDTO is matched on both employee and company, so person data comes from the
        ' employee record that belongs to the result's company.
        sql &= " left join EmployeeIdentifier EI on R.EmployeeID = EI.ID left join EmployeeDTO E on EI.ID = E.EmployeeID and R.CompanyIdentifier = E.CompanyID" & _
                 " left join EmployeePersonDTO P on E.PersonData = P.ID"

        sql &= " left join DoseValueDTO DG on R.X_Gamma_Dose = DG.ID" & _
         " left join DoseValueDTO DN on R.Neutron_Dose = DN.ID" & _
         " left join DoseValueDTO DB on R.Beta_Dose = DB.ID"

        sql &= " where R.CompanyIdentifier = " & lCompanyID.ToString & " and " & s

        ' lEmployeeID is compared with the person record ID (P.ID), not with the employee
        ' identifier.
        If lEmployeeID > 0 Then sql &= " and P.ID = " & lEmployeeID.ToString

        sql &= " order by R.ResultIdentifier"

        Dim x As DataTable

        x = FillTable(m_Conn, sql)

        Return x

    End Function


    ''' <summary>
    ''' Inserts an EmployeeDTO row with no context, isModified and logsId set to 0, and the current
    ''' time as lastSynchronized. It then returns the new row's ID by looking it up with the same
    ''' three IDs. On an exception it returns -1.
    ''' </summary>
    Public Function InsertEmployeeDTO(ByVal ed As employeeDTO, ByVal lLocalEmployeeID As Int32, ByVal lLocalCompanyID As Int32, ByVal lLocalEmployeePersonDTOID As Int32) As Int32

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        Dim sql As String
        Dim sError As String

        Try

            ' m_Msg collects a running log of this call: the method name, the SQL and any
            ' execution error.
            m_Msg = "InsertEmployeeDTO"

            sql = "insert into dbo.EmployeeDTO (employeeId, companyId, personData, contextData, lastModified, isModified, logsId, lastSynchronized) values (" & _
            lLocalEmployeeID.ToString & ", " & _
            lLocalCompanyID.ToString & ", " & _
            lLocalEmployeePersonDTOID.ToString & ", " & _
            "Null, " & _
            CDate2SQL(ed.lastModified, True) & ", 0, 0, " & _
             CDate2SQL(Now, True) & ")"

            m_Msg &= vbNewLine & sql

            sError = ""
            ' A -1 from ExecuteQuery only adds the error text to m_Msg. The lookup still runs, so
            ' the return value depends on whether a matching row exists.
            If ExecuteQuery(m_Conn, sql, sError) = -1 Then
                m_Msg &= vbNewLine & sError
            End If

            Return GetEmployeeDTOID(lLocalEmployeeID, lLocalCompanyID, lLocalEmployeePersonDTOID)

        Catch ex As Exception
            sql = ex.Message & vbNewLine & "employeeId " & lLocalEmployeeID.ToString & ", companyId " & lLocalCompanyID.ToString & ", personData " & lLocalEmployeePersonDTOID.ToString & ", contextData Null"
            m_Msg &= vbNewLine & sql

            ' SetMessageError replaces the log gathered above with the method name and this error
            ' text.
            SetMessageError(sql)

            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Loads the service user, password and URL type from the first DosiConConnection row by ID
    ''' into m_User, m_Password and m_URLType. It returns at once when m_Conn is closed.
    ''' </summary>
    Public Sub ReadConnectionParameter()

        Dim sql As String
        Dim oDR As DataRow
        Dim oDS As System.Data.DataSet
        Dim oDA As SqlDataAdapter

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        If m_Conn.State = ConnectionState.Closed Then Exit Sub

        ' Abfrage

        sql = "select top 1 * from dbo.DosiConConnection order by ID"

        oDA = New SqlDataAdapter(sql, m_Conn)
        oDS = New System.Data.DataSet
        oDA.Fill(oDS)

        ' When the table is empty, a default row with empty credentials and production mode is
        ' inserted. oDS was filled before the insert, so this call leaves the member fields
        ' unchanged, and the next call reads the new row.
        If oDS.Tables(0).Rows.Count = 0 Then
            ' Default?
            sql = "insert into dbo.DosiConConnection (Username, Password, URLType) values ('','', " & CInt(ClientMode.Prod).ToString & ")"

            ExecuteScalar(m_Conn, sql, False)

        End If

        If oDS.Tables(0).Rows.Count = 1 Then
            oDR = oDS.Tables(0).Rows(0)

            m_User = CNull2Str(oDR("Username"))
            m_Password = CNull2Str(oDR("Password"))
            m_URLType = CType(CNull2Int32(oDR("URLType")), ClientMode)

        End If


        oDS.Dispose()
        oDA.Dispose()

    End Sub

    ''' <summary>
    ''' Maps the employee and company keys to local IDs, then fills an employeeDTO from EmployeeDTO,
    ''' EmployeeIdentifier, CompanyIdentifier, EmployeePersonDTO and EmployeeContextDTO. It returns
    ''' Nothing when either ID is below 1 or any of the first four rows is missing. A missing
    ''' context row still returns the DTO, with an empty contextData.
    ''' </summary>
    Public Function ReadEmployeeDTO(ByVal lEmployeeKey As Int32, ByVal lCompanyKey As Int32) As employeeDTO

        Dim lCompanyID As Int32 = 0
        Dim lEmployeeID As Int32 = 0
        Dim lEmployeePersonDTOID As Int32 = 0

        Dim sql As String
        Dim oDREmployeID As DataRow = Nothing
        Dim oDRGeneral As DataRow = Nothing

        Dim oMyEmployeeDTO As New employeeDTO

        lCompanyID = GetCompanyID(lCompanyKey)
        lEmployeeID = GetEmployeeID(lEmployeeKey)

        If lCompanyID < 1 Or lEmployeeID < 1 Then Return Nothing

        ' EmployeeDTO
        sql = "select * from dbo.EmployeeDTO where EmployeeID = " & lEmployeeID.ToString & " and CompanyID = " & lCompanyID.ToString

        oDRGeneral = GetDataRow(m_Conn, sql)

        If IsNothing(oDRGeneral) Then Return Nothing

        ' EmployeeIdentifier

        oMyEmployeeDTO.employeeId = New employeeIdentifier

        sql = "select * from dbo.EmployeeIdentifier where ID = " & lEmployeeID.ToString

        oDREmployeID = GetDataRow(m_Conn, sql)

        If IsNothing(oDREmployeID) Then Return Nothing

        With oMyEmployeeDTO.employeeId

            .employeeKey = CNull2Int32(oDREmployeID("employeeKey"))
            .awstEmployeeNumber = CNull2Str(oDREmployeID("awstEmployeeNumber"))

        End With

        ' CompanyIdentifier

        oMyEmployeeDTO.companyId = New companyIdentifier

        sql = "select * from dbo.CompanyIdentifier where ID = " & lCompanyID.ToString

        ' oDREmployeID is reused for each table's row. oDRGeneral keeps the EmployeeDTO row for
        ' the personData and contextData lookups.
        oDREmployeID = GetDataRow(m_Conn, sql)

        If IsNothing(oDREmployeID) Then Return Nothing

        With oMyEmployeeDTO.companyId

            .companyKey = CNull2Int32(oDREmployeID("companyKey"))
            .awstCompanyNumber = CNull2Str(oDREmployeID("awstCompanyNumber"))

        End With

        ' EmployeePersonDTO

        oMyEmployeeDTO.personData = New employeePersonDTO

        sql = "select * from dbo.EmployeePersonDTO where ID = " & CNull2Int32(oDRGeneral("personData")).ToString

        oDREmployeID = GetDataRow(m_Conn, sql)

        If IsNothing(oDREmployeID) Then Return Nothing

        With oMyEmployeeDTO.personData

            .assignOnShipment = CNull2Boolean(oDREmployeID("assignOnShipment"))
            .awstPersonId = CNull2Str(oDREmployeID("awstPersonId"))
            .companyDivison = CNull2Str(oDREmployeID("companyDivison"))
            .currentlyMonitored = CNull2Boolean(oDREmployeID("currentlyMonitored"))
            .dateOfBirth = CNull2Date(oDREmployeID("dateOfBirth"))
            ' The date of birth and gender are always marked as specified, even when the column
            ' was null and the conversion helper supplied its own value.
            .dateOfBirthSpecified = True
            .degree = CNull2Str(oDREmployeID("degree"))
            .extPersonNumber = CNull2Str(oDREmployeID("extPersonNumber"))
            .firstName = CNull2Str(oDREmployeID("firstName"))
            .gender = CType(CNull2Int32(oDREmployeID("gender")), gender)
            ' DIVERS is replaced by MALE before the DTO is returned.
            If .gender = gender.DIVERS Then .gender = gender.MALE
            .genderSpecified = True
            .jobClassification = CType(CNull2Int32(oDREmployeID("jobClassification2")), jobClassification)
            ' The Specified flag is True only when the jobClassification2 column is not DBNull;
            ' the same pattern is used for the radiation codes below.
            .jobClassificationSpecified = CBool(IIf(IsDBNull(oDREmployeID("jobClassification2")), False, True))
            .lastName = CNull2Str(oDREmployeID("lastName"))
            .nameOfBirth = CNull2Str(oDREmployeID("nameOfBirth"))
            .placeOfBirth = CNull2Str(oDREmployeID("placeOfBirth"))
            .radiationPassportNo = CNull2Str(oDREmployeID("radiationPassportNo"))

            .ssrNummer = CNull2Str(oDREmployeID("ssrNummer"))
            .nationalitaet1 = CNull2Str(oDREmployeID("Nationalitaet1"))
            .nationalitaet2 = CNull2Str(oDREmployeID("Nationalitaet2"))
            .radProtArea = CType(CNull2Int32(oDREmployeID("RadProtArea")), radProtArea)

        End With

        ' EmployeeContextDTO

        oMyEmployeeDTO.contextData = New employeeContextDTO

        sql = "select * from dbo.EmployeeContextDTO where ID = " & CNull2Int32(oDRGeneral("contextData")).ToString

        oDREmployeID = GetDataRow(m_Conn, sql)

        If IsNothing(oDREmployeID) Then Return oMyEmployeeDTO

        With oMyEmployeeDTO.contextData

            .monitoringReason = CType(CNull2Int32(oDREmployeID("monitoringReason")), monitoringReason)
            .openSubstance = CNull2Boolean(oDREmployeID("openSubstance"))
            .radiationCodeE = CType(CNull2Int32(oDREmployeID("radiationCodeE")), radiationCodeE)
            .radiationCodeESpecified = CBool(IIf(IsDBNull(oDREmployeID("radiationCodeE")), False, True))
            .radiationCodeN = CType(CNull2Int32(oDREmployeID("radiationCodeN")), radiationCodeN)
            ' The column name differs in case from the one read on the line above. DataRow lookup
            ' falls back to a case-insensitive match, so both refer to the same column.
            .radiationCodeNSpecified = CBool(IIf(IsDBNull(oDREmployeID("radiationCoden")), False, True))
            .radiationCodeX = CType(CNull2Int32(oDREmployeID("radiationCodeX")), radiationCodeX)
            .radiationCodeXSpecified = CBool(IIf(IsDBNull(oDREmployeID("radiationCodex")), False, True))
            .reactor = CNull2Boolean(oDREmployeID("reactor"))
            .nuclide1 = CNull2Str(oDREmployeID("nuclide1"))
            ' Each nuclide string is read and then passed through ConvertOldNuc2New before it is
            ' stored in the DTO.
            .nuclide1 = ConvertOldNuc2New(.nuclide1)
            .nuclide2 = CNull2Str(oDREmployeID("nuclide2"))
            .nuclide2 = ConvertOldNuc2New(.nuclide2)
            .nuclide3 = CNull2Str(oDREmployeID("nuclide3"))
            .nuclide3 = ConvertOldNuc2New(.nuclide3)


        End With

        Return oMyEmployeeDTO

    End Function

    ''' <summary>
    ''' Adds an @-prefixed parameter for sField. It binds DBNull when the value is Nothing or
    ''' bIsSpecified is False, and the value itself otherwise.
    ''' </summary>
    Private Sub SetCmdParameter(ByRef oCmd As SqlClient.SqlCommand, ByVal sField As String, ByVal oValue As Object, Optional ByVal bIsSpecified As Boolean = True)
        If IsNothing(oValue) Or bIsSpecified = False Then
            oCmd.Parameters.AddWithValue("@" & sField, DBNull.Value)
        Else
            oCmd.Parameters.AddWithValue("@" & sField, oValue)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites m_Msg rather than appending, using the method name last stored in
    ''' m_CurrentMethod.
    ''' </summary>
    Private Sub SetMessageError(ByVal sMsg As String)
        m_Msg = m_CurrentMethod & " > Fehler > " & sMsg
    End Sub

    ''' <summary>
    ''' Updates one EmployeeDTO row's context and lastModified and stamps lastSynchronized with the
    ''' server clock. It returns 0 on success and -1 after recording the error.
    ''' </summary>
    Public Function UpdateEmployeeDTO(ByVal ed As employeeDTO, ByVal lLocalEmployeeDTOID As Int32, ByVal lLocalEmployeeContextDTOID As Int32) As Int32

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        Dim oCmd As New SqlClient.SqlCommand
        Dim sql As String

        oCmd.CommandType = CommandType.Text

        Try

            sql = "update dbo.EmployeeDTO set contextData = @contextData, lastModified = @lastModified, " & _
                                       "lastSynchronized = GetDate() where ID = " & lLocalEmployeeDTOID.ToString

            oCmd.Connection = m_Conn

            oCmd.CommandText = sql

            ' A context ID of zero or less is stored as NULL, which detaches the employee from any
            ' context row.
            oCmd.Parameters.AddWithValue("@contextData", IIf(lLocalEmployeeContextDTOID <= 0, DBNull.Value, lLocalEmployeeContextDTOID))
            SetCmdParameter(oCmd, "lastModified", ed.lastModified, True)
            SetCmdParameter(oCmd, "lastSynchronized", Now, True)

            oCmd.ExecuteNonQuery()

            Return 0

        Catch ex As Exception
            ' The message text current at this point is embedded in the new error text.
            SetMessageError(m_Msg & ": " & ex.Message)

            Return -1

        Finally

            ' The command is disposed on every path; m_Conn stays open for the other methods.
            oCmd.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the employee from the local tables, sets currentlyMonitored and lastModified, and
    ''' sends the result to the service. It returns True only when the service answers SUCCESS. The
    ''' local tables are not changed here.
    ''' </summary>
    Public Function UploadEmployeeMonitored(ByVal lEmployeeKey As Int32, ByVal lCompanyKey As Int32, ByVal bIsMonitored As Boolean) As Boolean

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        Dim oEDTO As employeeDTO
        Dim oRes As employeeUpdateResponse

        oEDTO = ReadEmployeeDTO(lEmployeeKey, lCompanyKey)
        ' ReadEmployeeDTO gives Nothing when any required row is missing, and then nothing is
        ' sent.
        If IsNothing(oEDTO) Then Return False
        oEDTO.personData.currentlyMonitored = bIsMonitored
        oEDTO.lastModified = Now

        Try

            ' Exceptions from the service call are caught and reported only as False, without
            ' writing to m_Msg.
            oRes = m_Client.updateSingleEmployeeData(oEDTO)

            If oRes.result = responseResult.SUCCESS Then
                Return True
            End If

            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
