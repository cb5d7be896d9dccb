' Stands in for the dosimetry SOAP service (GkSstServerService): the operations that the program
' calls, each named and typed as in NormeNia's proxy, working on the data file (DosiConData).
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports NormeNia.DosiCon

''' <summary>
''' Serves each operation from the DosiConData passed to the constructor. Invoke finds a public
''' method by the operation's exact name through reflection; if that method throws, Invoke rethrows
''' the inner exception with its original stack, so an ArgumentException from a required lookup
''' reaches the caller unwrapped. Identifiers are matched by numeric key, or by the number string
''' when the key is 0. Each operation that changes companies, employees or dosimeters saves the
''' whole data file before returning, and changed records get a lastModified cut to whole seconds.
''' Paged lists return the rows above the start key in key order, PageSize at a time, and give
''' maxKey for the next call.
''' </summary>
Public Class GkSstServer

    Public ReadOnly Data As DosiConData

    Public Sub New(ByVal oData As DosiConData)
        Data = oData
    End Sub

    ''' <summary>
    ''' Calls the operation of this name. ArgumentException (unknown key, bad input) becomes a
    ''' client fault.
    ''' </summary>
    Public Function Invoke(ByVal sOperation As String, ByVal aArgs() As Object) As Object
        Try
            Return Me.GetType().GetMethod(sOperation).Invoke(Me, aArgs)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

#Region "Server, lookups, companies"

    Public Function isServerRunnning() As Boolean
        Return True
    End Function

    Public Function getVersion() As String
        Return Data.ServerVersion
    End Function

    Public Function getNuclideList() As nuclideDTO()
        Return Data.Nuclides.ToArray
    End Function

    Public Function getCitizenshipList() As citizenshipDTO()
        Return Data.Citizenships.ToArray
    End Function

    Public Function getAvailabeCompanyList() As companyDTO()
        Return Data.Companies.ToArray
    End Function

    Public Function getSingleCompanyData(ByVal companyId As companyIdentifier) As companyDTO
        Return FindCompany(companyId, True)
    End Function

    Public Function canSwitchDosimeters(ByVal sourceCompanyId As companyIdentifier, ByVal targetCompanyId As companyIdentifier) As Boolean
        Dim oSource As companyDTO = FindCompany(sourceCompanyId, False)
        Dim oTarget As companyDTO = FindCompany(targetCompanyId, False)
        If oSource Is Nothing OrElse oTarget Is Nothing Then Return False
        Return CanSwitch(oSource.companyId.companyKey, oTarget.companyId.companyKey)
    End Function

    Public Function updateCompanyMainAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As companyAddressUpdateResponse
        Return SetAddress(companyId, addressData, True, Sub(c) c.mainAddress = addressData)
    End Function

    Public Function updateCompanyShippingAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As companyAddressUpdateResponse
        Return SetAddress(companyId, addressData, True, Sub(c) c.shippingAddress = addressData)
    End Function

    Public Function updateCompanyResultAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As companyAddressUpdateResponse
        Return SetAddress(companyId, addressData, True, Sub(c) c.resultAddress = addressData)
    End Function

    Public Function updateCompanyBillingAddress(ByVal companyId As companyIdentifier, ByVal addressData As companyAddressDTO) As companyAddressUpdateResponse
        Return SetAddress(companyId, addressData, True, Sub(c) c.billingAddress = addressData)
    End Function

    Public Function deleteCompanyShippingAddress(ByVal companyId As companyIdentifier) As companyAddressUpdateResponse
        Return SetAddress(companyId, Nothing, False, Sub(c) c.shippingAddress = Nothing)
    End Function

    Public Function deleteCompanyResultAddress(ByVal companyId As companyIdentifier) As companyAddressUpdateResponse
        Return SetAddress(companyId, Nothing, False, Sub(c) c.resultAddress = Nothing)
    End Function

    Public Function deleteCompanyBillingAddress(ByVal companyId As companyIdentifier) As companyAddressUpdateResponse
        Return SetAddress(companyId, Nothing, False, Sub(c) c.billingAddress = Nothing)
    End Function

    Private Function SetAddress(ByVal companyId As companyIdentifier, ByVal oAddress As companyAddressDTO, ByVal bCheck As Boolean, ByVal SetIt As Action(Of companyDTO)) As companyAddressUpdateResponse
        Dim oResponse As New companyAddressUpdateResponse With {.companyId = companyId}
        Dim oCompany As companyDTO = FindCompany(companyId, False)
        Dim sError As String = Nothing
        Dim eCode As AddressResponseMessageCode = AddressResponseMessageCode.INVALID_ADDRESS

        If oCompany Is Nothing Then
            sError = "unknown company"
            eCode = AddressResponseMessageCode.UNKNOWN_COMPANY
        ElseIf bCheck Then
            If oAddress Is Nothing Then
                sError = "no address"
            ElseIf IsEmpty(oAddress.nameLine1) OrElse IsEmpty(oAddress.city) Then
                sError = "nameLine1 and city are required"
            ElseIf oAddress.addressType = addressType.STREET AndAlso IsEmpty(oAddress.street) Then
                sError = "street address without street"
            ElseIf oAddress.addressType = addressType.POBOX AndAlso IsEmpty(oAddress.pobox) Then
                sError = "post box address without pobox"
            ElseIf oAddress.addressType <> addressType.POSTALCODE AndAlso IsEmpty(oAddress.postalCode) Then
                sError = "postalCode is required"
            End If
        End If

        If sError IsNot Nothing Then
            oResponse.result = responseResult.ERROR
            oResponse.responseEntryList = {New addressResponseMessage With {.severity = severity.ERROR, .messageCode = eCode, .messageCodeSpecified = True, .additionalInfo = sError}}
            Return oResponse
        End If

        SetIt(oCompany)
        oCompany.lastModified = NowSeconds()
        Data.Save()
        oResponse.companyId = oCompany.companyId
        oResponse.result = responseResult.SUCCESS
        Return oResponse
    End Function

#End Region

#Region "Employees"

    Public Function getModifiedEmployeeList(ByVal employeeStartId As Long, ByVal baseTimestamp As Date) As employeeList
        Dim oList As New employeeList
        oList.dataList = Page(Data.Employees.Where(Function(e) e.lastModified >= baseTimestamp), Function(e) e.employeeId.employeeKey, employeeStartId, oList)
        Return oList
    End Function

    Public Function getSingleEmployeeData(ByVal employeeId As employeeIdentifier) As employeeDTO
        Return FindEmployee(employeeId, True)
    End Function

    Public Function isEmployeeDeletable(ByVal employeeId As employeeIdentifier) As Boolean
        Dim oEmployee As employeeDTO = FindEmployee(employeeId, False)
        Return oEmployee IsNot Nothing AndAlso DeleteRefusal(oEmployee) Is Nothing
    End Function

    Public Function deleteEmployee(ByVal employeeId As employeeIdentifier) As employeeDeleteResponse
        Dim oResponse As New employeeDeleteResponse With {.employeeId = employeeId}
        Dim oEmployee As employeeDTO = FindEmployee(employeeId, False)

        If oEmployee Is Nothing Then
            Return Refuse(oResponse, EmployeeResponseMessageCode.UNKNOWN_EMPLOYEE, "unknown employee")
        End If
        Dim sReason As String = DeleteRefusal(oEmployee)
        If sReason IsNot Nothing Then
            Return Refuse(oResponse, EmployeeResponseMessageCode.EMPLOYEE_NOT_DELETABLE, sReason)
        End If

        Data.Employees.Remove(oEmployee)
        Data.Save()
        oResponse.employeeId = oEmployee.employeeId
        oResponse.result = responseResult.SUCCESS
        Return oResponse
    End Function

    Public Function updateSingleEmployeeData(ByVal updateData As employeeDTO) As employeeUpdateResponse
        Dim oResponse As New employeeUpdateResponse
        If updateData Is Nothing Then Throw New ArgumentException("no employee data")
        oResponse.employeeId = updateData.employeeId

        Dim oEmployee As employeeDTO = FindEmployee(updateData.employeeId, False)
        If oEmployee Is Nothing Then
            Return Refuse(oResponse, EmployeeResponseMessageCode.UNKNOWN_EMPLOYEE, "unknown employee")
        End If
        Dim oCompany As companyDTO = If(updateData.companyId Is Nothing, FindCompany(oEmployee.companyId, False), FindCompany(updateData.companyId, False))
        If oCompany Is Nothing Then
            Return Refuse(oResponse, EmployeeResponseMessageCode.UNKNOWN_COMPANY, "unknown company")
        End If
        Dim aErrors As List(Of employeeResponseMessage) = CheckEmployee(updateData.personData, updateData.personData IsNot Nothing AndAlso updateData.personData.dateOfBirthSpecified, updateData.contextData)
        If aErrors.Count > 0 Then
            oResponse.result = responseResult.ERROR
            oResponse.responseEntryList = aErrors.ToArray
            Return oResponse
        End If

        ' The service's own keys stay: employee identifier and person id.
        updateData.personData.awstPersonId = oEmployee.personData.awstPersonId
        oEmployee.companyId = oCompany.companyId
        oEmployee.personData = updateData.personData
        If updateData.contextData IsNot Nothing Then oEmployee.contextData = updateData.contextData
        oEmployee.lastModified = NowSeconds()
        Data.Save()

        oResponse.employeeId = oEmployee.employeeId
        oResponse.result = responseResult.SUCCESS
        Return oResponse
    End Function

    Public Function createSingleEmployee(ByVal createData As employeeCreateDTO) As employeeCreateResponse
        Dim oResponse As New employeeCreateResponse
        If createData Is Nothing Then Throw New ArgumentException("no employee data")
        oResponse.externalKey = createData.externalKey

        Dim oCompany As companyDTO = FindCompany(createData.companyId, False)
        If oCompany Is Nothing Then
            Return Refuse(oResponse, EmployeeResponseMessageCode.UNKNOWN_COMPANY, "unknown company")
        End If

        ' The create DTO carries the same person fields as employeePersonDTO, less the person id.
        Dim oPerson As employeePersonDTO = Nothing
        If createData.personData IsNot Nothing Then
            oPerson = New employeePersonDTO
            For Each oProp As PropertyInfo In GetType(employeePersonCreateDTO).GetProperties()
                GetType(employeePersonDTO).GetProperty(oProp.Name).SetValue(oPerson, oProp.GetValue(createData.personData))
            Next
            oPerson.dateOfBirthSpecified = True
            oPerson.jobClassificationSpecified = True
        End If

        Dim aErrors As List(Of employeeResponseMessage) = CheckEmployee(oPerson, True, createData.contextData)
        If aErrors.Count > 0 Then
            oResponse.result = responseResult.ERROR
            oResponse.responseEntryList = aErrors.ToArray
            Return oResponse
        End If

        ' Same last name, first name and date of birth as a known employee: refused with code 12.
        Dim aDuplicates As employeeIdentifier() = Data.Employees.Where(
            Function(e) SameText(e.personData.lastName, oPerson.lastName) AndAlso SameText(e.personData.firstName, oPerson.firstName) AndAlso
                        e.personData.dateOfBirth.Date = oPerson.dateOfBirth.Date).Select(Function(e) e.employeeId).ToArray
        If aDuplicates.Length > 0 Then
            Refuse(oResponse, EmployeeResponseMessageCode.DUPLICATE_EMPLOYEE, "employee with the same name and date of birth exists")
            oResponse.duplicateEmployeeList = aDuplicates
            Return oResponse
        End If

        Dim sPrefix As String = Data.EmployeeNumberPrefix
        Dim lKey As Long = 1 + Data.Employees.Select(Function(e) e.employeeId.employeeKey).DefaultIfEmpty(0).Max
        Dim lNumber As Long = 1 + Data.Employees.Select(Function(e) If(e.employeeId.awstEmployeeNumber, "")).
                                  Where(Function(s) s.StartsWith(sPrefix) AndAlso IsNumeric(s.Substring(sPrefix.Length))).
                                  Select(Function(s) CLng(s.Substring(sPrefix.Length))).DefaultIfEmpty(1000).Max
        oPerson.awstPersonId = lKey.ToString
        Dim oEmployee As New employeeDTO With {
            .employeeId = New employeeIdentifier With {.employeeKey = lKey, .awstEmployeeNumber = sPrefix & lNumber.ToString},
            .companyId = oCompany.companyId,
            .personData = oPerson,
            .contextData = If(createData.contextData, New employeeContextDTO),
            .lastModified = NowSeconds()}
        Data.Employees.Add(oEmployee)
        Data.Save()

        oResponse.employeeId = oEmployee.employeeId
        oResponse.result = responseResult.SUCCESS
        Return oResponse
    End Function

    ''' <summary>
    ''' The checks of the person and context data on create and update, one message per fault.
    ''' </summary>
    Private Function CheckEmployee(ByVal oPerson As employeePersonDTO, ByVal bBirthSent As Boolean, ByVal oContext As employeeContextDTO) As List(Of employeeResponseMessage)
        Dim aErrors As New List(Of employeeResponseMessage)
        Dim Add = Sub(eCode As EmployeeResponseMessageCode, sInfo As String) aErrors.Add(
            New employeeResponseMessage With {.severity = severity.ERROR, .messageCode = eCode, .messageCodeSpecified = True, .additionalInfo = sInfo})

        If oPerson Is Nothing Then
            Add(EmployeeResponseMessageCode.MISSING_LAST_NAME, "no person data")
            Return aErrors
        End If
        If IsEmpty(oPerson.lastName) Then Add(EmployeeResponseMessageCode.MISSING_LAST_NAME, "lastName")
        If IsEmpty(oPerson.firstName) Then Add(EmployeeResponseMessageCode.MISSING_FIRST_NAME, "firstName")
        If Not bBirthSent OrElse oPerson.dateOfBirth.Year < 1900 Then
            Add(EmployeeResponseMessageCode.MISSING_DATE_OF_BIRTH, "dateOfBirth")
        ElseIf oPerson.dateOfBirth.Date > Today Then
            Add(EmployeeResponseMessageCode.INVALID_DATE_OF_BIRTH, oPerson.dateOfBirth.ToString("yyyy-MM-dd"))
        End If
        If Not oPerson.genderSpecified Then Add(EmployeeResponseMessageCode.MISSING_GENDER, "gender")
        For Each sCode As String In {oPerson.nationalitaet1, oPerson.nationalitaet2}
            If Not IsEmpty(sCode) AndAlso Not Data.Citizenships.Any(Function(c) c.usable AndAlso c.code = sCode) Then
                Add(EmployeeResponseMessageCode.INVALID_CITIZENSHIP, sCode)
            End If
        Next
        If oContext IsNot Nothing Then
            For Each sCode As String In {oContext.nuclide1, oContext.nuclide2, oContext.nuclide3}
                If Not IsEmpty(sCode) AndAlso Not Data.Nuclides.Any(Function(n) n.usable AndAlso n.code = sCode) Then
                    Add(EmployeeResponseMessageCode.INVALID_NUCLIDE, sCode)
                End If
            Next
        End If
        Return aErrors
    End Function

    ''' <summary>
    ''' Why an employee can't be deleted, or Nothing: still monitored, wearing a dosimeter, or with
    ''' results on record.
    ''' </summary>
    Private Function DeleteRefusal(ByVal oEmployee As employeeDTO) As String
        Dim lKey As Long = oEmployee.employeeId.employeeKey
        If oEmployee.personData IsNot Nothing AndAlso oEmployee.personData.currentlyMonitored Then Return "employee is currently monitored"
        If Data.Dosimeters.Any(Function(d) d.state = dosimeterState.ASSIGNED AndAlso d.assignedEmployeeId IsNot Nothing AndAlso d.assignedEmployeeId.employeeKey = lKey) Then
            Return "employee has a dosimeter assigned"
        End If
        If Data.Results.Any(Function(r) r.employeeId IsNot Nothing AndAlso r.employeeId.employeeKey = lKey) Then Return "employee has measurement results"
        Return Nothing
    End Function

    Private Shared Function Refuse(Of T As abstractResponse)(ByVal oResponse As T, ByVal eCode As EmployeeResponseMessageCode, ByVal sInfo As String) As T
        oResponse.result = responseResult.ERROR
        Dim oMessage As New employeeResponseMessage With {.severity = severity.ERROR, .messageCode = eCode, .messageCodeSpecified = True, .additionalInfo = sInfo}
        If TypeOf oResponse Is employeeUpdateResponse Then
            CType(CObj(oResponse), employeeUpdateResponse).responseEntryList = {oMessage}
        Else
            CType(CObj(oResponse), employeeDeleteResponse).responseEntryList = {oMessage}
        End If
        Return oResponse
    End Function

#End Region

#Region "Dosimeters and results"

    Public Function getAvailableDosimeterList(ByVal dosimeterStartId As Long) As availableDosimeterList
        Dim oList As New availableDosimeterList
        Dim aPage() As shippedDosimeterDTO = Page(Data.Dosimeters.Where(Function(d) IsAvailable(d)), Function(d) d.dosimeterId.dosimeterKey, dosimeterStartId, oList)
        If aPage IsNot Nothing Then
            oList.dataList = aPage.Select(Function(d)
                                              Dim oAvailable As New availableDosimeterDTO
                                              For Each oProp As PropertyInfo In GetType(dosimeterDTO).GetProperties()
                                                  oProp.SetValue(oAvailable, oProp.GetValue(d))
                                              Next
                                              Return oAvailable
                                          End Function).ToArray
        End If
        Return oList
    End Function

    Public Function getModifiedShippedDosimeter(ByVal dosimeterStartId As Long, ByVal baseTimestamp As Date) As shippedDosimeterList
        Dim oList As New shippedDosimeterList
        oList.dataList = Page(Data.Dosimeters.Where(Function(d) d.lastModified >= baseTimestamp), Function(d) d.dosimeterId.dosimeterKey, dosimeterStartId, oList)
        Return oList
    End Function

    Public Function getSingleDosimeterState(ByVal dosimeterId As dosimeterIdentifier) As dosimeterStateResponseMessage
        Dim oDosimeter As shippedDosimeterDTO = FindDosimeter(dosimeterId)
        If oDosimeter Is Nothing Then Throw New ArgumentException("unknown dosimeter")
        Return New dosimeterStateResponseMessage With {.dosimeterId = oDosimeter.dosimeterId, .state = oDosimeter.state}
    End Function

    Public Function markDosimetersInListAsLost(ByVal dosimeterInputList() As dosimeterIdentifier) As markAsLostResponseMessage()
        Dim aReply As New List(Of markAsLostResponseMessage)
        For Each oId As dosimeterIdentifier In If(dosimeterInputList, {})
            Dim oDosimeter As shippedDosimeterDTO = FindDosimeter(oId)
            Dim oMessage As New markAsLostResponseMessage With {.dosimeterId = oId, .resultCode = resultCode.ERROR}
            ' Only a dosimeter still out at the company can be lost.
            If oDosimeter IsNot Nothing AndAlso oDosimeter.state <> dosimeterState.RETURNED Then
                oDosimeter.state = dosimeterState.LOST
                oDosimeter.stateSpecified = True
                oDosimeter.lastModified = NowSeconds()
                oMessage.dosimeterId = oDosimeter.dosimeterId
                oMessage.resultCode = resultCode.SUCCESS
            End If
            aReply.Add(oMessage)
        Next
        Data.Save()
        Return aReply.ToArray
    End Function

    Public Function assignDosimetersInList(ByVal assignmentDataList() As assignmentDTO) As assignmentResponse()
        Dim aReply As New List(Of assignmentResponse)
        For Each oAssignment As assignmentDTO In If(assignmentDataList, {})
            aReply.Add(Assign(oAssignment))
        Next
        Data.Save()
        Return aReply.ToArray
    End Function

    ''' <summary>
    ''' One assignment: the dosimeter goes to the employee (ASSIGNED), or with no employee it is
    ''' released (AVAILABLE).
    ''' </summary>
    Private Function Assign(ByVal oAssignment As assignmentDTO) As assignmentResponse
        Dim oResponse As New assignmentResponse With {.dosimeterId = oAssignment.dosimeterId, .employeeId = oAssignment.assignedEmployeeId}
        Dim oDosimeter As shippedDosimeterDTO = FindDosimeter(oAssignment.dosimeterId)
        Dim oEmployee As employeeDTO = Nothing
        Dim sError As String = Nothing
        Dim eCode As AssignmentResponseMessageCode

        If oDosimeter Is Nothing Then
            eCode = AssignmentResponseMessageCode.UNKNOWN_DOSIMETER
            sError = "unknown dosimeter"
        ElseIf Not IsAvailable(oDosimeter) Then
            eCode = AssignmentResponseMessageCode.UNKNOWN_DOSIMETER
            sError = "dosimeter is " & oDosimeter.state.ToString
        ElseIf oAssignment.assignedEmployeeId IsNot Nothing Then
            oEmployee = FindEmployee(oAssignment.assignedEmployeeId, False)
            If oEmployee Is Nothing Then
                eCode = AssignmentResponseMessageCode.UNKNOWN_EMPLOYEE
                sError = "unknown employee"
            ElseIf Not CanSwitch(oDosimeter.companyId.companyKey, oEmployee.companyId.companyKey) Then
                eCode = AssignmentResponseMessageCode.UNKNOWN_EMPLOYEE
                sError = "employee belongs to company " & oEmployee.companyId.awstCompanyNumber
            ElseIf oAssignment.wearingEndDate < oAssignment.wearingStartDate Then
                eCode = AssignmentResponseMessageCode.INVALID_WEARING_PERIOD
                sError = "wearingEndDate before wearingStartDate"
            End If
        End If

        If sError IsNot Nothing Then
            oResponse.result = responseResult.ERROR
            oResponse.responseEntryList = {New assignmentResponseMessage With {.severity = severity.ERROR, .messageCode = eCode, .messageCodeSpecified = True, .additionalInfo = sError}}
            Return oResponse
        End If

        With oDosimeter
            If oEmployee Is Nothing Then
                .assignedEmployeeId = Nothing
                .state = dosimeterState.AVAILABLE
            Else
                .assignedEmployeeId = oEmployee.employeeId
                .state = dosimeterState.ASSIGNED
                .wearingStartDate = oAssignment.wearingStartDate
                .wearingStartDateSpecified = True
                .wearingEndDate = oAssignment.wearingEndDate
                .wearingEndDateSpecified = True
                .nonLegal = oAssignment.nonLegal
                .unworn = oAssignment.unworn
                .dosimeterFunction = oAssignment.dosimeterFunction
                .dosimeterFunctionSpecified = True
                .radiationCodeN = oAssignment.radiationCodeN
                .radiationCodeNSpecified = oAssignment.radiationCodeNSpecified
            End If
            .stateSpecified = True
            .lastModified = NowSeconds()
            oResponse.dosimeterId = .dosimeterId
            oResponse.employeeId = .assignedEmployeeId
        End With
        oResponse.result = responseResult.SUCCESS
        Return oResponse
    End Function

    Public Function getResultList(ByVal baseTimestamp As Date, ByVal resultStartId As Long) As measurementResultList
        Dim oList As New measurementResultList
        oList.dataList = Page(Data.Results.Where(Function(r) r.shippingDate >= baseTimestamp.Date), Function(r) r.resultIdentifier, resultStartId, oList)
        Return oList
    End Function

#End Region

#Region "Helpers"

    ''' <summary>
    ''' One page of the rows with a key above lStartId, in key order; maxKey is the last key sent.
    ''' An empty page sends no dataList, keeps maxKey and says no more data.
    ''' </summary>
    Private Function Page(Of T)(ByVal aRows As IEnumerable(Of T), ByVal Key As Func(Of T, Long), ByVal lStartId As Long, ByVal oList As longKeyPageableDTO) As T()
        Dim aAll As List(Of T) = aRows.Where(Function(r) Key(r) > lStartId).OrderBy(Key).ToList
        Dim aPage As List(Of T) = aAll.Take(If(Data.PageSize > 0, Data.PageSize, 100)).ToList
        oList.moreDataAvailable = aAll.Count > aPage.Count
        oList.maxKey = If(aPage.Count > 0, Key(aPage.Last), lStartId)
        Return If(aPage.Count > 0, aPage.ToArray, Nothing)
    End Function

    ' Keys come first; a key of 0 looks the number up instead.
    Private Function FindCompany(ByVal oId As companyIdentifier, ByVal bRequired As Boolean) As companyDTO
        Dim oCompany As companyDTO = Nothing
        If oId IsNot Nothing Then
            oCompany = Data.Companies.FirstOrDefault(Function(c) If(oId.companyKey <> 0, c.companyId.companyKey = oId.companyKey, c.companyId.awstCompanyNumber = oId.awstCompanyNumber))
        End If
        If oCompany Is Nothing AndAlso bRequired Then Throw New ArgumentException("unknown company")
        Return oCompany
    End Function

    Private Function FindEmployee(ByVal oId As employeeIdentifier, ByVal bRequired As Boolean) As employeeDTO
        Dim oEmployee As employeeDTO = Nothing
        If oId IsNot Nothing Then
            oEmployee = Data.Employees.FirstOrDefault(Function(e) If(oId.employeeKey <> 0, e.employeeId.employeeKey = oId.employeeKey, e.employeeId.awstEmployeeNumber = oId.awstEmployeeNumber))
        End If
        If oEmployee Is Nothing AndAlso bRequired Then Throw New ArgumentException("unknown employee")
        Return oEmployee
    End Function

    Private Function FindDosimeter(ByVal oId As dosimeterIdentifier) As shippedDosimeterDTO
        If oId Is Nothing Then Return Nothing
        Return Data.Dosimeters.FirstOrDefault(Function(d) If(oId.dosimeterKey <> 0, d.dosimeterId.dosimeterKey = oId.dosimeterKey, d.dosimeterId.awstDosimeterNumber = oId.awstDosimeterNumber))
    End Function

    ' Available: still at the company, free or worn; not lost, not returned.
    Private Shared Function IsAvailable(ByVal oDosimeter As shippedDosimeterDTO) As Boolean
        Return oDosimeter.state = dosimeterState.AVAILABLE OrElse oDosimeter.state = dosimeterState.ASSIGNED
    End Function

    Private Function CanSwitch(ByVal lSourceKey As Long, ByVal lTargetKey As Long) As Boolean
        Return lSourceKey = lTargetKey OrElse Data.SwitchableCompanies.Any(
            Function(p) (p.Source = lSourceKey AndAlso p.Target = lTargetKey) OrElse (p.Source = lTargetKey AndAlso p.Target = lSourceKey))
    End Function

    ' Whole seconds, so that a timestamp stored by the client (datetime) and sent back still matches.
    Private Shared Function NowSeconds() As Date
        Dim tNow As Date = Now
        Return tNow.AddTicks(-(tNow.Ticks Mod TimeSpan.TicksPerSecond))
    End Function

    Private Shared Function IsEmpty(ByVal sText As String) As Boolean
        Return String.IsNullOrWhiteSpace(sText)
    End Function

    Private Shared Function SameText(ByVal sA As String, ByVal sB As String) As Boolean
        Return String.Equals(Trim(sA), Trim(sB), StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

End Class
