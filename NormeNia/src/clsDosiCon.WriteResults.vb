' Stores data objects from the DosiCon service (employee identifiers, persons, measurement results
' with remarks and dose values, shipped and lost dosimeters, enum texts) in SQL Server tables over
' the shared connection m_Conn. Most writers first look up an existing local row ID, then update
' that row or insert a new one and hand back its ID. A negative return, usually -1, means failure,
' and the reason is passed to SetMessageError or left in m_Msg. Result and shipment writes depend
' on order: the company must already exist, the dosimeter identifier is written next, then the
' main row, and only then the rows that point to its ID. clsBRABEZA separately holds its own
' connection and writes one fixed settings row.
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Data
Imports NormeNia.DosiCon
Imports System.Reflection
Imports EvtaRex.Basics
Imports System.Net.Mail
Imports System.Windows.Forms

Partial Public Class clsDosiCon

    Public Enum ClientMode

        Demo
        Test
        Prod

    End Enum

    ''' <summary>
    ''' LastSyncEventHandler carries a point in time and ProgressEventHandler an integer status;
    ''' Test below raises Progress with the values 0 to 100.
    ''' </summary>
    Public Delegate Sub LastSyncEventHandler(tSync As DateTime)
    Public Delegate Sub ProgressEventHandler(lStatus As Integer)

    ''' <summary>
    ''' Returns the local EmployeeIdentifier row ID for ei, updating the row if GetEmployeeID finds
    ''' one and inserting otherwise, or -1 on failure.
    ''' </summary>
    Public Function WriteEmployeeIdentifier(ei As employeeIdentifier) As Integer

        Dim sCmd As String
        Dim lLocalEmployeeID As Integer
        Dim lAnzLines As Integer

        ' Each writer in this class records its own name in the shared m_CurrentMethod before it
        ' does any lookup or write.
        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        ' In DevMode only, one fixed employeeKey halts execution at Debugger.Break; outside
        ' DevMode this block has no effect.
        If Setting.DevMode Then
            If ei.employeeKey.ToString = "811214" Then
                Debugger.Break()
            End If
        End If

        lLocalEmployeeID = GetEmployeeID(ei.employeeKey)

        If lLocalEmployeeID > 0 Then

            ' update
            m_Msg = "update"
            ' Apostrophes in awstEmployeeNumber are doubled so the value stays a single SQL string
            ' literal; for example ab'c is written as 'ab''c'.
            sCmd = "update dbo.EmployeeIdentifier set " & " employeeKey = " & ei.employeeKey.ToString & ", " &
                    "awstEmployeeNumber = '" & Replace(ei.awstEmployeeNumber, "'", "''") & "', " &
                    "lastSynchronized = GetDate() where ID = " & lLocalEmployeeID.ToString

            lAnzLines = ExecuteQuery(m_Conn, sCmd, "")
            ' ExecuteQuery's result is checked as a row count, and any count other than exactly 1
            ' (for example 0 when no row has that ID) is turned into -1.
            If lAnzLines <> 1 Then

                lLocalEmployeeID = -1

            End If

        Else

            ' insert
            m_Msg = "insert"
            sCmd = "insert into dbo.EmployeeIdentifier (employeeKey, awstEmployeeNumber, lastSynchronized) " &
                   "values (" & ei.employeeKey.ToString & ", " & "'" & Replace(ei.awstEmployeeNumber, "'", "''") & "', GetDate())"

            ' Inserts pass True as the last argument of ExecuteScalar and plain selects pass
            ' False; here the result is used directly as the new row's ID.
            lLocalEmployeeID = ExecuteScalar(m_Conn, sCmd, True)

        End If

        ' Only the mapping of the result is inside this Try, so an exception raised by
        ' ExecuteQuery or ExecuteScalar above leaves the method uncaught.
        Try

            If lLocalEmployeeID = -1 Then
                ' The error text combines the branch taken with the key, for example "update
                ' employeeKey = 42".
                sCmd = m_Msg & " employeeKey = " & ei.employeeKey.ToString
                SetMessageError(sCmd)
                WriteEmployeeIdentifier = -1
            Else
                WriteEmployeeIdentifier = lLocalEmployeeID
            End If

        Catch ex As Exception

            sCmd = m_Msg & " employeeKey = " & ei.employeeKey.ToString & ": " & ex.Message
            SetMessageError(sCmd)
            WriteEmployeeIdentifier = -1

        End Try

    End Function

    ''' <summary>
    ''' Returns the local EmployeePersonDTO ID for pd, using the person, employee and company IDs to
    ''' find an existing row, or -1 if an exception occurs.
    ''' </summary>
    Public Function WriteEmployeePersonDTO(pd As employeePersonDTO, lEmployeeID As Integer, lCompanyID As Integer) As Integer

        Dim sCmd As String
        Dim lLocalPersonID As Integer
        Dim oCmd As SqlCommand

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name
        lLocalPersonID = GetEmployeePersonDTOID(pd.awstPersonId, lEmployeeID, lCompanyID)

        oCmd = New SqlCommand
        oCmd.CommandType = CommandType.Text

        Try

            ' A lookup result of 0 or any negative number leads to an insert.
            If lLocalPersonID <= 0 Then
                ' insert
                m_Msg = "insert"
                ' The insert and the scope_identity select run as one batch, so ExecuteScalar
                ' below gets back the identity created by this insert.
                sCmd = "insert into dbo.EmployeePersonDTO " &
                       "( " &
                       "lastName, firstName, gender, dateOfBirth, nameOfBirth, placeOfBirth, radiationPassportNo, " &
                       "currentlyMonitored, jobClassification2, assignOnShipment, companyDivison,awstPersonID, " &
                       "degree, extPersonNumber, ssrNummer, Nationalitaet1, Nationalitaet2, RadProtArea, lastSynchronized" &
                       ") " &
                       "values " &
                       "( " &
                       "@lastName, @firstname, @gender, @dateOfBirth, @nameOfBirth, @placeOfBirth, @radiationPassportNo, @currentlyMonitored, @jobClassification, @assignOnShipment, @companyDivison,@awstPersonID, @degree, @extPersonNumber, @ssrNummer, @Nationalitaet1, @Nationalitaet2, @RadProtArea, @lastSynchronized); " &
                       "select cast(scope_identity() as int);"
            Else
                ' update
                m_Msg = "update"
                ' The update writes lastSynchronized from the server clock with GetDate(), while
                ' the insert uses the client's Now through @lastSynchronized; that parameter is
                ' added on both paths.
                sCmd = "update dbo.EmployeePersonDTO set " &
                       "lastName = @lastName, firstName = @firstName, gender = @gender, dateOfBirth = @dateOfBirth, nameOfBirth = @nameOfBirth, " &
                       "placeOfBirth = @placeOfBirth, radiationPassportNo = @radiationPassportNo, currentlyMonitored = @currentlyMonitored, " &
                       "jobClassification2 = @jobClassification, assignOnShipment = @assignOnShipment, companyDivison = @companyDivison, " &
                       "awstPersonID = @awstPersonID, degree = @degree, extPersonNumber = @extPersonNumber, " &
                       "ssrNummer = @ssrNummer, Nationalitaet1 = @Nationalitaet1, Nationalitaet2 = @Nationalitaet2, RadProtArea = @RadProtArea, lastSynchronized = GetDate() " &
                       "where ID = " & lLocalPersonID.ToString

            End If

            oCmd.Connection = m_Conn
            oCmd.CommandText = sCmd

            ' SqlClient binds parameters by name, so the order of these calls does not have to
            ' follow the column lists above.
            SetCmdParameter(oCmd, "lastName", pd.lastName, True)
            SetCmdParameter(oCmd, "firstName", pd.firstName, True)
            ' A specified DIVERS gender is saved as MALE; when genderSpecified is False the value
            ' is left as it is.
            If pd.genderSpecified And pd.gender = gender.DIVERS Then pd.gender = gender.MALE
            ' Fields that come with a ...Specified flag pass that flag as the last argument, and
            ' all other fields pass True.
            SetCmdParameter(oCmd, "gender", pd.gender, pd.genderSpecified)
            SetCmdParameter(oCmd, "dateOfBirth", pd.dateOfBirth, pd.dateOfBirthSpecified)
            SetCmdParameter(oCmd, "nameOfBirth", pd.nameOfBirth, True)
            SetCmdParameter(oCmd, "placeOfBirth", pd.placeOfBirth, True)
            SetCmdParameter(oCmd, "Nationalitaet1", pd.nationalitaet1, True)
            SetCmdParameter(oCmd, "currentlyMonitored", pd.currentlyMonitored, True)
            SetCmdParameter(oCmd, "jobClassification", pd.jobClassification, pd.jobClassificationSpecified)
            SetCmdParameter(oCmd, "RadProtArea", pd.radProtArea, pd.radProtAreaSpecified)
            SetCmdParameter(oCmd, "assignOnShipment", pd.assignOnShipment, True)
            SetCmdParameter(oCmd, "awstPersonID", pd.awstPersonId, True)
            SetCmdParameter(oCmd, "lastSynchronized", Now, True)
            SetCmdParameter(oCmd, "radiationPassportNo", pd.radiationPassportNo, True)
            SetCmdParameter(oCmd, "ssrNummer", pd.ssrNummer, True)
            SetCmdParameter(oCmd, "Nationalitaet2", pd.nationalitaet2, True)
            SetCmdParameter(oCmd, "companyDivison", pd.companyDivison, True)
            SetCmdParameter(oCmd, "degree", pd.degree, True)
            SetCmdParameter(oCmd, "extPersonNumber", pd.extPersonNumber, True)

            ' On the insert path ExecuteScalar reads the ID from the trailing select; on the
            ' update path the ID found by the lookup is kept.
            If lLocalPersonID <= 0 Then
                lLocalPersonID = CInt(oCmd.ExecuteScalar)
            Else
                oCmd.ExecuteNonQuery()
            End If

            If lLocalPersonID <= 0 Then

                ' nimm die neueste
                ' If the insert gave back no ID, the new row's ID is read back as the highest ID in
                ' EmployeePersonDTO, so this holds only while no other row is added to that
                ' table between the two statements.
                sCmd = "select max(ID) from EmployeePersonDTO"
                lLocalPersonID = ExecuteScalar(m_Conn, sCmd, False)

            End If

            WriteEmployeePersonDTO = lLocalPersonID

        Catch ex As Exception

            SetMessageError(m_Msg & ": " & ex.Message)
            WriteEmployeePersonDTO = -1

        Finally
            oCmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills the enum tables from the listed enum types, one DownloadENum call per table name; none
    ''' of the results is checked, and the function returns 0 in every case.
    ''' </summary>
    Private Function WriteEnums() As Integer

        Dim i As Integer

        i = DownloadENum("eAddressType", GetType(addressType))
        i = DownloadENum("eCompanyClassification2", GetType(companyClassification))
        i = DownloadENum("eCountry", GetType(country))
        i = DownloadENum("eDosimeterFunction", GetType(dosimeterFunction))
        i = DownloadENum("eDosimeterState", GetType(dosimeterState))
        i = DownloadENum("eDosimeterType", GetType(dosimeterType))
        i = DownloadENum("eGender", GetType(gender))
        i = DownloadENum("eJobClassification2", GetType(jobClassification))
        i = DownloadENum("eMeasurementCategory", GetType(measurementCategory))
        i = DownloadENum("eMeasurementRemark", GetType(measurementRemark))
        i = DownloadENum("eMonitoringReason", GetType(monitoringReason))
        i = DownloadENum("eRadiationCodeE", GetType(radiationCodeE))
        i = DownloadENum("eRadiationCodeN", GetType(radiationCodeN))
        i = DownloadENum("eRadiationCodeX", GetType(radiationCodeX))
        i = DownloadENum("eRadProtArea", GetType(radProtArea))
        i = DownloadENum("eResponseResult", GetType(responseResult))
        i = DownloadENum("eWearingPeriodType", GetType(wearingPeriodType))

        Return 0

    End Function

    ''' <summary>
    ''' Sets the Text of the row whose Name equals sKey in the table named by sENum, for example
    ''' sENum "eGender", sText "x", sKey "MALE" gives update dbo.eGender set Text = 'x' where Name =
    ''' 'MALE'.
    ''' </summary>
    Private Sub WriteENumText(sENum As String, sText As String, sKey As String)

        Dim sCmd As String
        Dim i As Integer

        ' Apostrophes in sText and sKey are doubled, but sENum is inserted unchanged as the table
        ' name.
        sCmd = "update dbo." & sENum & " set Text = '" & Replace(sText, "'", "''") & "'" & " where Name = '" & Replace(sKey, "'", "''") & "'"
        i = ExecuteQuery(m_Conn, sCmd, "")

    End Sub

    ''' <summary>
    ''' Stamps the server time on the download or upload column of the DosiConDownUpLoad row for
    ''' lAction and returns the count ExecuteQuery reports.
    ''' </summary>
    Public Function WriteLastDownUpLoad(lAction As Integer, bDownload As Boolean) As Integer

        Dim sCmd As String
        Dim lAnzLines As Integer

        ' IIf picks the column name; for example lAction 3 with bDownload False gives update
        ' dbo.DosiConDownUpLoad set LastUpLoad = GetDate() where Action = 3.
        sCmd = "update dbo.DosiConDownUpLoad set " & ("Last" & IIf(bDownload, "Down", "Up").ToString & "Load = GetDate()") & " where Action = " & lAction.ToString
        lAnzLines = ExecuteQuery(m_Conn, sCmd, "")

        Return lAnzLines

    End Function


    ''' <summary>
    ''' Makes sure a LostDosimeterDTO row exists for the local dosimeter ID and returns its ID; an
    ''' existing row is returned without changes.
    ''' </summary>
    Public Function WriteLostDosimeter(lDosimeterID As Integer) As Integer

        Dim lLocalLost As Integer
        Dim sCmd As String

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        ' A closed connection is reported and ends the call before any query runs.
        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            WriteLostDosimeter = -1
            Exit Function
        End If

        sCmd = "select ID from dbo.LostDosimeterDTO where dosimeterId = " & lDosimeterID.ToString
        lLocalLost = ExecuteScalar(m_Conn, sCmd, False)

        ' A lookup result of 0 or below, including -1, leads to the insert.
        If lLocalLost > 0 Then

            WriteLostDosimeter = lLocalLost

        Else

            Try

                sCmd = "insert into dbo.LostDosimeterDTO (dosimeterId) values (" & lDosimeterID.ToString & ")"
                WriteLostDosimeter = ExecuteScalar(m_Conn, sCmd, True)

            Catch ex As Exception

                SetMessageError(m_Msg & ": " & ex.Message)
                WriteLostDosimeter = -1

            End Try

        End If

    End Function

    ''' <summary>
    ''' Writes a measurement result. It returns 0 when written, 1 when a row with the same
    ''' resultIdentifier already exists, and -1 on failure. lLocalResultID gives the caller the
    ''' local row ID.
    ''' </summary>
    Public Function WriteResultDTO(oResult As measurementResultDTO, ByRef lLocalResultID As Integer) As Integer

        Dim sCmd As String
        Dim c As Integer
        Dim lDosimeterID As Integer
        Dim lLocalEmployeeID As Integer
        Dim l As Integer
        Dim oCmd As SqlCommand

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            WriteResultDTO = -1
            Exit Function
        End If

        oCmd = New SqlCommand

        ' prüfe, ob dieses result schon da ist
        sCmd = "select ID from dbo.MeasurementResultDTO where resultIdentifier = " & oResult.resultIdentifier.ToString
        ' An existing row ends the call with 1 and its ID in lLocalResultID, so a result already
        ' stored is never rewritten by this method.
        lLocalResultID = ExecuteScalar(m_Conn, sCmd, False)
        If lLocalResultID = -1 Then
            Return -1

        ElseIf lLocalResultID > 0 Then
            Return 1
        End If

        ' GetCompanyID returning 0 means the company is unknown; the result is rejected instead of
        ' being linked to no company.
        c = GetCompanyID(oResult.companyIdentifier.companyKey)

        ' die company muss schon da sein
        If c = 0 Then

            ' This check and the dosimeter check below only set m_Msg and do not call
            ' SetMessageError.
            m_Msg = "companyKey " & oResult.companyIdentifier.companyKey.ToString & " nicht gefunden"
            Return -1

        End If

        ' Dosimeter erzeugen oder aktualisieren
        lDosimeterID = WriteDosimeterIdentifier(oResult.dosimeterId)

        ' das Dosimeter muss schon da sein
        If lDosimeterID <= 0 Then

            m_Msg = "dosimeterKey " & oResult.dosimeterId.dosimeterKey.ToString & " nicht gefunden"

            Return -1

        End If

        ' The employee link is optional: with no employeeId, or one GetEmployeeID cannot resolve
        ' to a nonzero ID, the employeeId column is bound to Nothing.
        lLocalEmployeeID = 0
        If Not IsNothing(oResult.employeeId) Then
            lLocalEmployeeID = GetEmployeeID(oResult.employeeId.employeeKey)
        End If

        Try

            ' Once the existence check has passed, lLocalResultID is 0 here, so a new row is
            ' inserted and its ID comes from the scope_identity select.
            If lLocalResultID = 0 Then
                ' insert
                sCmd = "insert into dbo.MeasurementResultDTO " &
                       "( " &
                       "resultIdentifier, resultSheetNumber, parentResultSheetNumber, shippingDate,  " &
                       "companyIdentifier, dosimeterId,  awstDosimeterNumber, dosimeterSpecificationName, " &
                       "substituteResult, reportedInMonthlyReport, reportedInSpecialReport, " &
                       "employeeId, awstEmployee, lastName, firstName, companyDivison, " &
                       "wearingStartDate, wearingEndDate, x_gamma_dose, radiationQuality, " &
                       "neutron_dose, beta_dose, nonLegal, unworn, sentBackTooLate, rushMeasurement, " &
                       "parentResultIdentifier, lastSynchronized" &
                       ") " &
                       "values " &
                       "( " &
                       "@resultIdentifier, @resultSheetNumber, @parentResultSheetNumber, @shippingDate, " &
                       " " &
                       "@companyIdentifier, @dosimeterId,  @awstDosimeterNumber, @dosimeterSpecificationName, " &
                       "@substituteResult, @reportedInMonthlyReport, @reportedInSpecialReport, " &
                       "@employeeId, @awstEmployee, @lastName, @firstName, @companyDivison, " &
                       "@wearingStartDate, @wearingEndDate, @x_gamma_dose, @radiationQuality, " &
                       "@neutron_dose, @beta_dose, @nonLegal, @unworn, @sentBackTooLate, @rushMeasurement, " &
                       "@parentResultIdentifier, @lastSynchronized); " &
                       "select cast(scope_identity() as int);"

            Else
                ' update
                sCmd = "update dbo.MeasurementResultDTO set resultIdentifier = @resultIdentifier, resultSheetNumber = @resultSheetNumber, " &
                       "parentResultSheetNumber = @parentResultSheetNumber, shippingDate = @shippingDate, companyIdentifier = @companyIdentifier, " &
                       "dosimeterId = @dosimeterId, awstDosimeterNumber = @awstDosimeterNumber, dosimeterSpecificationName = @dosimeterSpecificationName, " &
                       "substituteResult = @substituteResult, reportedInMonthlyReport = @reportedInMonthlyReport, " &
                       "reportedInSpecialReport = @reportedInSpecialReport, employeeId = @employeeId, awstEmployee = @awstEmployee, " &
                       "lastName = @lastName, firstName = @firstName, companyDivison = @companyDivison, wearingStartDate = @wearingStartDate, " &
                       "wearingEndDate = @wearingEndDate, x_gamma_dose = @x_gamma_dose, radiationQuality = @radiationQuality, " &
                       "neutron_dose = @neutron_dose, beta_dose = @beta_dose, nonLegal = @nonLegal, unworn = @unworn, sentBackTooLate = @sentBackTooLate, rushMeasurement = @rushMeasurement, " &
                       "parentResultIdentifier = @parentResultIdentifier, lastSynchronized = @lastSynchronized " &
                       "where ID = " & lLocalResultID.ToString

            End If

            oCmd.CommandType = CommandType.Text
            oCmd.Connection = m_Conn
            oCmd.CommandText = sCmd

            SetCmdParameter(oCmd, "resultIdentifier", oResult.resultIdentifier, True)
            SetCmdParameter(oCmd, "resultSheetNumber", oResult.resultSheetNumber, True)
            SetCmdParameter(oCmd, "shippingDate", oResult.shippingDate, True)
            SetCmdParameter(oCmd, "companyIdentifier", c, True)
            SetCmdParameter(oCmd, "dosimeterId", lDosimeterID, True)
            SetCmdParameter(oCmd, "awstDosimeterNumber", oResult.awstDosimeterNumber, True)
            SetCmdParameter(oCmd, "dosimeterSpecificationName", oResult.dosimeterSpecificationName, True)
            SetCmdParameter(oCmd, "substituteResult", oResult.substituteResult, True)
            SetCmdParameter(oCmd, "reportedInMonthlyReport", oResult.reportedInMonthlyReport, True)
            SetCmdParameter(oCmd, "reportedInSpecialReport", oResult.reportedInSpecialReport, True)
            SetCmdParameter(oCmd, "wearingStartDate", oResult.wearingStartDate, True)
            SetCmdParameter(oCmd, "wearingEndDate", oResult.wearingEndDate, True)
            SetCmdParameter(oCmd, "nonLegal", oResult.nonLegal, True)
            SetCmdParameter(oCmd, "unworn", oResult.unworn, True)
            SetCmdParameter(oCmd, "sentBackTooLate", oResult.sentBackTooLate, True)
            SetCmdParameter(oCmd, "rushMeasurement", oResult.rushMeasurement, True)
            SetCmdParameter(oCmd, "lastSynchronized", Now, True)
            SetCmdParameter(oCmd, "parentResultIdentifier", oResult.parentResultIdentifier, True)
            SetCmdParameter(oCmd, "parentResultSheetNumber", oResult.parentResultSheetNumber, True)
            If lLocalEmployeeID = 0 Then
                SetCmdParameter(oCmd, "employeeId", Nothing, True)
            Else
                SetCmdParameter(oCmd, "employeeId", lLocalEmployeeID, True)
            End If
            SetCmdParameter(oCmd, "awstEmployee", oResult.awstEmployeeNumber, True)
            SetCmdParameter(oCmd, "lastName", oResult.lastName, True)
            SetCmdParameter(oCmd, "firstName", oResult.firstName, True)
            SetCmdParameter(oCmd, "companyDivison", oResult.companyDivison, True)
            SetCmdParameter(oCmd, "radiationQuality", oResult.radiationQuality, True)
            ' The three dose columns start out bound to Nothing. They are filled in below only
            ' after the dose rows exist, because WriteDoseValueDTO needs this result's ID.
            SetCmdParameter(oCmd, "x_gamma_dose", Nothing, True)
            SetCmdParameter(oCmd, "neutron_dose", Nothing, True)
            SetCmdParameter(oCmd, "beta_dose", Nothing, True)

            ' m_Msg is set just before execution so that the Catch message shows whether the
            ' insert or the update failed.
            If lLocalResultID <= 0 Then
                m_Msg = "insert"
                lLocalResultID = CInt(oCmd.ExecuteScalar)
            Else
                m_Msg = "update"
                oCmd.ExecuteNonQuery()
            End If

            If Not IsNothing(oResult.measurementRemarkList) Then

                ' Each remark's Value is converted to Integer and stored as its own
                ' MeasurementRemarks row pointing to this result; c is reused here only to take
                ' the query result.
                If oResult.measurementRemarkList.Count > 0 Then
                    Dim M As Integer = 0
                    For Each m_remark In oResult.measurementRemarkList
                        M = CInt(m_remark.Value)
                        sCmd = "insert into dbo.MeasurementRemarks (Value, measurementResultId, lastSynchronized) values (" & M.ToString & ", " & lLocalResultID.ToString & ", GetDate()); select cast(scope_identity() as int);"
                        c = ExecuteQuery(m_Conn, sCmd, "")
                    Next
                End If

            End If

            ' die dosimetrie
            ' die x_gamma_dose
            If Not IsNothing(oResult.x_gamma_dose) Then

                ' WriteDoseValueDTO gets the result ID, and the dose row ID it returns is written
                ' back into the matching column of the result row.
                l = WriteDoseValueDTO(oResult.x_gamma_dose, lLocalResultID)

                If l <= 0 Then

                    ' Returning here leaves the result row, its remarks and any doses already
                    ' written in place, and a later call for the same resultIdentifier then
                    ' returns 1.
                    Return -1

                Else

                    sCmd = "update dbo.MeasurementResultDTO set x_gamma_dose = " & l.ToString & " where ID = " & lLocalResultID.ToString
                    c = ExecuteQuery(m_Conn, sCmd, "")

                End If

            End If

            ' die beta_dose
            If Not IsNothing(oResult.beta_dose) Then

                l = WriteDoseValueDTO(oResult.beta_dose, lLocalResultID)

                If l <= 0 Then

                    Return -1

                Else

                    sCmd = "update dbo.MeasurementResultDTO set beta_dose = " & l.ToString & " where ID = " & lLocalResultID.ToString
                    c = ExecuteQuery(m_Conn, sCmd, "")

                End If

            End If

            ' die neutron_dose
            If Not IsNothing(oResult.neutron_dose) Then

                l = WriteDoseValueDTO(oResult.neutron_dose, lLocalResultID)

                If l <= 0 Then

                    Return -1

                Else

                    sCmd = "update dbo.MeasurementResultDTO set neutron_dose = " & l.ToString & " where ID = " & lLocalResultID.ToString
                    c = ExecuteQuery(m_Conn, sCmd, "")

                End If

            End If

            WriteResultDTO = 0

        Catch ex As Exception

            ' Calls inside the Try may have put another name into m_CurrentMethod, so this
            ' method's name is set again before the error is recorded.
            m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name
            SetMessageError(m_Msg & ": " & ex.Message)
            WriteResultDTO = -1

        Finally
            oCmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Writes or updates the dosimeter identifier first and then the shipment row that points to
    ''' it; returns 0 on success and -1 if either step fails or the connection is closed.
    ''' </summary>
    Public Function WriteShipped(oShipped As shippedDosimeterDTO) As Integer

        Dim lLocalID As Integer

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        If m_Conn.State = ConnectionState.Closed Then

            SetMessageError("Database closed")
            Return -1

        End If

        lLocalID = WriteDosimeterIdentifier(oShipped.dosimeterId)

        If lLocalID <= 0 Then

            Return -1

        Else

            ' WriteShippedDTO returns 0 or -1, so any negative result counts as failure.
            If WriteShippedDTO(oShipped, lLocalID) < 0 Then

                Return -1

            Else

                Return 0

            End If

        End If

    End Function

    ''' <summary>
    ''' Keeps one ShippedDosimeterDTO row per local dosimeter ID, updating it if it exists and
    ''' inserting it otherwise; returns 0 or -1.
    ''' </summary>
    Public Function WriteShippedDTO(ad As shippedDosimeterDTO, lLocalDosimeterID As Integer) As Integer

        Dim sCmd As String
        Dim lLocalShippedID As Integer
        Dim lLocalCompanyID As Integer
        Dim lLocalEmployeeID As Integer
        Dim oCmd As SqlCommand

        m_CurrentMethod = System.Reflection.MethodInfo.GetCurrentMethod.Name

        ' Without an assigned employee, lLocalEmployeeID keeps its default of 0, and
        ' assignedEmployeeId is bound to Nothing below.
        If Not IsNothing(ad.assignedEmployeeId) Then lLocalEmployeeID = GetEmployeeID(ad.assignedEmployeeId.employeeKey)

        lLocalCompanyID = GetCompanyID(ad.companyId.companyKey)
        ' An unknown company sets m_Msg and returns before any SqlCommand is created.
        If lLocalCompanyID = 0 Then

            m_Msg = "companyKey " & ad.companyId.companyKey.ToString & " nicht gefunden"
            Return -1

        Else

            oCmd = New SqlCommand
            oCmd.CommandType = CommandType.Text

            sCmd = "select ID from dbo.ShippedDosimeterDTO where dosimeterId = " & lLocalDosimeterID.ToString
            ' The lookup is by local dosimeter ID only, so a new shipment of the same dosimeter
            ' overwrites the earlier row; a lookup result of 0 or below leads to an insert.
            lLocalShippedID = ExecuteScalar(m_Conn, sCmd, False)

            Try

                If lLocalShippedID <= 0 Then

                    ' insert
                    m_Msg = "insert"
                    sCmd = "insert into dbo.ShippedDosimeterDTO " &
                           "(" &
                           "dosimeterId, dosimeterType, dosimeterSpecificationName, " &
                           "state, wearingPeriodeType, shippingDate, deliveryNoteNumber, " &
                           "companyId, assignedEmployeeId, " &
                           "wearingStartDate, wearingEndDate, maximumWearingEndDate, " &
                           "nonLegal, unworn, dosimeterFunction, radiationCodeN, lastModified, lastSynchronized" &
                           ") " &
                           "values " &
                           "( " &
                           "@dosimeterId, @dosimeterType, @dosimeterSpecificationName, " &
                           "@state, @wearingPeriodeType, @shippingDate, @deliveryNoteNumber, " &
                           "@companyId, @assignedEmployeeId, " &
                           "@wearingStartDate, @wearingEndDate, @maximumWearingEndDate, " &
                           "@nonLegal, @unworn, @dosimeterFunction, @radiationCodeN, @lastModified, " &
                           "@lastSynchronized)"


                Else

                    ' As in the person update, this update takes lastSynchronized from GetDate(),
                    ' and the @lastSynchronized parameter bound below is used only by the insert.
                    m_Msg = "update"
                    ' update

                    sCmd = "update dbo.ShippedDosimeterDTO set " &
                           "dosimeterId = @dosimeterId, dosimeterType = @dosimeterType, dosimeterSpecificationName = @dosimeterSpecificationName, " &
                           "state = @state, wearingPeriodeType = @wearingPeriodeType, shippingDate = @shippingDate, deliveryNoteNumber = @deliveryNoteNumber, " &
                           "companyId = @companyId, assignedEmployeeId = @assignedEmployeeId, " &
                           "wearingStartDate = @wearingStartDate, wearingEndDate = @wearingEndDate, maximumWearingEndDate = @maximumWearingEndDate, " &
                           "nonLegal = @nonLegal, unworn = @unworn, dosimeterFunction = @dosimeterFunction, radiationCodeN = @radiationCodeN, lastModified = @lastModified, " &
                           "lastSynchronized = GetDate() " &
                           "where ID = " & lLocalShippedID.ToString

                End If

                oCmd.Connection = m_Conn
                oCmd.CommandText = sCmd

                SetCmdParameter(oCmd, "dosimeterId", lLocalDosimeterID, True)
                SetCmdParameter(oCmd, "dosimeterType", ad.dosimeterType, True)
                SetCmdParameter(oCmd, "dosimeterSpecificationName", ad.dosimeterSpecificationName, True)
                SetCmdParameter(oCmd, "state", ad.state, True)
                SetCmdParameter(oCmd, "wearingPeriodeType", ad.wearingPeriodeType, True)
                SetCmdParameter(oCmd, "shippingDate", ad.shippingDate, True)
                SetCmdParameter(oCmd, "deliveryNoteNumber", ad.deliveryNoteNumber, True)
                SetCmdParameter(oCmd, "companyId", lLocalCompanyID, True)
                SetCmdParameter(oCmd, "wearingStartDate", ad.wearingStartDate, True)
                SetCmdParameter(oCmd, "wearingEndDate", ad.wearingEndDate, True)
                SetCmdParameter(oCmd, "maximumWearingEndDate", ad.maximumWearingEndDate, True)
                SetCmdParameter(oCmd, "nonLegal", ad.nonLegal, True)
                SetCmdParameter(oCmd, "unworn", ad.unworn, True)
                SetCmdParameter(oCmd, "dosimeterFunction", ad.dosimeterFunction, True)
                SetCmdParameter(oCmd, "lastModified", ad.lastModified, True)
                SetCmdParameter(oCmd, "lastSynchronized", Now, True)
                If lLocalEmployeeID = 0 Then
                    SetCmdParameter(oCmd, "assignedEmployeeId", Nothing, True)
                Else
                    SetCmdParameter(oCmd, "assignedEmployeeId", lLocalEmployeeID, True)
                End If
                SetCmdParameter(oCmd, "radiationCodeN", ad.radiationCodeN, True)

                ' ExecuteNonQuery is used on both paths because this method returns a status, not
                ' the row ID.
                oCmd.ExecuteNonQuery()

                WriteShippedDTO = 0

            Catch ex As Exception

                SetMessageError(m_Msg & ": " & ex.Message)
                WriteShippedDTO = -1

            Finally
                oCmd.Dispose()
            End Try

        End If

    End Function

    ''' <summary>
    ''' Raises Progress 101 times with values 0 to 100, calling SleepAWhile(25) before each, and
    ''' then returns the fixed value 35.
    ''' </summary>
    Public Function Test() As Integer

        Dim i As Integer

        For i = 0 To 100

            SleepAWhile(25)

            RaiseEvent Progress(i)

            ' Application.DoEvents lets the Windows Forms message loop handle pending messages
            ' between steps, so a listener that updates the UI from Progress can repaint while the
            ' loop runs.
            Application.DoEvents()

        Next

        Return 35

    End Function

End Class

''' <summary>
''' Holds five auto-properties with no checks, for example nothing ensures that ResultStartDate
''' comes before ResultEndDate.
''' </summary>
Public Class clsDosiConFilter

    Public Property CompanyID As Integer
    Public Property EmployeeID As Integer
    Public Property EmployeeName As String
    Public Property ResultStartDate As DateTime
    Public Property ResultEndDate As DateTime

End Class


''' <summary>
''' Owns its own SqlConnection, tracks whether the last open succeeded in DBConnected, and keeps the
''' last error text in Msg.
''' </summary>
Public Class clsBRABEZA

    Private m_DBConnected As Boolean
    Private m_Msg As String
    ''' <summary>
    ''' The field starts as an unopened connection so that DatabaseClose and WriteUserPassword can
    ''' read State before anything has been opened.
    ''' </summary>
    Private m_Conn As SqlConnection = New SqlConnection

    Public Property DBConnected As Boolean
        Get
            Return m_DBConnected
        End Get
        Set(value As Boolean)
            m_DBConnected = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Conn replaces the connection without closing the old one and without changing
    ''' DBConnected.
    ''' </summary>
    Public Property Conn As SqlConnection
        Get
            Return m_Conn
        End Get
        Set(value As SqlConnection)
            m_Conn = value
        End Set
    End Property

    Public Property Msg As String
        Get
            Return m_Msg
        End Get
        Set(value As String)
            m_Msg = value
        End Set
    End Property

    ''' <summary>
    ''' Closes any open connection, builds a new one from csb and opens it; on failure the exception
    ''' text goes to Msg, DBConnected becomes False, and nothing is thrown.
    ''' </summary>
    Public Sub DatabaseOpen(csb As SqlConnectionStringBuilder)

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
    ''' Only a connection in the Open state is closed; a connection in any other state is left as it
    ''' is.
    ''' </summary>
    Public Sub DatabaseClose()
        If m_Conn.State = ConnectionState.Open Then
            m_Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes both values into the row with ID 1 of DosiConConnection. The ByRef arguments are only
    ''' read, and a closed connection makes the call return without writing anything.
    ''' </summary>
    Public Sub WriteUserPassword(ByRef sUser As String, ByRef sPassword As String)

        If m_Conn.State = ConnectionState.Closed Then
            Exit Sub
        End If

        Dim oCmd As SqlCommand = New SqlCommand
        oCmd.CommandType = CommandType.Text
        oCmd.CommandText = "update dbo.DosiConConnection SET " &
                "Username = @User, Password = @Password where ID = 1"
        ' The values are passed as parameters, so quotes in the user name or password need no
        ' escaping.
        oCmd.Parameters.AddWithValue("@User", sUser)
        oCmd.Parameters.AddWithValue("@Password", sPassword)
        oCmd.Connection = m_Conn
        oCmd.ExecuteNonQuery()
        oCmd.Dispose()
    End Sub
End Class
