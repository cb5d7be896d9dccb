' Copies reference lists, companies, employees and dosimeter data from the web service client
' `Client` into local SQL Server tables over the shared connection `m_Conn`, and deletes local
' employee and measurement rows. The paged downloads call the service with the `maxKey` of the
' previous page (0 at first) until a page has no `dataList` or `moreDataAvailable` is false. Each
' row raises `Progress`, runs `Application.DoEvents` and is stored by a `Write*` helper. A failed
' write stops the run with -1. The public functions return 0 or -1, except `DeleteLocalEmployee`,
' which returns a Boolean.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Data.SqlClient
Imports EvtaRex.Basics
Imports NormeNia.DosiCon

Partial Public Class clsDosiCon

#Region "Download-Funktionen"

    ''' <summary>
    ''' Deletes one person's local rows: the EmployeeDTO rows of the employee in that company or of
    ''' lPersonID (0 = none given), their person and context rows, and the EmployeeIdentifier once
    ''' no EmployeeDTO row refers to it any more. Returns False with the reason in Msg.
    ''' </summary>
    Public Function DeleteLocalEmployee(ByVal lEmployeeKey As Long, ByVal lCompanyKey As Long, ByVal lPersonID As Long) As Boolean
        Dim sWhere As String
        Dim oCmd As SqlCommand

        ' Stores the method name in shared state before any error can be reported.
        m_CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name

        ' Only a Closed connection is rejected here. A connection in any other state goes on to
        ' the `Try`, where a failing command is caught and reported through `SetMessageError`.
        If m_Conn.State = ConnectionState.Closed Then
            SetMessageError("Database closed")
            Return False
        End If

        ' The EmployeeDTO rows of this person
        sWhere = "((@personID > 0 and personData = @personID) or " &
                 "(employeeId in (select ID from dbo.EmployeeIdentifier where employeeKey = @employeeKey) and " &
                 "companyId in (select ID from dbo.CompanyIdentifier where companyKey = @companyKey)))"

        ' One command carries all three parameters and is reused for the four statements. Each
        ' statement uses only some of them.
        oCmd = New SqlCommand
        oCmd.Connection = m_Conn
        oCmd.CommandType = CommandType.Text
        SetCmdParameter(oCmd, "employeeKey", lEmployeeKey, True)
        SetCmdParameter(oCmd, "companyKey", lCompanyKey, True)
        SetCmdParameter(oCmd, "personID", lPersonID, True)

        Try
            ' Context and person rows go first, because they are found through EmployeeDTO.
            oCmd.CommandText = "delete from dbo.EmployeeContextDTO where ID in (select contextData from dbo.EmployeeDTO where " & sWhere & ")"
            oCmd.ExecuteNonQuery()
            ' A person row whose ID equals `@personID` is deleted even when no `EmployeeDTO` row
            ' points to it.
            oCmd.CommandText = "delete from dbo.EmployeePersonDTO where ID = @personID or ID in (select personData from dbo.EmployeeDTO where " & sWhere & ")"
            oCmd.ExecuteNonQuery()
            ' This must run after the two deletes above, whose subqueries read `EmployeeDTO`. If
            ' it ran first, those subqueries would find nothing and the context and person rows
            ' would remain.
            oCmd.CommandText = "delete from dbo.EmployeeDTO where " & sWhere
            oCmd.ExecuteNonQuery()
            ' The `is not null` filter matters. In SQL, `NOT IN` against a set that contains a
            ' NULL matches no row, so a single `EmployeeDTO` row with a null `employeeId` would
            ' stop every identifier delete.
            oCmd.CommandText = "delete from dbo.EmployeeIdentifier where employeeKey = @employeeKey and " &
                               "ID not in (select employeeId from dbo.EmployeeDTO where employeeId is not null)"
            oCmd.ExecuteNonQuery()
            ' The four statements run without a transaction. A failure partway leaves the earlier
            ' deletes done and returns False.
            Return True
        Catch ex As Exception
            SetMessageError(ex.Message)
            Return False
        Finally
            ' Runs on both paths, including after `Return True`, so the command is disposed either
            ' way.
            oCmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Deletes one measurement result with its three dose value rows and its remarks, returning 0
    ''' or -1. Each stage has its own `Try`, so a failure in a later stage returns -1 with the
    ''' earlier deletes already done. The counts from `ExecuteQuery` are ignored; only an exception
    ''' yields -1.
    ''' </summary>
    Private Function DeleteResultDTO(ByVal lResultID As Integer) As Integer
        Dim lReturn, lTmp As Integer
        Dim sSQL, sErrMsg As String

        Try
            ' DoseValueDTO
            sSQL = "delete from dbo.DoseValueDTO where ID = (select [%1] from dbo.MeasurementResultDTO where ID = " & _
                    lResultID.ToString & ")"

            ' `[%1]` is replaced by each of the three dose column names in turn, giving three
            ' separate deletes.
            lTmp = ExecuteQuery(m_Conn, Replace(sSQL, "[%1]", "x_gamma_dose"), "")
            lTmp = ExecuteQuery(m_Conn, Replace(sSQL, "[%1]", "beta_dose"), "")
            lTmp = ExecuteQuery(m_Conn, Replace(sSQL, "[%1]", "neutron_dose"), "")

        Catch ex As Exception
            Return -1
        End Try

        Try
            ' MeasurementRemarks

            sSQL = "delete from dbo.MeasurementRemarks where measurementResultId = " & lResultID.ToString()

            ' Remarks are removed before the result row they reference.
            lTmp = ExecuteQuery(m_Conn, sSQL, "")

        Catch ex As Exception
            Return -1
        End Try

        Try
            ' MeasurementResultDTO

            sSQL = "delete from dbo.MeasurementResultDTO where ID = " & lResultID.ToString()

            lTmp = ExecuteQuery(m_Conn, sSQL, "")

        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Replaces the local `AvailableDosimeterDTO` list with the service's full list. `lCount`
    ''' returns the number of items received. `tLastSynch` returns the stored last-synchronisation
    ''' time read before the download.
    ''' </summary>
    Public Function DownloadAvailableDosimeter(ByRef lCount As Integer, ByRef tLastSynch As Date) As Integer
        Dim lTmp, lReturn As Integer
        Dim lMax As Int64
        Dim sSQL As String
        Dim oDosiData As availableDosimeterList
        Dim lPercent As Integer
        Dim lPage As Integer

        lPage = 1

        ' Marks every existing row `IsNew = 0`. The delete after the loop removes the rows still
        ' carrying 0 once all pages are processed. This runs outside the `Try`, so its failure is
        ' not caught here.
        sSQL = "update [dbo].[AvailableDosimeterDTO] set IsNew = 0"
        lTmp = ExecuteQuery(m_Conn, sSQL, "")

        lCount = 0
        tLastSynch = GetLastSynchronized("AvailableDosimeterDTO")

        Try
            Do
                ' `lMax` is 0 on the first call as an unassigned `Int64`. After each page it takes
                ' the page's `maxKey`, so the next request continues from there.
                oDosiData = Client.getAvailableDosimeterList(lMax)

                If IsNothing(oDosiData.dataList) Then
                    Exit Do
                End If

                For lTmp = 0 To oDosiData.dataList.GetUpperBound(0)
                    ' Fortschritt aktualisieren
                    lPercent = GetPercentByRow(lTmp, oDosiData.dataList.GetUpperBound(0))
                    RaiseEvent Progress(lPercent)
                    ' Lets the UI process pending messages between rows so progress is shown
                    ' during the download.
                    Application.DoEvents()

                    ' Returning here skips the sweep at the end and `WriteLastDownUpLoad`, so rows
                    ' marked `IsNew = 0` stay in the table.
                    If WriteAvailable(oDosiData.dataList(lTmp)) < 0 Then
                        Return -1
                    End If
                Next

                lMax = oDosiData.maxKey
                lPage = lPage + 1
                ' Upper bound plus one is the page length; a page of 50 items adds 50.
                lCount = lCount + oDosiData.dataList.GetUpperBound(0) + 1
            Loop While oDosiData.moreDataAvailable

            ' Reached only when every page was written; the row count it returns is stored in
            ' `lPercent` and not used.
            sSQL = "delete from [dbo].[AvailableDosimeterDTO] where IsNew = 0"
            lPercent = ExecuteQuery(m_Conn, sSQL, "")

        Catch ex As Exception
            ' The message is kept in `m_Msg` for the caller. `SetMessageError` is not used on this
            ' path.
            m_Msg = ex.Message
            Return -1
        End Try

        ' Records the finished download; its return value is not checked and 0 is returned
        ' regardless.
        lReturn = WriteLastDownUpLoad(1, True)

        Return 0

    End Function
    ''' <summary>
    ''' Adds each usable citizenship code from the service whose `Name` is not yet in
    ''' `eCitizenship`. Existing rows keep their `Text`. Quotes are doubled before the values go
    ''' into the SQL text. There is no `Try`, so service or database exceptions reach the caller. An
    ''' empty array has upper bound -1, so the loop does not run.
    ''' </summary>
    Public Function DownloadCitizenShips() As Integer
        Dim i As Integer
        Dim lTmp As Integer
        Dim sName, sText As String
        Dim sSQL As String
        Dim aCitizenShip() As NormeNia.DosiCon.citizenshipDTO

        aCitizenShip = Client.getCitizenshipList()

        For i = 0 To aCitizenShip.GetUpperBound(0)
            sName = aCitizenShip(i).code
            sText = aCitizenShip(i).countryName

            ' Nur, wenn Code noch nicht da !!!
            If aCitizenShip(i).usable Then
                lTmp = ExecuteScalar(m_Conn, "select ID from dbo.eCitizenship where Name = '" & Replace(sName, "'", "''") & "'", False)

                ' `ExecuteScalar` returning 0 or less means no row with that code exists.
                If lTmp < 1 Then
                    sSQL = "insert into eCitizenship (Name, Text) values ('" & Replace(sName, "'", "''") & "', '" & Replace(sText, "'", "''") & "')"
                    lTmp = ExecuteScalar(m_Conn, sSQL, True)
                End If
            End If
        Next

        ' Die Nr muss gleich der ID sein, ....!
        sSQL = "update eCitizenship set Nr = ID"
        ' Runs over the whole table on every call, so rows inserted by any earlier call also get
        ' `Nr` equal to their ID.
        lTmp = ExecuteQuery(m_Conn, sSQL, "")

        Return 0

    End Function
    ''' <summary>
    ''' Refreshes a company only if a local `CompanyIdentifier` row with that key exists; otherwise
    ''' it returns without calling the service. The request identifier is built from the stored
    ''' `awstCompanyNumber` and the key. The result is written under the local row's ID. The result
    ''' of `WriteCompanyDTO` is ignored, and exceptions reach the caller.
    ''' </summary>
    Public Sub DownloadCompany(ByVal lCompanyKey As Integer)
        Dim lTmp As Integer
        Dim oRow As DataRow
        Dim oCompanyIdentifier As New companyIdentifier
        Dim oComp As New companyDTO
        Dim sSQL As String

        ' First check if we've got the company
        sSQL = "select * from CompanyIdentifier where companyKey = " & lCompanyKey.ToString()
        oRow = GetDataRow(m_Conn, sSQL)
        If IsNothing(oRow) Then
            Return
        End If

        lTmp = CNull2Int32(oRow.Item("ID"))

        With oCompanyIdentifier
            .awstCompanyNumber = CNull2Str(oRow.Item("awstCompanyNumber"))
            .companyKey = lCompanyKey
        End With

        oComp = Client.getSingleCompanyData(oCompanyIdentifier)

        lTmp = WriteCompanyDTO(oComp, lTmp)

    End Sub
    ''' <summary>
    ''' Downloads modified employees in two passes over the same service query. The first pass only
    ''' counts items across all pages, giving `lCountAll`. The second pass starts again from key 0
    ''' and writes each item. `lCount` returns the number written.
    ''' </summary>
    Public Function DownloadEmployees(ByRef lCount As Integer, ByVal bAll As Boolean) As Integer

        Dim bGetIt As Boolean
        Dim lBackDays As Integer
        Dim dEmployeeLast, dUserSynch, tLastUpdate As Date
        Dim lPage As Integer = 1
        Dim lCountAll As Integer
        Dim lTmp As Integer
        Dim sSQL As String
        Dim lMax As Int64
        Dim lPercent, lRow, lKey, lID As Integer
        Dim oEmployees As employeeList

        lCountAll = 0
        ' Flags every local employee row with `isKnown = 2` before the download.
        sSQL = "update EmployeeDTO set isKnown = 2"
        lTmp = ExecuteQuery(m_Conn, sSQL, "")
        lCount = 0

        dUserSynch = GetLastSynchronized("employeePersonDTO")

        ' `bAll` is overwritten with True, so the start date below is always used, whatever the
        ' caller passes, and the value from `GetLastSynchronized` is replaced.
        bAll = True
        If bAll Then
            ' Under Option Strict Off this string is converted to a Date using the current
            ' culture's date format.
            dUserSynch = "01.01.2000"
        End If

        Do
            oEmployees = Client.getModifiedEmployeeList(lMax, dUserSynch)

            If IsNothing(oEmployees.dataList) Then
                Exit Do
            End If

            lCountAll = lCountAll + oEmployees.dataList.GetUpperBound(0) + 1

            lMax = oEmployees.maxKey
        Loop While oEmployees.moreDataAvailable

        ' `lMax` is reset so the second pass requests the first page again. `lTmp` becomes a
        ' running row counter across all pages.
        lTmp = 0
        lMax = 0
        Do
            oEmployees = Client.getModifiedEmployeeList(lMax, dUserSynch)

            If IsNothing(oEmployees.dataList) Then
                Exit Do
            End If

            For lRow = 0 To oEmployees.dataList.GetUpperBound(0)
                lTmp = lTmp + 1
                ' Fortschritt aktualisieren
                lPercent = GetPercentByRow(lTmp, lCountAll)
                RaiseEvent Progress(lPercent)
                Application.DoEvents()

                ' `CInt` throws an `OverflowException` for a key outside the Int32 range, and
                ' there is no `Try` here to catch it.
                lKey = CInt(oEmployees.dataList(lRow).employeeId.employeeKey)
                lID = GetEmployeeID(lKey)
                dEmployeeLast = GetEmployeeSynchronized(lID)
                tLastUpdate = oEmployees.dataList(lRow).lastModified
                If (tLastUpdate > dEmployeeLast) Then
                    bGetIt = True
                Else
                    bGetIt = False
                End If

                ' This assignment replaces the result of the date comparison above, so every
                ' received employee is written.
                bGetIt = True
                If bGetIt Then
                    If WriteEmployee(oEmployees.dataList(lRow)) < 0 Then
                        Return -1
                    Else
                        lCount = lCount + 1
                    End If
                End If
            Next

            lMax = oEmployees.maxKey
            lPage = lPage + 1
        Loop While oEmployees.moreDataAvailable

        ' Recorded only after both passes finish; a write failure returns -1 before reaching this.
        lTmp = WriteLastDownUpLoad(0, True)

        Return 0

    End Function
    ''' <summary>
    ''' Mirrors an enum into a lookup table named `sENum` and creates the table with `ID`, `Nr` and
    ''' `Name` if missing. Each member is upserted by `Nr` = its numeric value, with `Name` = its
    ''' member name. A `Text` column is then filled with display texts for known tables. `oEnum`
    ''' must hold the enum's `Type` for `[Enum].GetValues`. Any exception, including a bad type,
    ''' returns -1.
    ''' </summary>
    Public Function DownloadENum(ByVal sENum As String, ByRef oEnum As Object) As Integer
        Dim lTmp, lID, lValue As Integer
        Dim sSQL, sName As String
        Dim sErrMsg As String

        Try

            ' Table anlegen
            If Not DBTableExists(m_Conn, sENum) Then
                sErrMsg = DBCreateTable(m_Conn, sENum, "ID")
                If Len(sErrMsg) > 0 Then
                    Return -1
                End If

                sErrMsg = DBCreateField(m_Conn, sENum, "Nr", eDBFieldType.TypeInt, 0, "0", False)
                If Len(sErrMsg) > 0 Then
                    Return -1
                End If

                sErrMsg = DBCreateField(m_Conn, sENum, "Name", eDBFieldType.TypeChar, 50, "", False)
                If Len(sErrMsg) > 0 Then
                    Return -1
                End If

            End If

            ' ----------------------------------------------------------------------------------------------
            ' Aufzählung belegen
            ' ----------------------------------------------------------------------------------------------

            For Each oVal As Object In [Enum].GetValues(oEnum)
                ' Member names are VB identifiers, which cannot contain apostrophes, so inserting
                ' them without quote doubling keeps the SQL well formed.
                sName = oVal.ToString()
                ' Option Strict Off allows the implicit conversion of the enum value to its
                ' integer.
                lValue = oVal

                ' Nur, wenn noch nicht vorhanden ......
                sSQL = "select ID from dbo." & sENum & " where Nr = " & lValue.ToString

                lID = ExecuteScalar(m_Conn, sSQL, False)

                If lID > 0 Then
                    sSQL = "update dbo." & sENum & " set Name = '" & sName & "' where ID = " & lID.ToString
                Else
                    sSQL = "insert into dbo." & sENum & " (Nr, Name) values (" & lValue.ToString & ", '" & sName & "')"
                End If

                ' The flag passed to `ExecuteScalar` is False for the update and True for the
                ' insert. A result of -1 aborts the whole method.
                lTmp = ExecuteScalar(m_Conn, sSQL, IIf(lID > 0, False, True))

                If lTmp = -1 Then
                    Return -1
                End If

            Next

            ' Textfeld anlegen
            sErrMsg = DBCreateField(m_Conn, sENum, "Text", eDBFieldType.TypeChar, 200, "", True)
            If Len(sErrMsg) > 0 Then
                Return -1
            End If

            ' falls Aufzählungstext bekannt
            Dim oTable As DataTable
            Dim oRow, oIRISRow As DataRow
            Dim sCode As String

            ' Chooses how `Text` is filled by table name. An unlisted name leaves `Text`
            ' unchanged.
            Select Case sENum

                Case "eAddressType"
                    ' Each call passes the display text followed by the enum member name it
                    ' belongs to.
                    WriteENumText(sENum, "Straße", "STREET")
                    WriteENumText(sENum, "Postfach", "POBOX")
                    WriteENumText(sENum, "Eigene PLZ", "POSTALCODE")

                Case "eCompanyClassification"
                    WriteENumText(sENum, "Ärztliche Praxis oder Dienststelle", "K11")
                    WriteENumText(sENum, "Krankenhaus, Klinik oder Sanatorium außer 15", "K12")
                    WriteENumText(sENum, "Zahnärztliche Praxis, Klinik oder Dienststelle", "K13")
                    WriteENumText(sENum, "Veterinärmedizinische Praxis, Klinik oder Dienststelle", "K14")
                    WriteENumText(sENum, "Heilbäder", "K15")
                    WriteENumText(sENum, "Sonstige Medizinische Einrichtung", "K16")
                    WriteENumText(sENum, "Herstellungs-, Verarbeitungs- und Dienstleistungsbetriebe außer 23-28", "K21")
                    WriteENumText(sENum, "Forschung und Entwicklung sowie Lehre im naturwissenschaftlichen und technischen Bereich", "K22")
                    WriteENumText(sENum, "Kernkraftwerke", "K23")
                    WriteENumText(sENum, "Sonstige kerntechnische Anlagen", "K24")
                    WriteENumText(sENum, "Transport", "K25")
                    WriteENumText(sENum, "Einrichtungen zur Konditionierung, Zwischen- und Endlagerung radioaktiver Stoffe", "K26")
                    WriteENumText(sENum, "Technische Überwachung, staatlicher Aufsicht, Sachverständige", "K27")
                    WriteENumText(sENum, "Betriebe mit erhöhter natürlicher Radioaktivität", "K28")
                    WriteENumText(sENum, "Sonstige Betriebe in Industrie und Gewerbe", "K29")

                Case "eCompanyClassification2"
                    ' These three tables get their texts from the second connection `cnIRIS` and
                    ' are skipped when it is Nothing.
                    If Not cnIRIS Is Nothing Then
                        ' Only rows whose `Text` is null or empty are looked up. Existing texts
                        ' are kept, and codes not found in the IRIS table stay empty and are tried
                        ' again on the next call.
                        sSQL = "select Name as Code from dbo.eCompanyClassification2 where IsNull(Text, '') = ''"
                        oTable = FillTable(m_Conn, sSQL)
                        If oTable.Rows.Count > 0 Then
                            For Each oRow In oTable.Rows
                                sCode = CNull2Str(oRow.Item("Code"))
                                sSQL = "select Name from dbo.BfSBetriebe where Code = '" & Replace(sCode, "'", "''") & "'"
                                ' The code is searched in the IRIS table and the text written back
                                ' to the local table over `m_Conn`.
                                oIRISRow = GetDataRow(cnIRIS, sSQL)
                                If Not oIRISRow Is Nothing Then
                                    sName = CNull2Str(oIRISRow.Item("Name"))
                                    sSQL = "update dbo.eCompanyClassification2 set Text = '" & Replace(sName, "'", "''") & "' where Name = '" & Replace(sCode, "'", "''") & "'"
                                    lTmp = ExecuteQuery(m_Conn, sSQL, "")
                                End If
                            Next
                        End If
                    End If

                Case "eCountry"
                    If Not cnIRIS Is Nothing Then
                        sSQL = "select Name as Code from dbo.eCountry where IsNull(Text, '') = ''"
                        oTable = FillTable(m_Conn, sSQL)
                        If oTable.Rows.Count > 0 Then
                            For Each oRow In oTable.Rows
                                sCode = CNull2Str(oRow.Item("Code"))
                                sSQL = "select Name from dbo.BfSNationen where Code = '" & Replace(sCode, "'", "''") & "'"
                                oIRISRow = GetDataRow(cnIRIS, sSQL)
                                If Not oIRISRow Is Nothing Then
                                    sName = CNull2Str(oIRISRow.Item("Name"))
                                    sSQL = "update dbo.eCountry set Text = '" & Replace(sName, "'", "''") & "' where Name = '" & Replace(sCode, "'", "''") & "'"
                                    lTmp = ExecuteQuery(m_Conn, sSQL, "")
                                End If
                            Next
                        End If
                    End If

                Case "eDosimeterFunction"
                    WriteENumText(sENum, "GK Rumpf oben", "WHOLE_BODY_TOP")
                    WriteENumText(sENum, "GK Rumpf unten", "WHOLE_BODY_BOTTOM")
                    WriteENumText(sENum, "TK Kopf", "PART_BODY_HEAD")
                    WriteENumText(sENum, "TK Hand", "PART_BODY_HAND")
                    WriteENumText(sENum, "TK Hand RSO", "PART_BODY_HAND_RSO")
                    WriteENumText(sENum, "TK Fuß", "PART_BODY_FOOT")
                    WriteENumText(sENum, "unbekannt", "UNDEFINED")

                Case "eJobClassification"
                    WriteENumText(sENum, "Röntgendiagnostik, nur Aufnahmebetrieb - ohne Durchleuchtung", "K11")
                    WriteENumText(sENum, "Röntgendiagnostik, Durchleuchtung und Aufnahmebetrieb", "K12")
                    WriteENumText(sENum, "Nuklearmedizin, nur Diagnostik", "K13")
                    WriteENumText(sENum, "Nuklearmedizin, Diagnostik und Therapie mit offenen radioaktiven Stoffen", "K14")
                    WriteENumText(sENum, "Strahlentherapie", "K15")
                    WriteENumText(sENum, "Radiopharmazie, Labormedizin und Biochemie", "K16")
                    WriteENumText(sENum, "Sonstige medizinische Tätigkeit oder Wahrnehmung von Aufgaben", "K19")
                    WriteENumText(sENum, "Umgang mit umschlossenen radioaktiven Stoffen außer Radiografie (24)", "K21")
                    WriteENumText(sENum, "Umgang mit offenen rad.akt. Stoffen einschließl. Herstellung von Produkten mit rad.akt. Stoffen außer 41", "K22")
                    WriteENumText(sENum, "Betrieb von Röntgen- oder Störstrahlern außer 24 - 26", "K23")
                    WriteENumText(sENum, "Radiografie mit radioaktiven Stoffen oder Röntgenstrahlern", "K24")
                    WriteENumText(sENum, "Betrieb von Einrichtungen zur Röntgen-Feinstruktur- und -Fluoreszensanalyse", "K25")
                    WriteENumText(sENum, "Prüfung, Erprobung, Wartung, Instandsetzung, auch im Zusammenhang mit der Herstellung von Röntgen- und Störstrahlern", "K26")
                    WriteENumText(sENum, "Radiometrie", "K27")
                    WriteENumText(sENum, "Betrieb", "K31")
                    WriteENumText(sENum, "Überwachung einschließlich Strahlenschutz", "K32")
                    WriteENumText(sENum, "Instandhaltung (außer 34), Prüfung einschließlich Radiografie, technischer Service, Montage", "K33")
                    WriteENumText(sENum, "Reinigungs- und Raumdekontaminationsarbeiten", "K34")
                    WriteENumText(sENum, "Stillegung kerntechnischer Anlagen", "K35")
                    WriteENumText(sENum, "Betrieb,Herstellung,Wartung,Instandhaltung von Anlagen zur Erzeugung ion. Strahlen u. Bestrahlungseinrichtungen mit rad.akt. Quellen", "K41")
                    WriteENumText(sENum, "Transport einschließlich Vorbereitung und Lagerhaltung (außer 52)", "K51")
                    WriteENumText(sENum, "Konditionierung, Entsorgung, Zwischen- und Endlagerung", "K52")
                    WriteENumText(sENum, "Sonstige Tätigkeit, die nicht unter 11 bis 52 einzuordnen sind", "K61")

                Case "eJobClassification2"
                    If Not cnIRIS Is Nothing Then
                        sSQL = "select Name as Code from dbo.eJobClassification2 where IsNull(Text, '') = ''"
                        oTable = FillTable(m_Conn, sSQL)
                        If oTable.Rows.Count > 0 Then
                            For Each oRow In oTable.Rows
                                sCode = CNull2Str(oRow.Item("Code"))
                                sSQL = "select Name from dbo.BfSTaetigkeiten where Code = '" & Replace(sCode, "'", "''") & "'"
                                oIRISRow = GetDataRow(cnIRIS, sSQL)
                                If Not oIRISRow Is Nothing Then
                                    sName = CNull2Str(oIRISRow.Item("Name"))
                                    sSQL = "update dbo.eJobClassification2 set Text = '" & Replace(sName, "'", "''") & "' where Name = '" & Replace(sCode, "'", "''") & "'"
                                    lTmp = ExecuteQuery(m_Conn, sSQL, "")
                                End If
                            Next
                        End If
                    End If


                Case "eMeasurementCategory"
                    WriteENumText(sENum, "Tiefen-Personendosis", "HP10")
                    WriteENumText(sENum, "Oberflächen-Personendosis", "HP007")
                    WriteENumText(sENum, "Augenlinsendosis", "HP3")

                Case "eMonitoringReason"
                    WriteENumText(sENum, "RöV", "XRAY")
                    WriteENumText(sENum, "StrlSchV", "RAD_PROT")
                    WriteENumText(sENum, "StrlSchV und RöV", "BOTH")

                Case "eRadiationCodeE"
                    WriteENumText(sENum, "unter 0,2 MeV", "K1")
                    WriteENumText(sENum, "0,2 bis 1 MeV", "K2")
                    WriteENumText(sENum, "über 1 MeV", "K3")

                Case "eRadiationCodeN"
                    WriteENumText(sENum, "Reaktor, Beschleuniger (Medizin)", "K10")
                    WriteENumText(sENum, "Brennstoffzyklus", "K20")
                    WriteENumText(sENum, "Radionuklid-Neutronenquellen", "K30")
                    WriteENumText(sENum, "Beschleuniger (Forschung)", "K40")

                Case "eRadiationCodeX"
                    WriteENumText(sENum, "unter 20 kV", "K1")
                    WriteENumText(sENum, "20 bis 60 kV", "K2")
                    WriteENumText(sENum, "60 bis 150 kV", "K3")
                    WriteENumText(sENum, "150 bis 400 kV", "K4")
                    WriteENumText(sENum, "mehr als 400 kV", "K5")

                Case "eWearingPeriodType"
                    WriteENumText(sENum, "1 Monat ab dem 1-ten", "ONE_MONTH_FROM_1_OF_MONTH")
                    WriteENumText(sENum, "1 Monat ab dem 15-ten", "ONE_MONTH_FROM_15_OF_MONTH")
                    WriteENumText(sENum, "2 Monate", "TWO_MONTHS")
                    WriteENumText(sENum, "3 Monate", "THREE_MONTHS")
                    WriteENumText(sENum, "6 Monate", "SIX_MONTHS")
                    WriteENumText(sENum, "12 Monate ab Januar", "TWELVE_MONTHS_FROM_JANUARY")
                    WriteENumText(sENum, "12 Monate ab Mai", "TWELVE_MONTHS_FROM_MAY")
                    WriteENumText(sENum, "unbekannt", "UNDEFINED")

                Case Else

            End Select


            Return 0

        Catch ex As Exception
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' Works like `DownloadCitizenShips` for `eNuclideCode`: only usable codes not yet present by
    ''' `Name` are inserted. `Nr` is then set to `ID` for all rows, and exceptions reach the caller.
    ''' </summary>
    Public Function DownloadNuclides() As Integer
        Dim i As Integer
        Dim lTmp As Integer
        Dim sName, sText As String
        Dim sSQL As String
        Dim aNuclides() As nuclideDTO

        aNuclides = Client.getNuclideList

        For i = 0 To aNuclides.GetUpperBound(0)
            sName = aNuclides(i).code
            sText = aNuclides(i).name

            ' Nur, wenn Code noch nicht da !!!
            If aNuclides(i).usable Then
                lTmp = ExecuteScalar(m_Conn, "select ID from dbo.eNuclideCode where Name = '" & Replace(sName, "'", "''") & "'", False)

                If lTmp < 1 Then
                    sSQL = "insert into eNuclideCode (Name, Text) values ('" & Replace(sName, "'", "''") & "', '" & Replace(sText, "'", "''") & "')"
                    lTmp = ExecuteScalar(m_Conn, sSQL, True)
                End If
            End If
        Next

        ' Die Nr muss gleich der ID sein, ....!
        sSQL = "update eNuclideCode set Nr = ID"
        lTmp = ExecuteQuery(m_Conn, sSQL, "")

        Return 0

    End Function
    ''' <summary>
    ''' Downloads shipped dosimeters modified since the stored last-shipped time, which is also
    ''' returned in `tLastSynch`. Pages are fetched and written as in `DownloadAvailableDosimeter`,
    ''' but without a `Try`, without a sweep of old rows and without `WriteLastDownUpLoad`. `lCount`
    ''' returns the number of items received.
    ''' </summary>
    Public Function DownloadShipped(ByRef lCount As Integer, ByRef tLastSynch As Date) As Integer
        Dim lTmp, lReturn As Integer
        Dim lMax As Int64
        Dim oDosiData As shippedDosimeterList
        Dim lPercent As Integer
        Dim lPage As Integer
        Dim dLast As Date

        lPage = 1

        lCount = 0

        tLastSynch = GetLastShipped("shippedDosimeterDTO", True)
        Do
            ' `tLastSynch` stays the same for all pages; only `lMax` moves the request forward.
            oDosiData = Client.getModifiedShippedDosimeter(lMax, tLastSynch)

            If IsNothing(oDosiData.dataList) Then
                Exit Do
            End If

            ' When more pages follow, the last-shipped time is read again and reported through
            ' `LastSync`. Because it is read after earlier pages were written, the value can
            ' differ from `tLastSynch`.
            If oDosiData.moreDataAvailable Then
                dLast = GetLastShipped("shippedDosimeterDTO", True)
                RaiseEvent LastSync(dLast)
            End If

            For lTmp = 0 To oDosiData.dataList.GetUpperBound(0)
                ' Fortschritt aktualisieren
                lPercent = GetPercentByRow(lTmp, oDosiData.dataList.GetUpperBound(0))
                RaiseEvent Progress(lPercent)
                Application.DoEvents()

                If WriteShipped(oDosiData.dataList(lTmp)) < 0 Then
                    Return -1
                End If
            Next

            lMax = oDosiData.maxKey
            lPage = lPage + 1
            ' Adds the page length, for example 20 for a page with upper bound 19.
            lCount = lCount + oDosiData.dataList.GetUpperBound(0) + 1
        Loop While oDosiData.moreDataAvailable

        Return 0

    End Function

#End Region

End Class
