' Copies records received as DosiCon service objects (companies, company addresses, available
' dosimeters, assignments, employees with their context data, dose values and assignment response
' logs) into local SQL Server tables over the shared connection m_Conn. The entry points
' WriteCompany, WriteAvailable and WriteEmployee work in a fixed order. First they turn the
' service's external key into a local identifier row (WriteCompanyIdentifier,
' WriteDosimeterIdentifier or a Get*ID lookup). Then they hand that local ID to a DTO writer and
' finally set flag columns or link columns. Most writers pick insert or update by first selecting
' an existing row ID, where a result of zero or less means absent. They bind values through
' SetCmdParameter and report failures as -1 after passing m_Msg plus the exception text to
' SetMessageError. m_Msg and m_CurrentMethod are shared across all these methods, so each writer
' overwrites what the previous one left there.
Imports System.Data.SqlClient
Imports EvtaRex.Basics

Partial Public Class clsDosiCon

    ''' <summary>
    ''' Insert or Update an assignmentDTO for a dosimeter
    ''' </summary>
    ''' <param name="ad">assignment as DosiCon.assignmentDTO to write</param>
    ''' <param name="lDosimeterID">local dosimeter ID</param>
    ''' <returns>0 on sucess, -1 on Error</returns>
    ''' <remarks></remarks>
    Public Function WriteAssignmentDTO(ByVal ad As DosiCon.assignmentDTO, ByVal lDosimeterID As Integer) As Integer

        ' m_CurrentMethod is shared by every writer in this class and is set first, so any error
        ' reported below is attributed to this method rather than to the last method that ran.
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        ' Check connection 
        If m_Conn.State = ConnectionState.Closed Then
            ' Only the Closed state is rejected here; any other connection state falls through to
            ' the queries below.
            SetMessageError("Database closed")
            Return -1
        End If

        Dim lRes As Integer
        Dim sCmd As String
        Dim cmd As SqlCommand
        cmd = New SqlCommand
        cmd.CommandType = CommandType.Text

        ' An assignment row is found by the local dosimeter ID, not by a key from ad. A result
        ' above zero is taken as the existing row's ID, and zero or less means there is no row
        ' yet, so an insert follows.
        sCmd = "select ID from dbo.AssignmentDTO where DosimeterID = " & lDosimeterID.ToString
        lRes = ExecuteScalar(m_Conn, sCmd, False)

        Try
            'Check if record exists
            If lRes <= 0 Then
                ' insert
                m_Msg = "insert"
                ' LogsId starts as Null on insert, and the update below also resets it to Null. A
                ' rewritten assignment therefore has no log link until WriteAssignmentLog sets
                ' LogsID again.
                sCmd = "insert into dbo.AssignmentDTO (dosimeterId, assignedEmployeeId, wearingStartDate, wearingEndDate, nonLegal, unworn, dosimeterFunction, radiationCodeN, LogsId) " & _
                    "values ( @dosimeterId, @assignedEmployeeId, @wearingStartDate, @wearingEndDate, @nonLegal, @unworn, @dosimeterFunction, @radiationCodeN ,Null)"
            Else
                'update
                m_Msg = "update"
                sCmd = "update dbo.AssignmentDTO set dosimeterId = @dosimeterId, assignedEmployeeId = @assignedEmployeeId, wearingStartDate = @wearingStartDate, wearingEndDate = @wearingEndDate, " & _
                    "nonLegal = @nonLegal, unworn = @unworn, dosimeterFunction = @dosimeterFunction, radiationCodeN = @radiationCodeN, LogsId = Null where ID = " & lRes.ToString
            End If

            ' Connection and text are attached only after the insert/update choice, because sCmd
            ' was reused for the lookup query above.
            cmd.Connection = m_Conn
            cmd.CommandText = sCmd

            ' dosimeterId is always the local ID passed in, so an update never moves the row to
            ' another dosimeter.
            SetCmdParameter(cmd, "dosimeterId", lDosimeterID, True)
            ' With no employee the parameter gets 0 and a False flag. Otherwise the external
            ' employeeKey is translated to the local employee ID through GetEmployeeID before
            ' binding.
            If IsNothing(ad.assignedEmployeeId) Then
                SetCmdParameter(cmd, "assignedEmployeeId", 0, False)
            Else
                SetCmdParameter(cmd, "assignedEmployeeId", GetEmployeeID(CInt(ad.assignedEmployeeId.employeeKey)), True)
            End If
            SetCmdParameter(cmd, "wearingStartDate", ad.wearingStartDate, True)
            SetCmdParameter(cmd, "wearingEndDate", ad.wearingEndDate, True)
            SetCmdParameter(cmd, "nonLegal", ad.nonLegal, True)
            SetCmdParameter(cmd, "unworn", ad.unworn, True)
            SetCmdParameter(cmd, "dosimeterFunction", ad.dosimeterFunction, True)
            ' radiationCodeN is optional in the DTO, so its Specified flag is passed as the third
            ' argument instead of True, as with every optional field in this class.
            SetCmdParameter(cmd, "radiationCodeN", ad.radiationCodeN, ad.radiationCodeNSpecified)

            cmd.ExecuteNonQuery()
            ' 0 means the single insert or update ran without an exception; the number of affected
            ' rows is not examined.
            Return 0
        Catch ex As Exception
            SetMessageError(m_Msg & ": " & ex.Message)
            Return -1
        Finally
            ' The command is disposed on both the success and the error path; the shared
            ' connection m_Conn stays open for the next writer.
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Writes the result of an assignment request into the log tables
    ''' </summary>
    ''' <param name="ar">assignment response as DosiCon.assignmentResponse</param>
    ''' <returns>0 on sucess, -1 on Error</returns>
    ''' <remarks></remarks>
    Public Function WriteAssignmentLog(ByVal ar As DosiCon.assignmentResponse) As Integer
        ' lRes first holds the numeric response result and is later reused for query results and
        ' as the loop counter.
        Dim lRes As Integer

        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        ' Check connection 
        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            Return -1
        End If

        Dim lLocalDosimeterID As Integer
        ' The response identifies the dosimeter by its external dosimeterKey, which is mapped to
        ' the local dosimeter ID; a negative result ends the method with -1.
        lLocalDosimeterID = GetAvailableDosimeterID(CInt(ar.dosimeterId.dosimeterKey))
        If lLocalDosimeterID < 0 Then
            Return -1
        End If

        Dim lLogsID As Integer
        Dim sCmd As String
        Dim cmd As SqlCommand
        cmd = New SqlCommand
        cmd.Connection = m_Conn
        cmd.CommandType = CommandType.Text

        ' The assignment's current LogsID decides below whether a log row is created or reused.
        ' Zero or less, including the Null set by WriteAssignmentDTO, means no log exists yet.
        sCmd = "select LogsID from dbo.AssignmentDTO where DosimeterID = " & lLocalDosimeterID.ToString
        lLogsID = ExecuteScalar(m_Conn, sCmd, False)

        Try
            ' A SUCCESS response writes nothing and returns 0, so any log already linked to the
            ' assignment stays as it was.
            If ar.result = DosiCon.responseResult.SUCCESS Then
                Return 0
            End If
            ' The enum value of the result is stored as its number; for example, a result whose
            ' underlying value is 3 is written as BRABEZA_Result = 3.
            lRes = ar.result

            'Check if log record exists
            If lLogsID <= 0 Then
                ' insert
                m_Msg = "insert"
                ' A new log row gets Status 0, the server time and isFromBRABEZA = 1. Passing True
                ' makes ExecuteScalar return the new row's ID, which becomes lLogsID for the link
                ' and the message rows.
                sCmd = "insert into dbo.DosiConLogs (Status, TimeStamp, Info, Exeption, isFromBRABEZA, BRABEZA_Result) values (0, GetDate(), Null, Null, 1, " & lRes.ToString & ")"
                lLogsID = ExecuteScalar(m_Conn, sCmd, True)
            Else
                'update
                m_Msg = "update"
                ' An existing log row is reused rather than duplicated; only its timestamp and
                ' result change.
                sCmd = "update dbo.DosiConLogs set TimeStamp = GetDate(), BRABEZA_Result = " & lRes.ToString & " where ID = " & lLogsID.ToString
                lRes = ExecuteQuery(m_Conn, sCmd, "")
            End If

            ' Runs for both branches, so the assignment points at the log row whether that row was
            ' just created or already existed.
            sCmd = "update dbo.AssignmentDTO set LogsID = " & lLogsID.ToString & " where DosimeterID = " & lLocalDosimeterID.ToString
            lRes = ExecuteQuery(m_Conn, sCmd, "")

            If Not IsNothing(ar.responseEntryList) Then
                m_Msg = "Save responseEntryList"
                ' Messages from an earlier response for the same log are deleted first, so a
                ' repeated response replaces the message list instead of adding to it.
                sCmd = "delete from ResponseMessageLogs where LogsID = " & lLogsID.ToString
                lRes = ExecuteQuery(m_Conn, sCmd, "")

                ' The loop covers indices 0 to the array's upper bound; an empty array has upper
                ' bound -1, so no message row is inserted.
                For lRes = 0 To ar.responseEntryList.GetUpperBound(0)
                    Dim oMessage As New DosiCon.assignmentResponseMessage
                    oMessage = ar.responseEntryList(lRes)
                    ' The log ID is joined into the text, while the per-message fields are bound
                    ' by name; messageCode is optional and carries its Specified flag.
                    sCmd = "insert into dbo.ResponseMessageLogs ( LogsId, Severity, MessageCode, AdditionalInfo) values (" & lLogsID.ToString & ", @Severity, @MessageCode, @AdditionalInfo)"
                    cmd.CommandText = sCmd
                    SetCmdParameter(cmd, "Severity", oMessage.severity, True)
                    SetCmdParameter(cmd, "MessageCode", oMessage.messageCode, oMessage.messageCodeSpecified)
                    SetCmdParameter(cmd, "AdditionalInfo", oMessage.additionalInfo, True)
                    ' An exception on any message leaves the rows inserted before it in place,
                    ' because the statements run one by one without a transaction.
                    cmd.ExecuteNonQuery()
                Next
            End If

            Return 0
        Catch ex As Exception
            SetMessageError(m_Msg & ": " & ex.Message)
            Return -1
        Finally
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Inserts or Updates AvailableDosimeterDTO into database. New Available have to be added to owner.
    ''' </summary>
    ''' <param name="oAvailable"></param>
    ''' <returns>0 on sucess, -1 on Error</returns>
    ''' <remarks></remarks>
    Public Function WriteAvailable(ByVal oAvailable As DosiCon.availableDosimeterDTO) As Integer

        ' No identifier or DTO is written while the connection is closed.
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        ' Check connection 
        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            Return -1
        End If

        'Write DosimeterIdentifier and get Local available ID
        Dim lLocalAvailableID As Integer
        ' The identifier row for the external dosimeterKey is inserted or updated first, and its
        ' local ID becomes the key for AvailableDosimeterDTO; zero or less stops the write.
        lLocalAvailableID = WriteDosimeterIdentifier(oAvailable.dosimeterId)

        If lLocalAvailableID <= 0 Then
            Return -1
        End If

        'Write Available DTO
        If WriteAvailableDTO(oAvailable, lLocalAvailableID) < 0 Then
            ' WriteAvailableDTO has already reported its own error, so only -1 is passed on here.
            Return -1
        End If

        Dim lRes As Integer
        Dim sCmd As String

        'Set IsNew
        sCmd = "update [dbo].[AvailableDosimeterDTO] set IsNew = 1 where DosimeterID = " & lLocalAvailableID.ToString
        ' IsNew = 1 is set after every successful DTO write, whether the row was inserted or
        ' updated. lRes is not inspected, so the return value reflects only the two writes above.
        lRes = ExecuteQuery(m_Conn, sCmd, "")

        Return 0
    End Function

    ''' <summary>
    ''' Insert or Update a complete available entry
    ''' If not found create entry into AvailableDosimeterDTO db table.
    ''' Is used when an available is provided as owner in employee or company request
    ''' </summary>
    ''' <param name="ad">available as DosiCon.availableDosimeterDTO to write</param>
    ''' <param name="lLocalAvailableID">available dosimeter ID used for try to update</param>
    ''' <returns>0 on sucess, -1 on Error</returns>
    ''' <remarks></remarks>
    Public Function WriteAvailableDTO(ByVal ad As DosiCon.availableDosimeterDTO, ByVal lLocalAvailableID As Integer) As Integer

        ' This method does not check the connection state itself; WriteAvailable checks it before
        ' calling here.
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        Dim lAssignedEmployeeID As Integer
        Dim lLocalAvailableDTOID As Integer
        Dim lLocalCompanyID As Integer

        ' lAssignedEmployeeID stays 0 when no employee is given; that 0 is later bound as Nothing.
        If Not IsNothing(ad.assignedEmployeeId) Then
            lAssignedEmployeeID = GetEmployeeID(CInt(ad.assignedEmployeeId.employeeKey))
        End If
        ' The company must already exist locally. Only a lookup result of exactly 0 aborts, with
        ' the text left in m_Msg.
        lLocalCompanyID = GetCompanyID(CInt(ad.companyId.companyKey))
        If lLocalCompanyID = 0 Then
            m_Msg = "companyKey " & ad.companyId.companyKey.ToString & " nicht gefunden"
            Return -1
        End If

        ' insert or update owner
        Dim cmd As SqlCommand
        Dim sCmd As String
        cmd = New SqlCommand
        cmd.CommandType = CommandType.Text

        ' The DTO row is found by the local dosimeter identifier ID, which gives one
        ' available-dosimeter row per dosimeter.
        sCmd = "select ID from dbo.AvailableDosimeterDTO where dosimeterId = " & lLocalAvailableID.ToString
        lLocalAvailableDTOID = ExecuteScalar(m_Conn, sCmd, False)

        Try
            'Check if record exists
            If lLocalAvailableDTOID <= 0 Then
                ' insert
                m_Msg = "insert"
                sCmd = "insert into dbo.AvailableDosimeterDTO (dosimeterId, dosimeterType, dosimeterSpecificationName, wearingPeriodeType, " & _
                    "shippingDate, deliveryNoteNumber, companyId, assignedEmployeeId, wearingStartDate, " & _
                    "wearingEndDate, maximumWearingEndDate, nonLegal, unworn, dosimeterFunction, radiationCodeN, lastModified, lastSynchronized) " & _
                    "values ( @dosimeterId, @dosimeterType, @dosimeterSpecificationName, @wearingPeriodeType, " & _
                    "@shippingDate, @deliveryNoteNumber, @companyId, @assignedEmployeeId, @wearingStartDate, " & _
                    "@wearingEndDate, @maximumWearingEndDate, @nonLegal, @unworn, @dosimeterFunction, @radiationCodeN, @lastModified, @lastSynchronized)"
            Else
                'update
                m_Msg = "update"
                ' The update takes lastSynchronized from the server clock via GetDate(), while the
                ' insert uses the client's Now bound below. The @lastSynchronized parameter is
                ' bound in both cases, but only the insert text uses it.
                sCmd = "update dbo.AvailableDosimeterDTO set dosimeterId = @dosimeterId, dosimeterType = @dosimeterType, dosimeterSpecificationName = @dosimeterSpecificationName, wearingPeriodeType = @wearingPeriodeType, shippingDate = @shippingDate, " & _
                    "deliveryNoteNumber = @deliveryNoteNumber, companyId = @companyId, assignedEmployeeId = @assignedEmployeeId, wearingStartDate = @wearingStartDate, wearingEndDate = @wearingEndDate, maximumWearingEndDate = @maximumWearingEndDate, " & _
                    "nonLegal = @nonLegal, unworn = @unworn, dosimeterFunction = @dosimeterFunction, radiationCodeN = @radiationCodeN, lastModified = @lastModified, lastSynchronized = GetDate() where ID = " & lLocalAvailableDTOID.ToString
            End If

            cmd.Connection = m_Conn
            cmd.CommandText = sCmd

            ' The parameters are matched by name, so their binding order need not follow the
            ' column order in either statement.
            SetCmdParameter(cmd, "dosimeterId", lLocalAvailableID, True)
            SetCmdParameter(cmd, "dosimeterType", ad.dosimeterType, True)
            SetCmdParameter(cmd, "dosimeterSpecificationName", ad.dosimeterSpecificationName, True)
            SetCmdParameter(cmd, "wearingPeriodeType", ad.wearingPeriodeType, True)
            SetCmdParameter(cmd, "shippingDate", ad.shippingDate, True)
            SetCmdParameter(cmd, "deliveryNoteNumber", ad.deliveryNoteNumber, True)
            SetCmdParameter(cmd, "companyId", lLocalCompanyID, True)
            SetCmdParameter(cmd, "wearingStartDate", ad.wearingStartDate, True)
            SetCmdParameter(cmd, "wearingEndDate", ad.wearingEndDate, True)
            SetCmdParameter(cmd, "maximumWearingEndDate", ad.maximumWearingEndDate, True)
            SetCmdParameter(cmd, "nonLegal", ad.nonLegal, True)
            SetCmdParameter(cmd, "unworn", ad.unworn, True)
            SetCmdParameter(cmd, "dosimeterFunction", ad.dosimeterFunction, True)
            SetCmdParameter(cmd, "lastModified", ad.lastModified, True)
            SetCmdParameter(cmd, "lastSynchronized", Now, True)

            ' Example: an entry with no assignedEmployeeId keeps lAssignedEmployeeID at 0, and the
            ' parameter is bound with Nothing. A mapped employee binds the local employee ID
            ' instead.
            If lAssignedEmployeeID = 0 Then
                SetCmdParameter(cmd, "assignedEmployeeId", Nothing, True)
            Else
                SetCmdParameter(cmd, "assignedEmployeeId", lAssignedEmployeeID, True)
            End If

            SetCmdParameter(cmd, "radiationCodeN", ad.radiationCodeN, ad.radiationCodeNSpecified)

            cmd.ExecuteNonQuery()
            Return 0
        Catch ex As Exception
            SetMessageError(m_Msg & ": " & ex.Message)
            Return -1
        Finally
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Copies companyDTO to table companyDTO. Available is set
    ''' </summary>
    ''' <param name="oCompany">Company to write into db</param>
    ''' <returns>0 on sucess, -1 on error</returns>
    ''' <remarks></remarks>
    Public Function WriteCompany(ByVal oCompany As DosiCon.companyDTO) As Integer

        Dim lRes As Integer

        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        ' Check connection 
        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            Return -1
        End If

        'Write companyIdent
        Dim lLocalCompanyID As Integer

        ' The identifier row is written first because its local ID is the key for both companyDTO
        ' and companyAddressDTO.
        lLocalCompanyID = WriteCompanyIdentifier(oCompany.companyId)
        If lLocalCompanyID <= 0 Then
            Return -1
        End If

        'Write CompanyDTO
        If WriteCompanyDTO(oCompany, lLocalCompanyID) < 0 Then
            ' WriteCompanyDTO has already reported its error; the Available flag and the address
            ' are skipped.
            Return -1
        End If

        'Set Available
        lRes = ExecuteQuery(m_Conn, "update dbo.companyDTO set Available = 1 where ID = " & lLocalCompanyID.ToString, "")

        'WriteAddress
        If WriteCompanyAddressDTO(oCompany.mainAddress, lLocalCompanyID) < 0 Then
            ' The address is written last, after Available = 1 is set. A missing mainAddress
            ' returns 0 there, so a company without an address still counts as a success.
            Return -1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Insert oder Update a companyAddressDTO record.ID's are used if available
    ''' </summary>
    ''' <param name="oAddress">companyAddressDTO to write</param>
    ''' <param name="lLocalCompanyID">Local companyID</param>
    ''' <returns>0 on sucess, -1 on error</returns>
    ''' <remarks></remarks>
    Public Function WriteCompanyAddressDTO(ByVal oAddress As DosiCon.companyAddressDTO, ByVal lLocalCompanyID As Integer) As Integer

        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        ' A missing address is not an error; nothing is written and the caller sees success.
        If IsNothing(oAddress) Then
            Return 0
        End If

        Dim lRes As Integer
        Dim lAddressType As Integer
        Dim cmd As SqlCommand
        Dim sCmd As String
        cmd = New SqlCommand

        cmd.CommandType = CommandType.Text

        ' The address type enum's name is translated to its numeric Nr in the eAddressType lookup
        ' table. That Nr, not the name, is what is stored and matched in companyAddressDTO.
        sCmd = "select Nr from dbo.eAddressType where Name = '" & oAddress.addressType.ToString & "'"
        lAddressType = ExecuteScalar(m_Conn, sCmd, False)

        'If not resolved preset to 0
        If lAddressType < 0 Then
            ' An unresolved type falls back to 0, so all unknown address types of one company
            ' share the same row.
            lAddressType = 0
        End If

        ' A company has at most one address row per address type, and the existing one is found by
        ' the pair companyId and addressType.
        sCmd = "select ID from dbo.CompanyAddressDTO where companyId = " & lLocalCompanyID.ToString & " and addressType = " & lAddressType.ToString
        lRes = ExecuteScalar(m_Conn, sCmd, False)

        Try
            'Check if record exists
            If lRes <= 0 Then
                'insert
                m_Msg = "insert"
                sCmd = "insert into dbo.companyAddressDTO (companyId, addressType, nameLine1, nameLine2, " & _
                    "nameLine3, additionalLine, postalCode, city, pobox, street, houseNumber, country) " & _
                    "values ( @companyId, @addressType, @nameLine1, @nameLine2, @nameLine3, @additionalLine, @postalCode, @city, @pobox, @street, @houseNumber, @country)"
            Else
                'update
                m_Msg = "update"
                sCmd = "update dbo.companyAddressDTO set companyId = @companyId, addressType = @addressType, nameLine1 = @nameLine1, nameLine2 = @nameLine2, " & _
                        "nameLine3 = @nameLine3, additionalLine = @additionalLine, postalCode = @postalCode, city = @city, pobox = @pobox, street = @street, houseNumber = @houseNumber, country = @country where ID = " & lRes.ToString
            End If

            cmd.Connection = m_Conn
            cmd.CommandText = sCmd

            ' These parameters are bound after the statement text is set, but they are resolved by
            ' name when the command executes, so the order of binding does not matter.
            SetCmdParameter(cmd, "companyId", lLocalCompanyID, True)
            SetCmdParameter(cmd, "addressType", lAddressType, True)
            SetCmdParameter(cmd, "nameLine1", oAddress.nameLine1, True)
            SetCmdParameter(cmd, "postalCode", oAddress.postalCode, True)
            SetCmdParameter(cmd, "city", oAddress.city, True)
            SetCmdParameter(cmd, "nameLine2", oAddress.nameLine2, True)
            SetCmdParameter(cmd, "nameLine3", oAddress.nameLine3, True)
            SetCmdParameter(cmd, "additionalLine", oAddress.additionalLine, True)
            SetCmdParameter(cmd, "pobox", oAddress.pobox, True)
            SetCmdParameter(cmd, "street", oAddress.street, True)
            SetCmdParameter(cmd, "houseNumber", oAddress.houseNumber, True)
            SetCmdParameter(cmd, "country", oAddress.country, True)

            cmd.ExecuteNonQuery()
            Return 0
        Catch ex As Exception
            SetMessageError(m_Msg & ": " & ex.Message)
            Return -1
        Finally
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Insert or Update a companyDTO.ID's are used if available
    ''' </summary>
    ''' <param name="ce">companyDTO as DosiCon.companyDTO to write</param>
    ''' <param name="lLocalCompanyID">Company ID as int used for try to update</param>
    ''' <returns>0 on sucess, -1 on Error</returns>
    ''' <remarks></remarks>
    Public Function WriteCompanyDTO(ByVal ce As DosiCon.companyDTO, ByVal lLocalCompanyID As Integer) As Integer

        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        Dim lRes As Integer
        Dim cmd As SqlCommand
        Dim sCmd As String
        cmd = New SqlCommand

        cmd.CommandType = CommandType.Text

        ' CompanyDTO rows are keyed by the local CompanyIdentifier ID, which gives one DTO row per
        ' company identifier.
        sCmd = "select ID from dbo.CompanyDTO where companyId = " & lLocalCompanyID.ToString
        lRes = ExecuteScalar(m_Conn, sCmd, False)
        Try

            'Check if record exists
            If lRes <= 0 Then
                'insert
                m_Msg = "insert"
                ' The column companyClassification2 is filled from the parameter
                ' @companyClassification, which is bound with its Specified flag below.
                sCmd = "insert into dbo.CompanyDTO (companyId, name, companyActive, companyClassification2, ustid, " & _
                    "phoneNumber, faxNumber, lastModified, lastSynchronized) " & _
                    "values ( @companyId, @name, @companyActive, @companyClassification, @ustid, " & _
                    "@phoneNumber, @faxNumber, @lastModified, @lastSynchronized)"
            Else
                'update
                m_Msg = "update"
                ' The update leaves companyId unchanged and sets lastSynchronized by server time.
                ' The @companyId and @lastSynchronized parameters bound below are used only by the
                ' insert.
                sCmd = "update dbo.CompanyDTO set name = @name, companyActive = @companyActive, " & _
                    "companyClassification2 = @companyClassification,  ustid = @ustid, phoneNumber = @phoneNumber, " & _
                    "faxNumber = @faxNumber, lastModified = @lastModified, lastSynchronized = GetDate() where ID = " & lRes.ToString
            End If
            cmd.Connection = m_Conn
            cmd.CommandText = sCmd

            SetCmdParameter(cmd, "companyId", lLocalCompanyID, True)
            SetCmdParameter(cmd, "name", ce.name, True)
            SetCmdParameter(cmd, "companyActive", ce.companyActive, True)
            SetCmdParameter(cmd, "lastModified", ce.lastModified, True)
            SetCmdParameter(cmd, "lastSynchronized", Now, True)

            SetCmdParameter(cmd, "companyClassification", ce.companyClassification, ce.companyClassificationSpecified)
            SetCmdParameter(cmd, "ustid", ce.ustid, True)
            SetCmdParameter(cmd, "phoneNumber", ce.phonenumber, True)
            SetCmdParameter(cmd, "faxNumber", ce.faxnumber, True)

            cmd.ExecuteNonQuery()
            Return 0
        Catch ex As Exception
            SetMessageError(m_Msg & ": " & ex.Message)
            Return -1
        Finally
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Insert oder Update a companyIdentifier record
    ''' </summary>
    ''' <param name="ci">companyIdentifier as DosiCon.companyIdentifier to write</param>
    ''' <returns>company ID</returns>
    ''' <remarks></remarks>
    Public Function WriteCompanyIdentifier(ByVal ci As DosiCon.companyIdentifier) As Integer
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name

        Dim lLocalID As Integer
        Dim lRes As Integer
        Dim sCmd As String

        ' The external companyKey is mapped to the local identifier ID; a value above zero means
        ' the identifier already exists and is updated.
        lLocalID = GetCompanyID(CInt(ci.companyKey))
        If lLocalID > 0 Then
            m_Msg = "update"

            ' update
            sCmd = "update dbo.CompanyIdentifier set companyKey = " + ci.companyKey.ToString + ", awstCompanyNumber = '" + Replace(ci.awstCompanyNumber, "'", "''") + "', lastSynchronized = GetDate() where ID = " + lLocalID.ToString
        Else
            ' Both branches embed awstCompanyNumber as a quoted literal with each single quote
            ' doubled, so a value such as O'Neil is stored unchanged.
            m_Msg = "insert"

            ' insert
            sCmd = "insert into dbo.CompanyIdentifier (companyKey, awstCompanyNumber, lastSynchronized) " + _
                "values (" & ci.companyKey.ToString & ", '" & Replace(ci.awstCompanyNumber, "'", "''") & "', GetDate())"
        End If

        ' True is passed only for the insert, so that ExecuteScalar returns the new row's ID; the
        ' update needs no returned value.
        lRes = ExecuteScalar(m_Conn, sCmd, IIf(lLocalID > 0, False, True))
        ' Only -1 counts as failure here. The caller treats any result of zero or less as failure.
        If lRes = -1 Then
            sCmd = m_Msg & " companyKey = " & ci.companyKey.ToString
            SetMessageError(sCmd)
            Return lRes
        End If

        ' return local company ID
        If lLocalID = 0 Then
            ' After an insert lLocalID was 0, so the ID returned by ExecuteScalar becomes the
            ' result. After an update the known ID is returned.
            lLocalID = lRes
        End If


        Return lLocalID
    End Function

    ''' <summary>
    ''' Writes the current m_User, m_Password and m_URLType into DosiConConnection. The statement
    ''' has no WHERE clause, so every row in that table gets the same values. A closed connection
    ''' returns silently, and exceptions are not caught here, so they reach the caller.
    ''' </summary>
    Public Sub WriteConnectionParameter()
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        ' Check connection 
        If m_Conn.State = ConnectionState.Closed Then
            Exit Sub
        End If

        Dim cmd As SqlCommand
        cmd = New SqlCommand
        cmd.CommandType = CommandType.Text
        cmd.CommandText = "update dbo.DosiConConnection set Username = @User, Password = @Password, URLType = @URLType"
        cmd.Parameters.AddWithValue("@User", m_User)
        cmd.Parameters.AddWithValue("@Password", m_Password)
        cmd.Parameters.AddWithValue("@URLType", m_URLType)

        cmd.Connection = m_Conn
        cmd.ExecuteNonQuery()

        cmd.Dispose()
    End Sub

    ''' <summary>
    ''' Inserts one dose value and returns its new identity, or -1. This method does not check the
    ''' connection state and does not use lResultID.
    ''' </summary>
    Public Function WriteDoseValueDTO(ByVal oDose As DosiCon.doseValueDTO, ByVal lResultID As Long) As Integer
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        Dim lRes As Integer
        Dim cmd As SqlCommand
        Dim sCmd As String
        cmd = New SqlCommand
        cmd.CommandType = CommandType.Text
        cmd.Connection = m_Conn
        ' scope_identity() runs in the same batch as the insert, so it returns the identity
        ' created by this insert, cast to int so that ExecuteScalar yields a whole number.
        sCmd = "insert into DoseValueDTO (value, legal, MeasurementCategory, lastSynchronized) values (@value, @legal, @MeasurementCategory, @lastSynchronized); select cast(scope_identity() as int);"
        cmd.CommandText = sCmd

        Try
            SetCmdParameter(cmd, "value", oDose.value, True)
            SetCmdParameter(cmd, "legal", oDose.legal, True)
            SetCmdParameter(cmd, "MeasurementCategory", oDose.measurementCategory, oDose.measurementCategorySpecified)
            SetCmdParameter(cmd, "lastSynchronized", Now, True)
            ' ExecuteScalar returns an Object, which is converted to Integer on assignment. A
            ' result of zero or less is reported as a failed insert.
            lRes = cmd.ExecuteScalar
            If lRes <= 0 Then
                SetMessageError("Insert DoseValue misslungen")
                Return -1
            End If

            Return lRes
        Catch ex As Exception
            SetMessageError(ex.Message)
            Return -1
        Finally
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Does for dosimeters what WriteCompanyIdentifier does for companies: it returns the existing
    ''' local ID after an update, or the new ID after an insert, and -1 on failure.
    ''' </summary>
    Public Function WriteDosimeterIdentifier(ByVal ai As DosiCon.dosimeterIdentifier) As Integer
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name

        Dim lLocalID As Integer
        Dim lRes As Integer
        Dim sCmd As String

        ' The external dosimeterKey is mapped to the local identifier ID; a value above zero
        ' selects the update branch.
        lLocalID = GetAvailableDosimeterID(CInt(ai.dosimeterKey))
        If lLocalID > 0 Then
            ' update
            m_Msg = "update"
            sCmd = "update dbo.DosimeterIdentifier set dosimeterKey = " + ai.dosimeterKey.ToString + ", awstDosimeterNumber = '" + Replace(ai.awstDosimeterNumber, "'", "''") + "', lastSynchronized = GetDate() where ID = " + lLocalID.ToString
        Else
            m_Msg = "insert"
            ' insert
            sCmd = "insert into dbo.DosimeterIdentifier (dosimeterKey, awstDosimeterNumber, lastSynchronized) values (" & ai.dosimeterKey.ToString & ", '" & Replace(ai.awstDosimeterNumber, "'", "''") & "', GetDate())"
        End If

        ' True is passed for the insert so the new identity comes back in lRes; in the update
        ' branch lRes is only checked for -1.
        lRes = ExecuteScalar(m_Conn, sCmd, IIf(lLocalID > 0, False, True))

        If lRes = -1 Then
            sCmd = m_Msg & " dosimeterKey = " & ai.dosimeterKey.ToString
            SetMessageError(sCmd)
            Return lRes
        End If

        ' return local dosimeter id
        If lLocalID = 0 Then
            lLocalID = lRes
        End If

        Return lLocalID
    End Function

    ''' <summary>
    ''' Insert or Update a complete employee entry
    ''' </summary>
    ''' <param name="ed">Employee as DosiCon.employeeDTO to write into database</param>
    ''' <returns>0 if success, -1 on error</returns>
    ''' <remarks></remarks>
    Public Function WriteEmployee(ByVal ed As DosiCon.employeeDTO) As Integer
        m_CurrentMethod = Reflection.MethodBase.GetCurrentMethod.Name
        ' m_Err is cleared at the start, so any error text afterwards comes from this employee
        ' write alone.
        m_Err = ""

        ' Check connection 
        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            Return -1
        End If

        Dim lLocalCompanyID As Integer
        Dim lLocalContextID As Integer
        Dim lLocalEmployeeDTOID As Integer
        Dim lLocalEmployeeID As Integer
        Dim lLocalPersonID As Integer

        Dim lRes As Integer
        Dim sMsg As String

        ' Get companyID (is key):  
        lLocalCompanyID = GetCompanyID(CInt(ed.companyId.companyKey))

        ' Employees are written only for companies that already exist locally, so WriteCompany
        ' must have run for that companyKey first.
        If lLocalCompanyID <= 0 Then
            sMsg = "companyId zu companyKey " & ed.companyId.companyKey.ToString & " nicht gefunden"
            SetMessageError(sMsg)
            Return -1
        End If

        ' write employeeIdentfier
        lLocalEmployeeID = WriteEmployeeIdentifier(ed.employeeId)
        ' WriteEmployeeIdentifier supplies the local employee ID, which is part of the key for the
        ' person, DTO and context lookups that follow.
        If lLocalEmployeeID <= 0 Then
            ' error
            Return -1
        End If

        If Setting.DevMode Then
        End If

        ' write PersonData (insert/update)
        lLocalPersonID = WriteEmployeePersonDTO(ed.personData, lLocalEmployeeID, lLocalCompanyID)
        ' Only a negative person ID is an error here, so 0 passes on as a person ID.
        If lLocalPersonID < 0 Then
            ' error
            Return -1
        End If

        ' An EmployeeDTO row is identified by the combination of employee, company and person IDs,
        ' so the same employee under another company gets its own row.
        lLocalEmployeeDTOID = GetEmployeeDTOID(lLocalEmployeeID, lLocalCompanyID, lLocalPersonID)

        ' maybe no employeeDTO
        If lLocalEmployeeDTOID <= 0 Then
            ' insert employeeDTO without context
            lLocalEmployeeDTOID = InsertEmployeeDTO(ed, lLocalEmployeeID, lLocalCompanyID, lLocalPersonID)
            ' A new EmployeeDTO is inserted without context data; the context link is added in the
            ' steps below.
            If lLocalEmployeeDTOID <= 0 Then
                ' error
                Return -1
            End If
        End If

        ' Check if employeeDTO has contextDTO
        lLocalContextID = GetEmployeeContextDTOID(lLocalEmployeeID, lLocalCompanyID, lLocalPersonID)
        ' When a context row already exists for this employee, the DTO is linked to it before the
        ' context is rewritten.
        If lLocalContextID > 0 Then
            sMsg = "update dbo.EmployeeDTO set contextData = " & lLocalContextID.ToString & " where ID = " & lLocalEmployeeDTOID.ToString
            lRes = ExecuteQuery(m_Conn, sMsg, "")
        End If

        ' Write contextData (insert/update)
        lLocalContextID = WriteEmployeeContextDTO(ed.contextData, lLocalContextID)
        ' Passing 0 forces an insert, and an existing ID forces an update. Either way the returned
        ' context ID must be positive.
        If lLocalContextID <= 0 Then
            SetMessageError("WriteEmployeeContextDTO misslungen: " & lLocalEmployeeID.ToString & ", " & lLocalCompanyID.ToString & ", " & lLocalPersonID.ToString)
            Return -1
        End If

        ' update employeeDTO set ContextDTO if any
        If UpdateEmployeeDTO(ed, lLocalEmployeeDTOID, lLocalContextID) = -1 Then
            ' Only -1 from UpdateEmployeeDTO counts as failure; that call stores the final context
            ' ID in the DTO row.
            SetMessageError("update EmployeeDTO.contextDTO misslungen: " & lLocalEmployeeID.ToString & ", " & lLocalCompanyID.ToString & ", " & lLocalPersonID.ToString)
            Return -1
        End If

        ' The write order is identifier, person data, EmployeeDTO, context, then the DTO update.
        ' Each step needs an ID produced by an earlier one.
        Return 0

    End Function

    ''' <summary>
    ''' Insert or Update employeeDTO.contextData
    ''' </summary>
    ''' <param name="ec">EmployeeDTO.contextData as DosiCon.employeeContextDTO will be inserted/updated</param>
    ''' <param name="lLocalContextID">Try to update if know. 0 forces insert</param>
    ''' <returns>contextID or -1 on error</returns>
    ''' <remarks></remarks>
    Public Function WriteEmployeeContextDTO(ByVal ec As DosiCon.employeeContextDTO, ByVal lLocalContextID As Integer) As Integer
        ' This method does not check the connection state; WriteEmployee checks it before calling
        ' here.
        Dim sCmd As String = ""
        Dim cmd As New SqlCommand

        cmd.Connection = m_Conn
        cmd.CommandType = CommandType.Text

        ' check parameter
        If IsNothing(ec) Then
            ' Initialize employeeContext
            ec = New DosiCon.employeeContextDTO
            With ec
                ' A missing context is replaced by defaults: the RAD_PROT monitoring reason, no
                ' radiation codes specified, and reactor and openSubstance set to False. A context
                ' row is therefore written even when none was supplied.
                .monitoringReason = DosiCon.monitoringReason.RAD_PROT
                .radiationCodeESpecified = False
                .radiationCodeNSpecified = False
                .radiationCodeXSpecified = False
                .reactor = False
                .openSubstance = False
            End With
        End If

        Try
            ' All parameters are bound before the statement is chosen, because the insert and
            ' update texts use the same parameter names.
            SetCmdParameter(cmd, "monitoringReason", ec.monitoringReason, True)
            SetCmdParameter(cmd, "radiationCodeE", ec.radiationCodeE, ec.radiationCodeESpecified)
            SetCmdParameter(cmd, "radiationCodeN", ec.radiationCodeN, ec.radiationCodeNSpecified)
            SetCmdParameter(cmd, "radiationCodeX", ec.radiationCodeX, ec.radiationCodeXSpecified)
            SetCmdParameter(cmd, "reactor", ec.reactor, True)
            SetCmdParameter(cmd, "openSubstance", ec.openSubstance, True)
            SetCmdParameter(cmd, "nuclide1", ec.nuclide1, True)
            SetCmdParameter(cmd, "nuclide2", ec.nuclide2, True)
            SetCmdParameter(cmd, "nuclide3", ec.nuclide3, True)
            SetCmdParameter(cmd, "lastSynchronized", Now, True)

            If lLocalContextID <= 0 Then

                m_Msg = "insert"
                sCmd = "insert into dbo.EmployeeContextDTO ( " & _
                       "monitoringReason, radiationCodeE, radiationCodeN, radiationCodeX, " & _
                       "reactor, openSubstance, nuclide1, nuclide2, nuclide3, lastSynchronized) " & _
                       "values ( " & _
                       "@monitoringReason, @radiationCodeE, @radiationCodeN, @radiationCodeX, " & _
                       "@reactor, @openSubstance, @nuclide1, @nuclide2, @nuclide3, @lastSynchronized); select Scope_Identity()"

                cmd.CommandText = sCmd

                ' Scope_Identity returns the new row's ID from this insert's batch. That ID is
                ' converted to Integer and becomes the return value.
                lLocalContextID = cmd.ExecuteScalar

            Else
                ' update
                m_Msg = "update"
                sCmd = "update dbo.EmployeeContextDTO set " & _
                        "monitoringReason = @monitoringReason, " & _
                        "radiationCodeE = @radiationCodeE, " & _
                        "radiationCodeN = @radiationCodeN, " & _
                        "radiationCodeX = @radiationCodeX, " & _
                        "reactor = @reactor, " & _
                        "openSubstance = @openSubstance, " & _
                        "nuclide1 = @nuclide1, " & _
                        "nuclide2 = @nuclide2, " & _
                        "nuclide3 = @nuclide3, " & _
                        "lastSynchronized = @lastSynchronized " & _
                        "where ID = " & lLocalContextID.ToString

                cmd.CommandText = sCmd
                cmd.ExecuteNonQuery()
            End If

            ' After an update, the ID that was passed in is returned unchanged, so the caller
            ' receives a positive ID in both branches.
            Return lLocalContextID
        Catch ex As Exception
            SetMessageError(m_Msg & ": " & ex.Message)
            Return -1
        End Try
    End Function

End Class
