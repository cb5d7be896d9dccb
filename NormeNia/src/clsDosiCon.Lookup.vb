' Synchronises the local DTO tables with the remote DosiCon client, and translates between local
' row IDs, service keys and records held in a separate IRIS database. DownloadResults pages
' through remote measurement results, stores the ones not yet held locally, records the download
' time and then links the stored results to employees. Most other methods run one query on m_Conn
' (or on a passed IRIS connection) through GetDataRow or ExecuteScalar and return an ID, a string
' or a filled DTO. The identifier builders are reused by the assignment, availability and IRIS
' builders. Missing rows give Nothing, "" or a fixed default date rather than an exception.
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel

Imports EvtaRex.Basics
Imports NormeNia.DosiCon


Partial Public Class clsDosiCon

#Region " public methods "

  ''' <summary>
  ''' Returns 0 when paging ends and -1 as soon as one result cannot be written. lCount is reset and
  ''' then counts only results whose WriteResultDTO call returned 0. tLastSynch is passed unchanged
  ''' to every page request, while lMax carries the paging key from one page to the next.
  ''' </summary>
  Public Function DownloadResults(ByRef lCount As Integer, ByRef tLastSynch As Date) As Integer
    Dim bAvailable As Boolean = False
    Dim iDotNo As Integer = 1
    Dim lPercent As Integer
    Dim lResultIdentifier As Integer = 0
    Dim lLocalResultID As Integer = 0
    ' Starts at 0 for the first page and afterwards holds the maxKey of the previous page.
    Dim lMax As Long

    Dim lHit As Integer
    Dim oResults As DosiCon.measurementResultList
    Dim tLastDose As Date
    Dim sQuery As String
    Dim sCheck As String
    Dim dtStoredResults As DataTable = New DataTable
    Dim foundRow As DataRow
    Dim i As Integer

    ' Already stored identifiers are loaded once, before paging, so each incoming result can be
    ' checked in memory instead of by a query per row.
    sQuery = "select distinct resultIdentifier from dbo.MeasurementResultDTO order by resultIdentifier"
    dtStoredResults = FillTable(m_Conn, sQuery)
    ' Rows.Find only works once a primary key is set, so this must come before the loop.
    dtStoredResults.PrimaryKey = New DataColumn() {dtStoredResults.Columns("resultIdentifier")}

    lCount = 0
    Do
      oResults = Client.getResultList(tLastSynch, lMax)
      ' An empty page ends paging, but the download timestamp and the employee linking below still
      ' run.
      If IsNothing(oResults.dataList) Then Exit Do
      If (oResults.moreDataAvailable) Then
        tLastDose = oResults.dataList(0).shippingDate
        RaiseEvent LastSync(tLastDose)
      End If
      bAvailable = False
      sCheck = ""
      ' Builds a list such as "17,18,19" for the batch check below.
      For i = 0 To oResults.dataList.GetUpperBound(0)
        sCheck = AddComma(sCheck) & oResults.dataList(i).resultIdentifier.ToString
      Next
      If Len(sCheck) > 0 Then
        sQuery = "select count(ID) from measurementResultDTO where resultIdentifier in (" & sCheck & ")"
        lHit = ExecuteScalar2Int32(m_Conn, sQuery, False)
        ' If the stored count equals the page size (3 for the list above), the whole page is
        ' already stored and the per-row loop is skipped; any other count falls through to the
        ' per-row check, which still skips stored rows.
        If lHit = oResults.dataList.GetUpperBound(0) + 1 Then
          bAvailable = True
        End If
      End If

      If bAvailable = False Then
        For i = 0 To oResults.dataList.GetUpperBound(0)
          lPercent = GetPercentByRow(i, oResults.dataList.GetUpperBound(0))
          RaiseEvent Progress(lPercent)
          ' Lets the UI process the Progress event between rows, because this loop runs on the
          ' caller's thread.
          System.Windows.Forms.Application.DoEvents()
          bAvailable = False
          lResultIdentifier = oResults.dataList(i).resultIdentifier
          ' Looks up the snapshot taken before paging; rows written during this call are not added
          ' to it.
          foundRow = dtStoredResults.Rows.Find(New Object() {lResultIdentifier})
          If Not (foundRow Is Nothing) Then
            bAvailable = True
          End If
          If bAvailable = False Then
            ' On failure the partially written result is removed with the local ID set by the
            ' write, and the remaining pages are abandoned.
            lHit = WriteResultDTO(oResults.dataList(i), lLocalResultID)
            If lHit < 0 Then
              lHit = DeleteResultDTO(lLocalResultID)
              Return -1
            End If
            ' A positive return neither counts nor aborts the download.
            If lHit = 0 Then lCount = lCount + 1
          End If
        Next
      End If

      lMax = oResults.maxKey
      iDotNo = iDotNo + 1
    Loop Until Not oResults.moreDataAvailable

    ' Stored with action 2 and the download flag, the same pair that GetLastDownUpLoad reads back.
    lHit = WriteLastDownUpLoad(2, True)
    ' Links results that carry an employee number but no EmployeeId. With the left join, unmatched
    ' rows are set to null again and stay eligible on the next run.
    sQuery = "update dbo.MeasurementResultDTO set EmployeeId = E.ID " &
             "from dbo.MeasurementResultDTO  M " &
             "left join dbo.EmployeeIdentifier E on E.awstEmployeeNumber = M.awstEmployee " &
             "where Len(M.awstEmployee) > 0 And M.employeeId Is null"
    lHit = EvtaRex.Basics.ExecuteQuery(m_Conn, sQuery)
    Return 0
  End Function

  ''' <summary>
  ''' Runs the deletes one after another on a single command with no transaction, so a failure stops
  ''' at that statement, keeps the earlier deletes, stores the message in m_Msg and returns -1.
  ''' </summary>
  Public Function EmptyTables() As Integer
    Dim cm As New SqlClient.SqlCommand
    With cm
      .CommandType = CommandType.Text
      .Connection = m_Conn
    End With
    Try
      cm.CommandText = "delete from AvailableDosimeterDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from CompanyDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from CompanyAddressDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeeCreateDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeeDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeePersonCreateDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeePersonDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from MeasurementRemarks"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from MeasurementResultDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from ShippedDosimeterDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from CompanyIdentifier"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from DoseValueDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeeContextCreateDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeeContextDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from LostDosimeterDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from AssignmentDTO"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from ResponseMessageLogs"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from DosiConLogs"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from DosimeterIdentifier"
      cm.ExecuteNonQuery()
      cm.CommandText = "delete from EmployeeIdentifier"
      cm.ExecuteNonQuery()

      ' Nulled timestamps make GetLastDownUpLoad fall back to its default date, because CDate on
      ' DBNull throws and is caught there.
      cm.CommandText = "update DosiConDownUpLoad set LastDownload = Null, LastUpload = Null"
      cm.ExecuteNonQuery()

      EmptyTables = 0

    Catch ex As Exception
      m_Msg = ex.Message
      EmptyTables = -1
    End Try
  End Function


  ''' <summary>
  ''' Returns Nothing when the dosimeter has no assignment row. A null or zero AssignedEmployeeID
  ''' leaves assignedEmployeeId unset rather than sending an empty identifier.
  ''' </summary>
  Public Function GetAssignmentDTO(ByVal lDosimeterID As Integer) As DosiCon.assignmentDTO
    Dim lEmployeeID As Integer = 0
    Dim sQuery As String
    GetAssignmentDTO = New DosiCon.assignmentDTO
    sQuery = "select * from AssignmentDTO where DosimeterID = " & lDosimeterID.ToString
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return Nothing
    lEmployeeID = CNull2Int32(row.Item("AssignedEmployeeID"))
    With GetAssignmentDTO
      .dosimeterId = GetDosimeterIdentifier(lDosimeterID)
      If lEmployeeID <> 0 Then .assignedEmployeeId = GetEmployeeIdentifier(lEmployeeID)
      .wearingStartDate = CNull2Date(row.Item("WearingStartDate"))
      .wearingEndDate = CNull2Date(row.Item("WearingendDate"))
      .nonLegal = CNull2Boolean(row.Item("NonLegal"))
      .unworn = CNull2Boolean(row.Item("Unworn"))
      .dosimeterFunction = CNull2Int32(row.Item("DosimeterFunction"))   ' implicit cast to Enum
      ' The Specified flag follows the XmlSerializer convention, so a null column leaves
      ' radiationCodeN out of the message instead of sending the enum default.
      If IsDBNull(row.Item("RadiationCodeN")) Then
        .radiationCodeNSpecified = False
      Else
        .radiationCodeNSpecified = True
        .radiationCodeN = CNull2Int32(row.Item("RadiationCodeN"))       ' implicit cast to Enum
      End If
    End With
  End Function

  ''' <summary>
  ''' Same mapping as GetAssignmentDTO, but read from AvailableDosimeterDTO; returns Nothing when no
  ''' row matches.
  ''' </summary>
  Public Function GetAvailableDosimeterDTO(ByVal lDosimeterID As Integer) As DosiCon.availableDosimeterDTO
    Dim lLocalEmployeeID As Integer
    Dim sQuery As String

    GetAvailableDosimeterDTO = New DosiCon.availableDosimeterDTO

    sQuery = "select * from AvailableDosimeterDTO where DosimeterID = " & lDosimeterID.ToString
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return Nothing

    lLocalEmployeeID = CNull2Int32(row.Item("AssignedEmployeeID"))
    With GetAvailableDosimeterDTO
      .dosimeterId = GetDosimeterIdentifier(lDosimeterID)
      If lLocalEmployeeID <> 0 Then .assignedEmployeeId = GetEmployeeIdentifier(lLocalEmployeeID)
      .wearingStartDate = CNull2Date(row.Item("WearingStartDate"))
      .wearingEndDate = CNull2Date(row.Item("WearingendDate"))
      .nonLegal = CNull2Boolean(row.Item("NonLegal"))
      .unworn = CNull2Boolean(row.Item("Unworn"))
      .dosimeterFunction = CNull2Int32(row.Item("DosimeterFunction")) 'implicit cast to Enum
      If IsDBNull(row.Item("RadiationCodeN")) Then
        .radiationCodeNSpecified = False
      Else
        .radiationCodeNSpecified = True
        .radiationCodeN = CNull2Int32(row.Item("RadiationCodeN")) 'implicit cast to Enum
      End If
    End With
  End Function


  ''' <summary>
  ''' Same query as GetDosimeterID, but it takes an Integer key and also records the method name in
  ''' m_CurrentMethod.
  ''' </summary>
  Public Function GetAvailableDosimeterID(ByVal lDosimeterKey As Integer) As Integer
    Dim lLocalDosimeterID As Integer
    Dim sQuery As String
    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name
    sQuery = "select ID from dbo.DosimeterIdentifier where dosimeterKey = " & lDosimeterKey.ToString
    lLocalDosimeterID = ExecuteScalar(m_Conn, sQuery, False)
    GetAvailableDosimeterID = lLocalDosimeterID

  End Function

  ''' <summary>
  ''' Inverse of GetCompanyKey: it maps a service company key to the local CompanyIdentifier row ID.
  ''' </summary>
  Public Function GetCompanyID(ByVal lCompanyKey As Integer) As Integer
    Dim lLocalCompanyID As Integer
    Dim sQuery As String
    sQuery = "select ID from dbo.CompanyIdentifier where companyKey = " & lCompanyKey.ToString
    lLocalCompanyID = ExecuteScalar(m_Conn, sQuery, False)
    GetCompanyID = lLocalCompanyID
  End Function

  Public Function GetCompanyKey(ByVal lCompanyID As Integer) As Integer
    Dim lCompanyKey As Integer
    Dim sQuery As String
    sQuery = "select companyKey from dbo.CompanyIdentifier where ID = " & lCompanyID.ToString
    lCompanyKey = ExecuteScalar(m_Conn, sQuery, False)
    GetCompanyKey = lCompanyKey
  End Function

  ''' <summary>
  ''' Resolves the key to the local company ID inside the query and returns "" when no company row
  ''' exists.
  ''' </summary>
  Public Function GetCompanyName(ByVal lCompanyKey As Integer) As String
    Dim sQuery As String
    sQuery = "select name from CompanyDTO where companyID = " &
            "(select ID from dbo.CompanyIdentifier where companyKey = " & lCompanyKey.ToString & ")"
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return ""
    Return CNull2Str(row.Item("name"))
  End Function

  Public Function GetCompanyNumber(ByVal lCompanyKey As Integer) As String
    Dim sQuery As String
    sQuery = "select awstCompanyNumber from dbo.CompanyIdentifier where companyKey = " & lCompanyKey.ToString
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return ""
    Return CNull2Str(row.Item("awstCompanyNumber"))
  End Function

  ''' <summary>
  ''' The table name is bracket-quoted with any "]" doubled, so "GSFEnergie" becomes [GSFEnergie].
  ''' Runs on the given IRIS connection, not on m_Conn.
  ''' </summary>
  Public Function GetDosiConID2IRISID(ByVal cnIRIS As SqlClient.SqlConnection, ByVal sTable As String, ByVal lCode As Long) As Integer
    Dim sQuery As String
    sQuery = "select DosiConID from dbo.[" & Replace(sTable, "]", "]]") & "] where Code = " & lCode.ToString
    GetDosiConID2IRISID = ExecuteScalar(cnIRIS, sQuery, False)

  End Function

  Public Function GetDosiConID2JobID(ByVal cnIRIS As SqlClient.SqlConnection, _
                                     ByVal lCode As Long) As Integer
    Dim sQuery As String

    ' transforms IRIS Job code to DosiCon Job code
    If lCode = 0 Then Return -1

    ' Reached only for a nonzero code; 0 returns -1 without a query.
    sQuery = "select Nr from dbo.e where Code = " & lCode.ToString
    GetDosiConID2JobID = ExecuteScalar(cnIRIS, sQuery, False)

  End Function

  ''' <summary>
  ''' Returns -1 for an empty name, which GetIRISEinstufung reads as "no job classification". Unlike
  ''' GetDosiConID2JobID, it queries m_Conn.
  ''' </summary>
  Public Function GetDosiConID2JobID2(ByVal sCode As String) As Integer
    Dim sQuery As String

    ' transforms IRIS Job code to DosiCon Job code
    If sCode = "" Then Return -1

    sQuery = "select Nr from dbo.eJobClassification2 where Name = '" & Replace(sCode, "'", "''") & "'"
    GetDosiConID2JobID2 = ExecuteScalar(m_Conn, sQuery, False)

  End Function

  ''' <summary>
  ''' Three outcomes: a known name returns its Nr; an unknown non-empty name returns 0; an empty
  ''' name that matches no row returns -1.
  ''' </summary>
  Public Function GetDosiConID2Nuklid(ByVal sNuklid As String) As Integer
    Dim lRetVal As Integer
    Dim sQuery As String

    sQuery = "select Nr from dbo.eSubstanceCode where Name = '" & Replace(sNuklid, "'", "''") & "'"
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then
      If Len(sNuklid) > 0 Then
        lRetVal = 0
      Else
        lRetVal = -1
      End If
    Else
      lRetVal = CNull2Int32(row.Item("Nr"))
    End If
    GetDosiConID2Nuklid = lRetVal
  End Function

  ''' <summary>
  ''' Checks the chain key, local ID, identifier and remote record in order. A local ID below 1, a
  ''' missing identifier, any exception from the remote call or an empty reply all count as "does
  ''' not exist".
  ''' </summary>
  Public Function GetDosiConPersonExist(ByVal lEmployeeKey As Integer) As Boolean
    Dim lEmployeeID As Integer
    Dim foundEmployee As DosiCon.employeeDTO
    Dim employeeIdentifier As DosiCon.employeeIdentifier
    lEmployeeID = GetEmployeeID(lEmployeeKey)
    If lEmployeeID < 1 Then Return False
    employeeIdentifier = GetEmployeeIdentifier(lEmployeeID)
    If IsNothing(employeeIdentifier) Then Return False
    Try
      foundEmployee = Client.getSingleEmployeeData(employeeIdentifier)
    Catch ex As Exception
      Return False
    End Try
    If IsNothing(foundEmployee) Then
      Return False
    End If

    Return True

  End Function

  Public Function GetDosimeterID(ByVal lDosimeterKey As Long) As Integer
    Dim sQuery As String

    sQuery = "select ID from dbo.DosimeterIdentifier where dosimeterKey = " & lDosimeterKey.ToString
    GetDosimeterID = ExecuteScalar(m_Conn, sQuery, False)

  End Function

  ''' <summary>
  ''' Returns Nothing when no row matches, so callers such as GetAssignmentDTO can end up with an
  ''' unset dosimeterId.
  ''' </summary>
  Public Function GetDosimeterIdentifier(ByVal lDosimeterID As Integer) As DosiCon.dosimeterIdentifier
    Dim sQuery As String
    GetDosimeterIdentifier = New DosiCon.dosimeterIdentifier
    sQuery = "select * from dosimeterIdentifier where ID = " & lDosimeterID.ToString
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return Nothing
    With GetDosimeterIdentifier
      .dosimeterKey = CNull2Int32(row.Item("dosimeterKey"))
      .awstDosimeterNumber = CNull2Str(row.Item("awstDosimeterNumber"))
    End With
    Return GetDosimeterIdentifier

  End Function

  ''' <summary>
  ''' Returns -1 when no EmployeeDTO row matches all three IDs. The IsNull makes a row without
  ''' context data return 0 rather than a null.
  ''' </summary>
  Public Function GetEmployeeContextDTOID(ByVal lLocalEmployeeID As Integer, _
                                          ByVal lLocalCompanyID As Integer, _
                                          ByVal lLocalEmployeePersonID As Integer) As Integer
    Dim lEmployeeDTOID As Integer
    Dim sQuery As String

    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name

    ' find eMployeeDTOID
    lEmployeeDTOID = GetEmployeeDTOID(lLocalEmployeeID, lLocalCompanyID, lLocalEmployeePersonID)
    If lEmployeeDTOID <= 0 Then Return -1

    ' find employeeContextDTOID
    sQuery = "select IsNull(contextData, 0) from dbo.EmployeeDTO where ID = " & lEmployeeDTOID.ToString
    GetEmployeeContextDTOID = ExecuteScalar(m_Conn, sQuery, False)

  End Function

  ''' <summary>
  ''' All three values must match one EmployeeDTO row: employee, company and person-data ID.
  ''' </summary>
  Public Function GetEmployeeDTOID(ByVal lLocalEmployeeID As Integer, _
                                   ByVal lLocalCompanyID As Integer, _
                                   ByVal lLocalEmployeePersonID As Integer) As Integer
    Dim sQuery As String

    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name
    sQuery = "select ID from dbo.EmployeeDTO where employeeID = " & lLocalEmployeeID.ToString & _
             " and companyID = " & lLocalCompanyID.ToString & _
             " and personData = " & lLocalEmployeePersonID.ToString
    GetEmployeeDTOID = ExecuteScalar(m_Conn, sQuery, False)

  End Function

  Public Function GetEmployeeID(ByVal lEmployeeKey As Integer) As Integer
    Dim sQuery As String

    sQuery = "select ID from dbo.EmployeeIdentifier where employeeKey = " & lEmployeeKey.ToString
    GetEmployeeID = ExecuteScalar(m_Conn, sQuery, False)

  End Function

  ''' <summary>
  ''' Returns Nothing when no row matches; GetDosiConPersonExist relies on this to report a missing
  ''' employee.
  ''' </summary>
  Public Function GetEmployeeIdentifier(ByVal lEmployeeID As Integer) As DosiCon.employeeIdentifier
    Dim sQuery As String
    GetEmployeeIdentifier = New DosiCon.employeeIdentifier
    sQuery = "select * from employeeIdentifier where ID = " & lEmployeeID.ToString
    Dim row As DataRow

    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return Nothing
    With GetEmployeeIdentifier
      .employeeKey = CNull2Int32(row.Item("employeeKey"))
      .awstEmployeeNumber = CNull2Str(row.Item("awstEmployeeNumber"))
    End With
    Return GetEmployeeIdentifier
  End Function

  Public Function GetEmployeeMANr(ByVal lEmployeeKey As Integer) As String
    Dim sQuery As String
    Dim row As DataRow

    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name

    sQuery = "select awstEmployeeNumber from dbo.EmployeeIdentifier where employeeKey = " & lEmployeeKey.ToString
    row = GetDataRow(m_Conn, sQuery)
    If IsNothing(row) Then Return ""
    Return CNull2Str(row.Item("awstEmployeeNumber"))
  End Function

  ''' <summary>
  ''' Looks up by employee and company only; a non-positive result or any query exception gives -1.
  ''' </summary>
  Public Function GetEmployeePersonDTOID(ByVal sAwstPersonId As String, _
                                         ByVal lEmployeeID As Integer, _
                                         ByVal lCompanyID As Integer) As Integer
    Dim lPersonDTOID As Integer
    Dim sQuery As String

    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name
    sQuery = "select personData from dbo.EmployeeDTO where employeeID = " & lEmployeeID.ToString & _
             " and companyID = " & lCompanyID.ToString
    Try
      lPersonDTOID = ExecuteScalar(m_Conn, sQuery, False)
      If lPersonDTOID <= 0 Then Return -1
      Return lPersonDTOID

    Catch ex As Exception
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' The parameter is matched against EmployeePersonDTO.ID. A missing row or a null
  ''' lastSynchronized gives the fixed default of 1 January 2000, one second after midnight.
  ''' </summary>
  Public Function GetEmployeeSynchronized(ByVal lEmployeeID As Integer) As Date
    Dim sQuery As String
    Dim dSynchronized As Date
    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name
    dSynchronized = CDate("01.01.2000 00:00:01")
    sQuery = "select lastSynchronized from dbo.EmployeePersonDTO where ID = " & lEmployeeID.ToString
    Dim foundEmployee As DataRow

    foundEmployee = GetDataRow(m_Conn, sQuery)
    If IsNothing(foundEmployee) Then Return dSynchronized
    If IsDBNull(foundEmployee.Item("lastSynchronized")) Then Return dSynchronized
    Return foundEmployee.Item("lastSynchronized")

  End Function

  ''' <summary>
  ''' Returns Nothing when there is no IRIS connection or the person cannot be read. Without a
  ''' matching Einstufung row, it returns a DTO with personData filled and contextData left as
  ''' Nothing.
  ''' </summary>
  Public Function GetIRISEinstufung(ByVal cnIRIS As SqlClient.SqlConnection, ByVal lPNr As Integer) As DosiCon.employeeDTO
    Dim sQuery As String
    Dim lEnergie As Integer = 0
    Dim lNeutronen As Integer = 0
    Dim lXray As Integer = 0
    Dim lJobCategory As Integer = 0
    GetIRISEinstufung = New DosiCon.employeeDTO

    Dim jobClassification1 As DosiCon.jobClassification
    jobClassification1 = New DosiCon.jobClassification
    Dim person As New EvtaRex.clsPerson
    If IsNothing(cnIRIS) Then Return Nothing
    If Not person.ReadData(cnIRIS, lPNr) Then Return Nothing

    GetIRISEinstufung.personData = New DosiCon.employeePersonDTO
    With GetIRISEinstufung.personData
      .lastName = person.Name
      .firstName = person.Vorname
      If person.Male Then
        .gender = DosiCon.gender.MALE
      Else
        .gender = DosiCon.gender.FEMALE
      End If
      .dateOfBirth = person.GebDatum
      .nameOfBirth = person.GebName
      .placeOfBirth = person.GebOrt
      .nationalitaet1 = person.Nation1
      .nationalitaet2 = person.Nation2
      ' Only categories A and B mark the person as monitored; any other category leaves monitoring
      ' off and sets no area here.
      Select Case UCase(person.Kat)
        Case "A", "B"
          .currentlyMonitored = True
          If UCase(person.Kat) = "A" Then
            .radProtArea = DosiCon.radProtArea.A
          Else
            .radProtArea = DosiCon.radProtArea.B
          End If
        Case Else
          .currentlyMonitored = False
      End Select
      .ssrNummer = person.SSR
    End With

    sQuery = "select * from Einstufung where Nr = " & person.ENr.ToString
    Dim row As DataRow

    row = GetDataRow(cnIRIS, sQuery)
    If IsNothing(row) Then Return GetIRISEinstufung
    With GetIRISEinstufung.personData
      ' jobClassificationSpecified is reset first, so only a job name that GetDosiConID2JobID2
      ' resolves to something other than -1 is sent.
      .assignOnShipment = CNull2Boolean(row.Item("DosiConAssignDosimeter"))
      .jobClassificationSpecified = False
      lJobCategory = GetDosiConID2JobID2(CNull2Str(row.Item("Job1")))
      If lJobCategory <> -1 Then
        .jobClassification = lJobCategory
        .jobClassificationSpecified = True
      End If
      ' Overwrites the area set above, so every category other than A, including unmonitored ones,
      ' ends up as area B here.
      .radProtArea = IIf(UCase(person.Kat) = "A", DosiCon.radProtArea.A, DosiCon.radProtArea.B)
    End With

    ' check einstufung
    GetIRISEinstufung.contextData = New DosiCon.employeeContextDTO
    With GetIRISEinstufung.contextData
      .monitoringReason = DosiCon.monitoringReason.RAD_PROT
      ' Each radiation code is sent only when the IRIS value is nonzero, and is then translated
      ' through its own IRIS code table.
      lEnergie = CNull2Int32(row.Item("ERay"))
      .radiationCodeESpecified = lEnergie <> 0
      If .radiationCodeESpecified Then .radiationCodeE = GetDosiConID2IRISID(cnIRIS, "GSFEnergie", lEnergie)  'implicit cast from Int32
      lNeutronen = CNull2Int32(row.Item("NRay"))
      .radiationCodeNSpecified = lNeutronen <> 0
      If .radiationCodeNSpecified Then .radiationCodeN = GetDosiConID2IRISID(cnIRIS, "GSFNeutronen", lNeutronen) 'implicit cast to Enum
      lXray = CNull2Int32(row.Item("XRay"))
      .radiationCodeXSpecified = lXray <> 0
      If .radiationCodeXSpecified Then .radiationCodeX = GetDosiConID2IRISID(cnIRIS, "GSFXRay", lXray)
      .reactor = CNull2Boolean(row.Item("KTA"))
      .openSubstance = CNull2Boolean(row.Item("Offen"))
      sQuery = CNull2Str(row.Item("Nuklid1"))
      .nuclide1 = ConvertOldNuc2New(sQuery)
      sQuery = CNull2Str(row.Item("Nuklid2"))
      .nuclide2 = ConvertOldNuc2New(sQuery)
      sQuery = CNull2Str(row.Item("Nuklid3"))
      .nuclide3 = ConvertOldNuc2New(sQuery)
    End With

  End Function

  Public Function GetIRISID2CompanyNumber(ByVal cnIRIS As SqlClient.SqlConnection, _
                                          ByVal sBN As String) As Long
    Dim sQuery As String

    ' transforms IRIS BN code to Dosicon BN code
    If IsNothing(cnIRIS) Then Return 0

    ' The "BN" prefix is removed after upper-casing, so "bn042" becomes "042"; the query then
    ' matches Nummer converted to int against 42, limited to MSNr = 1.
    sBN = Replace(UCase(sBN), "BN", "")
    ' No IRIS connection, non-numeric input or no matching row each return 0.
    If Not (IsNumeric(sBN)) Then Return 0

    sQuery = "select Nr from MSNummer where MSNr = 1 and convert(int, Nummer) = " & Convert.ToInt32(sBN).ToString

    Dim row As DataRow

    row = GetDataRow(cnIRIS, sQuery)
    If IsNothing(row) Then Return 0
    Return CNull2Int32(row.Item("Nr"))

  End Function

  ''' <summary>
  ''' Reads LastDownload or LastUpload for the given action and falls back to 1 January 2000. No row
  ''' gives Nothing, and a null value makes CDate throw; both end in the default.
  ''' </summary>
  Public Function GetLastDownUpLoad(ByVal lAction As Integer, ByVal bDownload As Boolean) As Date
    Dim dLastSyn As Date = New Date(2000, 1, 1, 0, 0, 0)  ' default date
    Dim sQuery As String = "select Last" & IIf(bDownload, "Down", "Up").ToString & _
                           "Load from dbo.DosiConDownUpLoad where Action = " & lAction.ToString
    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name
    Dim cmLastSync As New SqlClient.SqlCommand With {.Connection = m_Conn, _
                                                                .CommandType = CommandType.Text, _
                                                                .CommandText = sQuery}
    Dim o As Object

    Try
      o = cmLastSync.ExecuteScalar()
      If IsNothing(o) Then Return dLastSyn
      Return CDate(o)

    Catch ex As Exception
      Return dLastSyn
    End Try

  End Function

  ''' <summary>
  ''' An empty table returns the default date before the max query runs. A null max(lastModified)
  ''' makes CDate throw, which is caught and also returns the default.
  ''' </summary>
  Public Function GetLastShipped(ByVal sTable As String, Optional bWithoutDose As Boolean = True) As Date
    Dim sQuery As String
    Dim dLastShip As Date

    dLastShip = New Date(2000, 1, 1, 0, 0, 0)  ' default date

    m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name

    sQuery = "select count(ID) from dbo.[" & Replace(sTable, "]", "]]") & "]"
    If ExecuteScalar2Int32(m_Conn, sQuery, False) < 1 Then Return dLastShip

    sQuery = "select max(lastModified) from dbo.[" & Replace(sTable, "]", "]]") & "]"

    Dim cmLastShipped As New SqlClient.SqlCommand With {.Connection = m_Conn, _
                                                        .CommandType = CommandType.Text}

    cmLastShipped.CommandText = sQuery

    Try
      Dim o As Object
      o = cmLastShipped.ExecuteScalar()

      If IsNothing(o) Then Return dLastShip
      Return CDate(o)

    Catch Ex As Exception
      Return dLastShip
    Finally
      ' Disposed in Finally, so the command is released on every return path, including the early
      ' returns inside Try.
      cmLastShipped.Dispose()
    End Try

  End Function

#End Region

End Class
