Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Data.SqlClient
Imports System.Threading
Imports EvtaRex.clsCrypting
Imports EvtaRex.IniFile
Imports EvtaRex.clsFile
Imports EvtaRex.Basics
Imports NormeNia.clsDosiCon
Imports NormeNia.DosiCon
Imports EvtaRex

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts on the dosimeter that ShowDosimeterNr put into lblDosimeterNr, whose Tag holds the
    ''' local DosimeterID: mode 0 assigns it through the frmAssign dialog, mode 1 releases it by
    ''' writing an assignment without an employee, and mode 2 reports it lost to the service. A
    ''' company must be selected in cmbCompanyAvailable, or the method returns without a message.
    ''' </summary>
    Private Sub AssignDosimeter(ByVal lMode As Long)
        Dim sMsg As String
        Dim lDosiID As Long
        Dim lCompanyID As Long
        Dim lCompanyKey As Long

        sMsg = lblDosimeterNr.Text

        If sMsg = "" Then
            Beep()
            sMsg = "Wählen Sie aus einer der beiden" & vbCrLf &
                "Tabellen ein Dosimeter aus."
            MessageBoxEx.Show(sMsg, IIf(lMode = 0, "Zuordnen", "Freistellen") & " nicht möglich")
            Exit Sub
        End If

        If Not IsNumeric(lblDosimeterNr.Tag) Then Exit Sub
        lDosiID = lblDosimeterNr.Tag
        ' A Tag of 0 is what ShowDosimeterNr leaves when no grid row is current.
        If lDosiID = 0 Then Exit Sub

        If IsNothing(cmbCompanyAvailable.SelectedItem) Then Exit Sub
        lCompanyKey = CType(CType(cmbCompanyAvailable.SelectedItem, DataRowView)("CompanyKey"), Long)
        ' This company comes from the combo; mode 0 replaces it with the company the dosimeter
        ' itself belongs to.
        lCompanyID = DosiCon.GetCompanyID(lCompanyKey)
        If lMode = 0 Then         'Zuordnen
            ' The owning company is read from the dosimeter's own row, so the dialog always gets
            ' the dosimeter's company even when the combo shows another one.
            sMsg = "select CompanyID from dbo.AvailableDosimeterDTO where DosimeterID = " & lDosiID.ToString
            lCompanyKey = ExecuteScalar(DosiCon.Conn, sMsg, False)
            ' A value below 1 is treated as no owning company found.
            If lCompanyKey < 1 Then
                Beep()
                sMsg = "Fehler beim Ermitteln" & vbCrLf &
                    "der Betriebsnummer."
                MessageBoxEx.Show(sMsg, IIf(lMode = 0, "Zuordnen", "Freistellen") & " nicht möglich")
                Exit Sub
            Else
                lCompanyID = lCompanyKey
                Using oForm As New frmAssign(DosiCon)
                    oForm.CompanyID = lCompanyID
                    oForm.DosimeterID = lDosiID
                    ' The assigned grid is rebuilt only when the dialog is confirmed with OK;
                    ' Cancel leaves the view as it was.
                    If oForm.ShowDialog() = DialogResult.OK Then
                        ShowAssigned()
                    End If
                End Using
            End If
        ElseIf lMode = 1 Then
            ' The release copies the dosimeter's function, codes and wearing dates from its
            ' available record into a new assignment and leaves assignedEmployeeId empty.
            Dim oDosi As New availableDosimeterDTO
            Dim lPID As Long
            oDosi = DosiCon.GetAvailableDosimeterDTO(lDosiID)
            oDosi.assignedEmployeeId = Nothing
            Dim oAS As New assignmentDTO
            With oAS
                .assignedEmployeeId = Nothing
                .dosimeterFunction = oDosi.dosimeterFunction
                .dosimeterId = oDosi.dosimeterId
                .nonLegal = oDosi.nonLegal
                .radiationCodeN = oDosi.radiationCodeN
                .radiationCodeNSpecified = oDosi.radiationCodeNSpecified
                .unworn = oDosi.unworn
                .wearingEndDate = oDosi.wearingEndDate
                .wearingStartDate = oDosi.wearingStartDate
            End With
            lPID = DosiCon.WriteAssignmentDTO(oAS, lDosiID)
            ' WriteAssignmentDTO signals failure with -1 and leaves the reason in DosiCon.Msg.
            If lPID = -1 Then
                MessageBoxEx.Show(DosiCon.Msg, "Fehler beim Freistellen")
            Else
                ShowAssigned()
            End If
        ElseIf lMode = 2 Then   'Verlust
            Dim lReturn As Long
            sMsg = "Sind Sie sicher, dass Sie das Dosimeter " & lblDosimeterNr.Text & vbCrLf &
                "als verloren kennzeichnen möchten?" & vbCrLf & vbCrLf &
                 "Sie können den Vorgang nicht rückgängig machen !"
            lReturn = MessageBoxEx.Show(sMsg, "Verlust bestätigen", MessageBoxButtons.YesNo)
            ' Only Yes goes on. Because this exit comes before the Try, declining does not reload
            ' the lists.
            If Not lReturn = vbYes Then Exit Sub
            Try
                AddToText("Erstelle Verlustmeldung ... ", False)
                Dim oDosi As New List(Of dosimeterIdentifier)
                ' Only one identifier is sent, so only the first reply element is checked.
                Dim oReply(-1) As markAsLostResponseMessage
                oDosi.Add(DosiCon.GetDosimeterIdentifier(lDosiID))
                AddToText("Upload Verlustmeldung ... ", True)
                ' The server is told first. The local record is marked lost only after the server
                ' replies with resultCode SUCCESS.
                oReply = DosiCon.Client.markDosimetersInListAsLost(oDosi.ToArray)
                If Not oReply(0).resultCode = NormeNia.DosiCon.resultCode.SUCCESS Then
                    sMsg = CType(oReply(0).resultCode, String)
                    AddToText("Fehler " & sMsg, True)
                    MessageBoxEx.Show(sMsg, "Fehler bei Verlustmeldung")
                    Exit Sub
                End If
                ' This local write runs only after the server has accepted the report; a result
                ' below 1 means it failed, and the reason is in DosiCon.Msg.
                lReturn = DosiCon.WriteLostDosimeter(lDosiID)
                If lReturn < 1 Then
                    sMsg = DosiCon.Msg
                    AddToText("Fehler " & sMsg, True)
                    MessageBoxEx.Show(sMsg, "Fehler bei Verlustmeldung")
                    Exit Sub
                End If
            Catch ex As Exception
                sMsg = ex.Message
                AddToText("Fehler " & sMsg, True)
                MessageBoxEx.Show(sMsg, "Fehler bei Verlustmeldung")
            Finally
                ' The Finally block also runs after the early exits inside the Try, so the lists
                ' are reloaded after a refused or failed report as well.
                ReadAvailableDosimeter()
            End Try

        ElseIf lMode = 3 Then
        End If
    End Sub

    ''' <summary>
    ''' Compares the client key, with its delimiters removed by RemoveKeyDelimiter, against a fixed
    ''' comma-separated list through IsValueInList. An empty key returns False without any
    ''' comparison.
    ''' </summary>
    Public Function CheckIsOldKey() As Boolean
        Dim sSerial As String
        Dim sOldKeys As String
        If Len(oLicense.Clientkey) < 1 Then Return False
        sSerial = RemoveKeyDelimiter(oLicense.Clientkey)
        sOldKeys = "NzcwMDA0RDAxODcwMA==,MjYwMDAzNDAxNTQwMQ==,NDQwMDEwODAxNjYwMA==,MTUwMDMwQzAxNDkwMA==,NDgwMEEyMDAxNkEwMA==,OTgwMTUwRTAxOUMwMA==,MTMwMDJGMjAxNDcwMA==,MjgwMDY5MDAxNTYwMA==,NTIwMTI0ODAxNkUwMQ=="

        Return IsValueInList(sSerial, sOldKeys)

    End Function

    ''' <summary>
    ''' Makes the same comparison as CheckIsOldKey, against a second and separate list. An empty key
    ''' again returns False.
    ''' </summary>
    Public Function CheckIsOldKey2() As Boolean
        Dim sSerial As String
        Dim sOldKeys As String
        If Len(oLicense.Clientkey) < 1 Then Return False
        sSerial = RemoveKeyDelimiter(oLicense.Clientkey)
        sOldKeys = "OTYwMTM4MDAxOUEwMQ==,OTYwMjFDMDAxOUEwMQ=="

        Return IsValueInList(sSerial, sOldKeys)

    End Function

    Private Sub CheckIRISAssigned()
    End Sub

    ''' <summary>
    ''' Unbinds the company, employee, available and result grids so that rows from an earlier
    ''' connection are not shown while a new one is built.
    ''' </summary>
    Private Sub ClearData()
        Me.Cursor = Cursors.WaitCursor
        dgvCompanys.DataSource = Nothing
        dgvEmployees.DataSource = Nothing
        dgvAvailable.DataSource = Nothing
        dgvResults.DataSource = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Connects to the service with the parameters DosiCon reads, logs the outcome and sets
    ''' bConnected. It then runs the company download and refreshes every grid. It runs whether or
    ''' not the server answered, so the grids are filled from local data either way.
    ''' </summary>
    Private Sub Connect()
        Dim bServerRunning As Boolean = False
        Dim lCount As Long = 0
        Dim sText As String = ""
        Dim sServerVersion As String = ""

        ClearData()

        AddToText("Verbindung zu DosiCon über ", False)

        DosiCon.ReadConnectionParameter()
        DosiCon.CreateClient(sURL)
        AddToText(sURL, True)

        ' An empty DosiCon.Msg means CreateClient succeeded. Only then is the server probed, and
        ' an exception from either probe is stored in Msg so that the next block reports it.
        If Len(DosiCon.Msg) = 0 Then
            AddToText(" ... ok" & vbCrLf, True)
            Try
                bServerRunning = DosiCon.Client.isServerRunnning
                sServerVersion = DosiCon.Client.getVersion
            Catch ex As Exception
                DosiCon.Msg = ex.Message
                bServerRunning = False
            End Try
        End If

        If Len(DosiCon.Msg) > 0 Then
            AddToText("misslungen: " & DosiCon.Msg, True)
            sText = "Benutzer: " & DosiCon.User & vbCrLf &
                "Kennwort: " & DosiCon.Password & vbCrLf &
                "Umgebung: " & System.Enum.GetName(GetType(NormeNia.clsDosiCon.ClientMode), DosiCon.URLType) & vbCrLf &
                vbCrLf & "URL: " & sURL & vbCrLf &
                vbCrLf & "Fehler: " & DosiCon.Msg
            ' sServerVersion is reused here for the Windows version; "?" means it could not be
            ' found, and the TLS hint is left out.
            sServerVersion = GetWindowsVersion()
            If Not sServerVersion = "?" Then
                sText = sText & vbCrLf & vbCrLf & "Wahrscheinlich unterstützt Ihr " & sServerVersion &
                    " das Internet-" & vbCrLf & "Verschlüsselungsprotokoll TLS 1.2 nicht. Upgraden Sie Ihr" & vbCrLf &
                    "Betriebssystem auf Windows 10 oder installieren Sie TLS 1.2 nach."
            End If
            MsgBox(sText, vbOKOnly, "DosiCon-Verbindung misslungen")
        Else
            sText = "Anmeldung: " & DosiCon.User & "   Umgebung: " & System.Enum.GetName(GetType(NormeNia.clsDosiCon.ClientMode), DosiCon.URLType) & "   Version: " & sServerVersion & " ... ok"
            AddToText(sText, True)
        End If

        ' All later downloads check this flag through Connected(). It needs both a running server
        ' and credentials on the client.
        Me.bConnected = bServerRunning And Not IsNothing(DosiCon.Client.Credentials)

        ' ReadCompanys returns at once when not connected.
        ReadCompanys()

        If bServerRunning Then
            ' Nuclides and citizenships are downloaded only when the server reported itself
            ' running.
            lCount = DosiCon.DownloadNuclides()
            lCount = DosiCon.DownloadCitizenShips()
        End If

        ShowAll()

    End Sub

    ''' <summary>
    ''' True only when the service flag and the local database flag are both set.
    ''' </summary>
    Private Function Connected() As Boolean
        If Not bConnected Or Not DosiCon.DBConnected Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens IRIS first when both its server and its name are set, then the local database. Both
    ''' use credentials from the ini file, IRIS from the IRIS section and the local database from
    ''' Options. On success it checks the database structure and goes on to Connect.
    ''' </summary>
    Public Sub DatabaseOpen()
        '==================================================
        Dim sError As String = ""
        Dim con As New SqlConnectionStringBuilder
        Dim ini As New IniFile(EvtaRex.Basics.Setting.IniFile)

        Cursor.Current = Cursors.WaitCursor

        bIRISConnected = False
        If Len(cIRISSetting.DBServer) > 0 And Len(cIRISSetting.DBName) > 0 Then
            With cIRISSetting
                AddToText("Verbindung zu Datenbank " & .DBName & " auf " & .DBServer & " ...", False)
                With con
                    .DataSource = cIRISSetting.DBServer
                    .InitialCatalog = cIRISSetting.DBName
                    .IntegratedSecurity = False
                    .UserID = ini.IniGetString("IRIS", "User", "")
                    .Password = ini.IniGetString("IRIS", "Password", "")
                    .MultipleActiveResultSets = True
                    .ConnectTimeout = EvtaRex.Basics.Setting.DBTimeOut
                End With
                Try
                    ' After a failed open cnIRIS is Nothing, and a later open starts anew.
                    If Not IsNothing(cnIRIS) AndAlso cnIRIS.State = ConnectionState.Open Then cnIRIS.Close()
                    cnIRIS = New SqlConnection(con.ConnectionString)
                    cnIRIS.Open()
                Catch ex As Exception
                    sError = ex.Message
                End Try
                ' The wait cursor is restored only at the end of the method.
                If cnIRIS.State = ConnectionState.Open Then
                    bIRISConnected = True
                    AddToText(" ok", True)
                Else
                    cnIRIS = Nothing
                    AddToText(" misslungen: " & sError, True)
                End If
            End With
        End If

        ' DosiCon gets the IRIS connection for its own lookups; it is Nothing when IRIS is not
        ' configured or failed to open.
        DosiCon.cnIRIS = cnIRIS

        ' The same connection builder is reused, and every property set above is overwritten with
        ' the local database settings.
        With EvtaRex.Basics.Setting
            AddToText("Verbindung zu Datenbank " & .DBName & " auf " & .DBServer & " ...", False)
            With con
                .DataSource = EvtaRex.Basics.Setting.DBServer
                .InitialCatalog = EvtaRex.Basics.Setting.DBName
                .IntegratedSecurity = False
                .UserID = ini.IniGetString("Options", "User", "")
                .Password = ini.IniGetString("Options", "Password", "")
                .MultipleActiveResultSets = True
                .ConnectTimeout = EvtaRex.Basics.Setting.DBTimeOut
            End With
            DosiCon.DatabaseOpen(con)
        End With
        If DosiCon.DBConnected Then
            AddToText(" ok", True)
            ' A failed structure check closes the database and disables the connect button, but
            ' the reconnect below still runs.
            If Not EditLocalDB() Then
                DosiCon.DatabaseClose()
                btnConnect.Enabled = False
            End If
            DosiCon.ReadConnectionParameter()
            Connect()
        Else
            ' Without the local database nothing is downloaded, because Connect is not called.
            MsgBox("Datenbankverbindung misslungen !", vbExclamation, "Daten speichern nicht möglich")
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub DeletePersons()
        Dim lCompanyKey As Long
        Dim lEmployeeKey As Long
        Dim lPercent As Long
        Dim sThisCompany As String
        Dim oEmployee As New employeeDTO
        Dim iID As New employeeIdentifier
        Dim oRow As DataRow
        Dim oData As DataTable
        Dim i As Long

        ' Progress goes out through the form's own ProgressBar event, which DosiConLoadProgress
        ' handles.
        oData = DosiCon.GetTableEmployee(True, 0)
        If oData.Rows.Count < 1 Then Exit Sub

        ShowHideLoad(True)

        AddToText("Prüfe auf zu löschende Personaldaten ...", False)

        For i = 0 To oData.Rows.Count - 1
            oRow = oData.Rows(i)
            ' GetPercentByRow maps the row index onto 0..100 against the last index, and DoEvents
            ' lets the status bar repaint between rows.
            lPercent = GetPercentByRow(i, oData.Rows.Count - 1)
            RaiseEvent ProgressBar(lPercent)
            System.Windows.Forms.Application.DoEvents()
            lCompanyKey = CNull2Int64(oRow("CompanyKey"))
            lEmployeeKey = CNull2Int64(oRow("EmployeeKey"))

            iID = DosiCon.GetEmployeeIdentifier(DosiCon.GetEmployeeID(lEmployeeKey))
            If IsNothing(iID) Then
                sThisCompany = "Person lokal nicht vorhanden."
            End If

        Next

        ShowHideLoad(False)
        AddToText("Bereit", False)

    End Sub

    ''' <summary>
    ''' Handles DosiCon.LastSync and logs the date from which the current batch is being loaded.
    ''' DoEvents and the short sleep give the log time to repaint during long downloads.
    ''' </summary>
    Private Sub DosiConLoadMore(ByVal tSync As System.DateTime) Handles DosiCon.LastSync
        If Not IsDate(tSync) Then Exit Sub
        AddToText("... lade Daten ab " & tSync.ToShortDateString & " ...", False)
        Application.DoEvents()
        SleepAWhile(50)
    End Sub

    ''' <summary>
    ''' Handles both DosiCon.Progress and the form's ProgressBar event, so downloads inside DosiCon
    ''' and loops in this form drive the same status bar. Values above 100 are dropped.
    ''' </summary>
    Private Sub DosiConLoadProgress(ByVal lPercent As Long) Handles DosiCon.Progress, Me.ProgressBar
        If lPercent > 100 Then Exit Sub
        sbrMain.Panels(0).ProgressBarInfo.Value = lPercent
        System.Windows.Forms.Application.DoEvents()
        SleepAWhile(50)
    End Sub

    ''' <summary>
    ''' DatabaseEdit returns 0 when the local structure is in order; any other value counts as
    ''' failure, and the reason is in DosiCon.Msg.
    ''' </summary>
    Private Function EditLocalDB() As Boolean
        If Not DosiCon.DBConnected Then Return False
        '==================================================
        Dim lRetval As Long

        AddToText("DB-Strukturprüfung ...", False)
        lRetval = DosiCon.DatabaseEdit()
        If lRetval = 0 Then
            AddToText(" ok", True)
            Return True
        Else
            AddToText(" misslungen: " & DosiCon.Msg, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fills the dosimeter type combo with the distinct types available to the selected company.
    ''' Its DisplayMember is the specification name and its ValueMember is DosimeterType, which
    ''' ShowAvailable and ShowAssigned read back. The combo is cleared first, so with no company
    ''' selected it stays empty. For company key 7, for example, the query filters on C.CompanyKey =
    ''' 7.
    ''' </summary>
    Private Sub FillComboDosimeterAvailable()
        If Not Connected() Then Exit Sub

        cmbDosimeterAvailable.DataSource = Nothing

        If IsNothing(cmbCompanyAvailable.SelectedItem) Then
            Exit Sub
        End If

        Dim lCompanyKey As Long
        Dim sSQL As String

        lCompanyKey = CType(CType(cmbCompanyAvailable.SelectedItem, DataRowView)("CompanyKey"), Long)
        sSQL = "select distinct D.DosimeterType, D.DosimeterSpecificationName " &
            "from AvailableDosimeterDTO D " &
            "left join CompanyIdentifier C on C.ID = D.CompanyID " &
            "where C.CompanyKey = " & lCompanyKey.ToString & " " &
            "order by D.DosimeterSpecificationName"
        With cmbDosimeterAvailable
            .DataSource = FillTable(DosiCon.Conn, sSQL)
            .DisplayMember = "DosimeterSpecificationName"
            .ValueMember = "DosimeterType"
        End With

    End Sub

    ''' <summary>
    ''' Returns the lower-case name of the focused control, which ShowDosimeterNr compares with
    ''' "dgvassigned".
    ''' </summary>
    Private Function GetDosimeterGrid() As String
        GetDosimeterGrid = LCase(FindActiveControl(Me.ActiveControl).Name.ToString)
    End Function

    ''' <summary>
    ''' Downloads shipped dosimeters and then available ones, and afterwards refreshes the type
    ''' combo and both dosimeter grids. Both downloads get the same timestamp, taken when the method
    ''' starts. The count logged is the one each call reports through lCount.
    ''' </summary>
    Private Sub ReadAvailableDosimeter()
        Dim lCount As Long
        Dim lReturn As Long
        Dim tDownloadDate As Date = Now

        If Not Connected() Then Exit Sub

        ShowHideLoad(True)

        AddToText("Download versendete Dosimeter ... ", False)
        lReturn = DosiCon.DownloadShipped(lCount, tDownloadDate)
        AddToText(lCount.ToString & " aktualisiert", True)

        ShowHideLoad(False)

        ' A failed shipped download is reported, and the available download still runs.
        If lReturn = -1 Then
            AddToText(DosiCon.Msg, False)
            MessageBox.Show(DosiCon.Msg)
        End If

        ShowHideLoad(True)

        AddToText("Download verfügbare Dosimeter ... ", False)
        lReturn = DosiCon.DownloadAvailableDosimeter(lCount, tDownloadDate)

        If lReturn = -1 Then
            AddToText(DosiCon.Msg, True)
            MessageBox.Show(DosiCon.Msg)
        Else
            AddToText(lCount.ToString & " aktualisiert", True)
        End If

        ShowHideLoad(False)

        FillComboDosimeterAvailable()

        ShowAvailable()

        ShowAssigned()

    End Sub

    ''' <summary>
    ''' Replaces the local company list with the service's list, fills both company combos from the
    ''' local tables, and then mirrors the companies into IRIS.
    ''' </summary>
    Private Sub ReadCompanys()
        If Not Connected() Then Exit Sub
        '=========================================================================
        Dim oData As New DataTable
        Dim i As Long
        Dim lCount As Long
        Dim sSQL As String
        Dim oCompany() As companyDTO = {}

        Try
            ShowHideLoad(True)
            AddToText("Download Betriebe ... ", False)

            oCompany = DosiCon.Client.getAvailabeCompanyList
            ' All local companies are first flagged Available = 0 and are then rewritten from the
            ' service list one by one.
            lCount = ExecuteQuery(DosiCon.Conn, "update dbo.companyDTO set Available = 0", "")
            For i = 0 To oCompany.GetUpperBound(0)
                ' On the first failed write every row is flagged Available = 1 again, so an
                ' aborted run does not leave companies marked unavailable.
                If DosiCon.WriteCompany(oCompany(i)) < 0 Then
                    lCount = ExecuteQuery(DosiCon.Conn, "update dbo.companyDTO set Available = 1", "")
                    AddToText(DosiCon.Msg, False)
                    MessageBox.Show(DosiCon.Msg)
                    ShowHideLoad(False)
                    Exit Sub
                End If
            Next

            ' An empty array has upper bound -1, so the loop is skipped and 0 is logged; 12
            ' companies give upper bound 11 and "12 Betriebe gelesen".
            AddToText(CType(oCompany.GetUpperBound(0) + 1, String) & " Betriebe gelesen", True)

            ' The available tab lists only active companies that have at least one available
            ' dosimeter; the results combo below lists every active company.
            sSQL = "select CI.CompanyKey, CI.awstCompanyNumber, CD.Name " &
                    "from CompanyIdentifier CI " &
                    "left join CompanyDTO CD on CI.ID = CD.CompanyID " &
                    "where CD.CompanyActive = 1 " &
                    "and CI.ID in (select distinct CompanyID from AvailableDosimeterDTO) " &
                    "order by CI.awstCompanyNumber"
            With cmbCompanyAvailable
                oData = FillTable(DosiCon.Conn, sSQL)
                .DataSource = oData
                .DisplayMember = "awstCompanyNumber"
                .ValueMember = "CompanyKey"
                ' The dosimeter types are loaded only when at least one company is listed.
                If .Items.Count > 0 Then
                    FillComboDosimeterAvailable()
                End If
            End With

            sSQL = "select CI.CompanyKey, CI.awstCompanyNumber, CD.Name " &
                    "from CompanyIdentifier CI " &
                    "left join CompanyDTO CD on CI.ID = CD.CompanyID " &
                    "where CD.CompanyActive = 1 " &
                    "order by CI.awstCompanyNumber"
            With cmbCompanyResults
                .DataSource = FillTable(DosiCon.Conn, sSQL)
                .DisplayMember = "awstCompanyNumber"
                .ValueMember = "CompanyKey"
            End With

        Catch ex As Exception
            AddToText("ReadCompanys Downloadfehler: " & ex.Message, True)
        Finally
            ' The Finally block runs after the early exit too, so the wait state is always lifted
            ' and the company grid is rebound.
            ShowHideLoad(False)
            ShowCompanys()
            Me.Cursor = Cursors.Default
        End Try
        ' An early exit from the loop skips this line. After a caught exception it still runs.
        WriteCompany2IRIS()
    End Sub

    ''' <summary>
    ''' Downloads employees through DosiCon, either all of them or not depending on bAll, then
    ''' rebinds the employee grid. A return of -1 is reported from DosiCon.Msg, and an exception is
    ''' logged and written to the protocol.
    ''' </summary>
    Private Sub ReadEmployees(ByVal bAll As Boolean)
        If Not Connected() Then Exit Sub
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim lCount As Long
        Dim lReturn As Long
        Dim sMsg As String
        Dim sInfo As String

        Try
            ShowHideLoad(True)

            AddToText("Download Personaldaten ... ", False)
            lReturn = DosiCon.DownloadEmployees(lCount, bAll)

            If lReturn = -1 Then
                AddToText(DosiCon.Msg, False)
                MessageBox.Show(DosiCon.Msg)
                ShowHideLoad(False)
                Exit Sub
            Else
                AddToText(lCount.ToString & " aktualisiert", True)
            End If
        Catch ex As Exception
            sMsg = "ReadEmployees Downloadfehler: " & DosiCon.Msg & ": " & ex.Message
            AddToText(sMsg, True)
            WriteProtocol(sMsg)
        Finally
            ShowHideLoad(False)
            ShowEmployees()
            ' After a partial download that changed rows while unmonitored persons are hidden, the
            ' user is told to show them, since their changes would otherwise not be visible.
            If Not bAll And lCount > 0 And Not chkNotMonitored.Checked Then
                sInfo = "Selektieren Sie 'inkl. nicht überwachte'" & vbCrLf &
                    "um eventuelle Änderungen dieser Personen" & vbCrLf &
                    "anzuzeigen."
                MessageBoxEx.Show(sInfo, "Download Personaldaten", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reads the database settings, the service URLs, the IRIS target and the last-chosen companies
    ''' from the ini file. The defaults are the SQLOLEDB.1 provider, a 10-second timeout, the
    ''' catalog "IRIS" and company key 0.
    ''' </summary>
    Private Sub ReadIni()
        Dim ini As New IniFile(EvtaRex.Basics.Setting.IniFile)                  'Workdirectory\JALSANIX.ini
        '=======================================================================================
        With ini
            AddToText("Einlesen " & EvtaRex.Basics.Setting.IniFile & " ...", False)
            EvtaRex.Basics.Setting.DBProvider = .IniGetString("Options", "Provider", "SQLOLEDB.1")
            EvtaRex.Basics.Setting.DBServer = .IniGetString("Options", "DataSource", "")
            EvtaRex.Basics.Setting.DBName = .IniGetString("Options", "Catalog", "")
            ' Convert.ToInt64 throws on a non-numeric value, and nothing here catches it.
            EvtaRex.Basics.Setting.DBTimeOut = System.Convert.ToInt64(.IniGetString("Options", "TimeOut", "10"))

            sURL = .IniGetString("Options", "URL2", "")
            ' A missing URL entry is written back with its default, so the next start finds it in
            ' the file.
            If sURL = "" Then
                sURL = "https://dosicon.helmholtz-muenchen.de/gksst/V14x/[1%]/GkSstServer?wsdl"
                .IniWriteString("Options", "URL2", sURL)
            End If

            ' sURL keeps this last value, and Connect passes it to CreateClient.
            sURL = .IniGetString("Options", "URL3", "")
            If sURL = "" Then
                sURL = "https://dosicon.mirion.com/gksst/V14x/[1%]/GkSstServer?wsdl"
                .IniWriteString("Options", "URL3", sURL)
            End If

            ' With no IRIS DataSource, DatabaseOpen skips IRIS completely.
            cIRISSetting.DBServer = .IniGetString("IRIS", "DataSource", "")
            cIRISSetting.DBName = .IniGetString("IRIS", "Catalog", "IRIS")

            lLastCompanyAvailable = System.Convert.ToInt64(.IniGetString("Options", "LastCompanyAvailable", "0"))
            lLastCompanyResults = System.Convert.ToInt64(.IniGetString("Options", "LastCompanyResults", "0"))
            sDebugFile = .IniGetString("Options", "DebugFile", "")

            AddToText(" ok", True)
        End With
    End Sub

    ''' <summary>
    ''' Downloads shipped dosimeters and then results, and rebinds the results grid. A failed
    ''' download is reported, and the steps after it still run.
    ''' </summary>
    Private Sub ReadResults(Optional ByVal tDownloadDate As System.DateTime = Nothing)

        Dim lCount As Long
        Dim lReturn As Long
        Dim tDefault As System.DateTime = Nothing

        If Not Connected() Then Exit Sub

        If IsNothing(tDownloadDate) Then
            tDownloadDate = tDefault
        End If

        ' The shipped download continues from the last time ShippedDosimeterDTO was synchronized,
        ' while the results use the date passed in, which without an argument is the default
        ' DateTime value.
        tDefault = DosiCon.GetLastSynchronized("ShippedDosimeterDTO")
        ShowHideLoad(True)
        AddToText("Download versendete Dosimeterdaten ...", False)
        lReturn = DosiCon.DownloadShipped(lCount, tDefault)
        AddToText(lCount.ToString & " aktualisiert", True)
        ShowHideLoad(False)
        If lReturn = -1 Then
            AddToText(DosiCon.Msg, False)
            MessageBox.Show(DosiCon.Msg)
        End If

        ShowHideLoad(True)
        AddToText("Download Ergebnisdaten ...", False)
        lReturn = DosiCon.DownloadResults(lCount, tDownloadDate)
        AddToText(lCount.ToString & " aktualisiert", True)
        ShowHideLoad(False)
        If lReturn = -1 Then
            AddToText(DosiCon.Msg, False)
            MessageBox.Show(DosiCon.Msg)
        End If
        ShowResults()

    End Sub

    ''' <summary>
    ''' Selects the first row of a bound grid that has rows; unbound or empty grids are left alone.
    ''' </summary>
    Private Sub SelectRow(ByRef oGrid As DataGridView)

        With oGrid
            If Not IsNothing(.DataSource) Then
                If .Rows.Count > 0 Then
                    .Rows(0).Selected = True                    'select first row
                    .SelectedCells(.Columns.Count - 1).Selected = True
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
        End With
    End Sub

    Private Sub SelectRows()
        SelectRow(dgvCompanys)
        SelectRow(dgvCompanyAddress)
        SelectRow(dgvEmployees)
        SelectRow(dgvAvailable)
        SelectRow(dgvAssigned)
        SelectRow(dgvResults)
    End Sub

    ''' <summary>
    ''' Restores the companies saved by WriteINI into both combos once they are bound. Any error
    ''' while setting a value is ignored.
    ''' </summary>
    Private Sub SetLastCompany()
        Try
            If Not IsNothing(cmbCompanyAvailable.DataSource) Then
                cmbCompanyAvailable.SelectedValue = lLastCompanyAvailable
            End If
            If Not IsNothing(cmbCompanyResults.DataSource) Then
                cmbCompanyResults.SelectedValue = lLastCompanyResults
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The tab's Tag holds its base caption: a Tag of "Personal" and 12 rows give "Personal (12)".
    ''' </summary>
    Private Sub SetTabCaption(ByVal oTabPage As TabPage, ByVal lRows As Long)

        oTabPage.Text = oTabPage.Tag + " (" + lRows.ToString + ")"
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The grids are bound before ShowDosimeterNr, which reads the current row of one of them.
    ''' </summary>
    Private Sub ShowAll()
        ShowCompanys()
        ShowEmployees()
        ShowAvailable()
        ShowAssigned()
        ShowDosimeterNr()
        ShowResults()
    End Sub

    Private Sub ShowAssigned()
        If Not DosiCon.DBConnected Then Exit Sub

        Dim lCompanyKey As Long = 0
        Dim lDosimeterType As Long = 0
        Dim lCol As Integer
        Dim oData As DataTable

        ' A ticked "alle ..." box drops its filter, which GetTableAssigned reads from a 0.
        If Not chkAllBN.Checked And Not IsNothing(cmbCompanyAvailable.SelectedItem) Then
            lCompanyKey = CType(CType(cmbCompanyAvailable.SelectedItem, DataRowView)("CompanyKey"), Long)
        End If
        If Not chkAllTypes.Checked And Not IsNothing(cmbDosimeterAvailable.SelectedItem) Then
            lDosimeterType = CType(CType(cmbDosimeterAvailable.SelectedItem, DataRowView)("DosimeterType"), Long)
        End If

        oData = DosiCon.GetTableAssigned(lCompanyKey, lDosimeterType)
        ' The columns are cleared as well, so a button column inserted on an earlier call is not
        ' kept next to the new automatic ones.
        dgvAssigned.DataSource = Nothing
        dgvAssigned.Columns.Clear()
        dgvAssigned.DataSource = oData
        If IsNothing(oData) Then Exit Sub

        ' The upload state is shown as a button, whose click (dgvAssigned_CellContentClick) shows
        ' the service's messages for the dosimeter.
        lCol = FindDataGridViewColByName(dgvAssigned, "Uploaded")
        If lCol > -1 Then
            dgvAssigned.Columns.RemoveAt(lCol)
            dgvAssigned.Columns.Insert(lCol, New DataGridViewButtonColumn With {
                .Name = "Uploaded", .DataPropertyName = "Uploaded", .HeaderText = "Uploaded"})
        End If

        ' The second call with no filter gives the total, as in "5 von 40".
        lblAssigned.Text = oData.Rows.Count.ToString & " von " & DosiCon.GetTableAssigned(0, 0).Rows.Count.ToString
        ' Kind 1 with False is the upload stamp that UploadAssigned writes.
        lblUploadAssigned.Text = "Stand: " & DosiCon.GetLastDownUpLoad(1, False).ToString
    End Sub

    Private Sub ShowAvailable()
        If Not DosiCon.DBConnected Then Exit Sub

        dgvAvailable.DataSource = Nothing
        ' GetTableAvailable always filters on both, so the list stays empty until a company and a
        ' dosimeter type are chosen.
        If Not IsNothing(cmbCompanyAvailable.SelectedItem) And Not IsNothing(cmbDosimeterAvailable.SelectedItem) Then
            dgvAvailable.DataSource = DosiCon.GetTableAvailable(
                CType(CType(cmbCompanyAvailable.SelectedItem, DataRowView)("CompanyKey"), Long),
                CType(CType(cmbDosimeterAvailable.SelectedItem, DataRowView)("DosimeterType"), Long))
        End If

        ' The caption counts grid rows, so it shows 0 while no company and type are chosen.
        SetTabCaption(tabAvailable, dgvAvailable.Rows.Count)
        ' Kind 1 with True is the download stamp for dosimeters.
        lblDownloadAvailable.Text = lblDownloadAvailable.Tag & " " & DosiCon.GetLastDownUpLoad(1, True).ToString
    End Sub

    ''' <summary>
    ''' Shows the name and addresses of the current company row; both are cleared first, so with no
    ''' current row they stay empty.
    ''' </summary>
    Private Sub ShowCompanyAddresses()
        dgvCompanyAddress.DataSource = Nothing
        lblCompanyName.Text = ""
        If IsNothing(dgvCompanys.CurrentRow) Then Exit Sub

        With dgvCompanys.CurrentRow
            lblCompanyName.Text = CNull2Str(.Cells("Name").Value)
            dgvCompanyAddress.DataSource = DosiCon.GetTableCompanyAddresses(CNull2Int32(.Cells("CompanyID").Value))
        End With
    End Sub

    Private Sub ShowCompanys()
        If Not DosiCon.DBConnected Then Exit Sub

        dgvCompanys.DataSource = DosiCon.GetTableCompany
        SetTabCaption(tabCompany, dgvCompanys.Rows.Count)
        ShowCompanyAddresses()
    End Sub

    Private Sub ShowDosimeterNr()
        Dim oGrid As DataGridView = dgvAvailable

        ' The dosimeter comes from the grid that has the focus, else from the available list.
        If GetDosimeterGrid() = "dgvassigned" Then oGrid = dgvAssigned

        lblDosimeterNr.Text = ""
        ' A Tag of 0 makes AssignDosimeter stop when nothing is selected.
        lblDosimeterNr.Tag = 0
        If IsNothing(oGrid.CurrentRow) Then Exit Sub

        ' AssignDosimeter reads the local DosimeterID from the Tag.
        lblDosimeterNr.Text = CNull2Str(oGrid.CurrentRow.Cells("awstDosimeterNumber").Value)
        lblDosimeterNr.Tag = CNull2Int32(oGrid.CurrentRow.Cells("DosimeterID").Value)
    End Sub

    Private Sub ShowEmployees()
        If Not DosiCon.DBConnected Then Exit Sub

        ' With the box ticked, persons no longer monitored are listed too. The CellFormatting
        ' handler greys them, keyed on the column index kept in lColMonitored.
        dgvEmployees.DataSource = DosiCon.GetTableEmployee(chkNotMonitored.Checked)
        lColMonitored = FindDataGridViewColByName(dgvEmployees, "CurrentlyMonitored")
        ' Persons whose employee number IRIS knows get their IRIS ID, then show it.
        If WriteIRISID2Employee() > 0 Then dgvEmployees.DataSource = DosiCon.GetTableEmployee(chkNotMonitored.Checked)

        SetTabCaption(tabEmployee, dgvEmployees.Rows.Count)
        ' Kind 0 is the employee download stamp.
        lblDownloadEmployees.Text = lblDownloadEmployees.Tag & " " & DosiCon.GetLastDownUpLoad(0, True).ToString
    End Sub

    Private Sub ShowHideLoad(ByVal bShow As Boolean)
        ' While a load runs, the tabs are locked, the wait cursor shows and the status bar's
        ' progress starts from 0. The loads call DoEvents, which would otherwise let a click start
        ' a second one.
        tabMain.Enabled = Not bShow
        sbrMain.Panels(0).ProgressBarInfo.Value = 0
        Me.Cursor = IIf(bShow, Cursors.WaitCursor, Cursors.Default)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ShowResults()
        If Not DosiCon.DBConnected Then Exit Sub

        Dim lCompanyID As Long = 0

        ' The company comes from the combo; the person and the wearing dates from the filter.
        If Not IsNothing(cmbCompanyResults.SelectedItem) Then
            ' Company 0 is passed when nothing is selected.
            lCompanyID = DosiCon.GetCompanyID(CType(CType(cmbCompanyResults.SelectedItem, DataRowView)("CompanyKey"), Long))
        End If

        With cBRABEZAFilter
            dgvResults.DataSource = DosiCon.GetTableResults(lCompanyID, .ResultStartDate, .ResultEndDate, .EmployeeID)
            lblResultFilter.Text = .EmployeeName & "   " & .ResultStartDate.ToShortDateString & " - " & .ResultEndDate.ToShortDateString
        End With

        SetTabCaption(tabResult, dgvResults.Rows.Count)
        ' Kind 2 is the results download stamp.
        lblDownloadResults.Text = lblDownloadResults.Tag & " " & DosiCon.GetLastDownUpLoad(2, True).ToString
    End Sub

    ''' <summary>
    ''' Sends every local assignment to the service in one call, logs each answer, then empties the
    ''' local assignment table and records the upload time.
    ''' </summary>
    Private Sub UploadAssigned()
        If Not Connected() Then Exit Sub

        Dim lAccepted, lRefused As Long
        Dim sMsg As String
        Dim oData As DataTable
        Dim oAssignment As assignmentDTO
        Dim oList As New List(Of assignmentDTO)
        Dim oReply() As assignmentResponse

        ' Every local assignment of a dosimeter not reported lost goes to the service in one list.
        oData = FillTable(DosiCon.Conn, "select DosimeterID from AssignmentDTO where DosimeterID not in (select DosimeterID from LostDosimeterDTO)")
        If IsNothing(oData) Then Exit Sub
        For Each oRow As DataRow In oData.Rows
            oAssignment = DosiCon.GetAssignmentDTO(CNull2Int32(oRow("DosimeterID")))
            If Not IsNothing(oAssignment) Then oList.Add(oAssignment)
        Next
        ' Nothing is sent when no assignment could be read, for example when AssignmentDTO is
        ' empty or every dosimeter in it is reported lost.
        If oList.Count = 0 Then
            MessageBoxEx.Show("Es gibt keine lokalen Zuordnungen.", "Upload")
            Exit Sub
        End If

        Try
            ShowHideLoad(True)
            AddToText("Upload Zuordnungen ... ", False)
            oReply = DosiCon.Client.assignDosimetersInList(oList.ToArray)

            ' Each answer is logged. WriteAssignmentLog keeps the refusals, whose messages the
            ' button column of dgvAssigned shows.
            For Each oResponse As assignmentResponse In oReply
                ' Each answer counts as accepted or refused: if 10 are sent and 8 return SUCCESS,
                ' the log reads "8 übernommen, 2 abgelehnt".
                If oResponse.result = responseResult.SUCCESS Then
                    lAccepted += 1
                Else
                    lRefused += 1
                End If
                If DosiCon.WriteAssignmentLog(oResponse) = -1 Then AddToText(DosiCon.Msg, False)
            Next
            AddToText(lAccepted.ToString & " übernommen, " & lRefused.ToString & " abgelehnt", True)

            ' Assignments the service has taken leave the local table.
            DosiCon.ClearTableAssigned()
            ' The stamp shown by ShowAssigned is set only after a call without exception; on an
            ' exception the local table is left as it is.
            DosiCon.WriteLastDownUpLoad(1, False)
        Catch ex As Exception
            sMsg = "UploadAssigned Fehler: " & ex.Message
            AddToText(sMsg, True)
            WriteProtocol(sMsg)
            MessageBoxEx.Show(ex.Message, "Fehler beim Upload")
        Finally
            ShowHideLoad(False)
        End Try

        ' The download shows the dosimeters as the service now has them, and the assigned list.
        ReadAvailableDosimeter()
    End Sub

    ''' <summary>
    ''' Runs only when both IRIS and the local database are open.
    ''' </summary>
    Private Sub WriteCompany2IRIS()
        If Not bIRISConnected Or Not DosiCon.DBConnected Then Exit Sub

        Dim lNr As Long
        Dim sNumber As String
        Dim oData As DataTable
        Dim oCmd As SqlCommand

        oData = FillTable(DosiCon.Conn, "select ID, awstCompanyNumber from CompanyIdentifier")
        If IsNothing(oData) Then Exit Sub

        ' IRIS knows each company as a row of MSNummer for measuring office 1, numbered without
        ' the "BN" prefix (found by GetIRISID2CompanyNumber) and linked to the local company by
        ' DosiConID (as WriteMANummer2IRIS and frmPerson look it up).
        For Each oRow As DataRow In oData.Rows
            ' "bn0123", for example, becomes "BN0123" and then "0123", which passes IsNumeric;
            ' numbers that are not numeric once "BN" is removed are skipped.
            sNumber = Replace(UCase(CNull2Str(oRow("awstCompanyNumber"))), "BN", "")
            If IsNumeric(sNumber) Then
                lNr = DosiCon.GetIRISID2CompanyNumber(cnIRIS, sNumber)
                oCmd = New SqlCommand("", cnIRIS)
                Try
                    ' A company number IRIS already has updates that row; otherwise a new row is
                    ' inserted for measuring office 1.
                    If lNr > 0 Then
                        oCmd.CommandText = "update MSNummer set DosiConID = @DosiConID where Nr = @Nr"
                        oCmd.Parameters.AddWithValue("@Nr", lNr)
                    Else
                        oCmd.CommandText = "insert into MSNummer (MSNr, Nummer, DosiConID) values (1, @Nummer, @DosiConID)"
                        oCmd.Parameters.AddWithValue("@Nummer", sNumber)
                    End If
                    ' Both statements take the local company ID as DosiConID.
                    oCmd.Parameters.AddWithValue("@DosiConID", CNull2Int32(oRow("ID")))
                    oCmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failure is written to the protocol and the loop goes on with the next
                    ' company.
                    WriteProtocol("WriteCompany2IRIS " & sNumber & ": " & ex.Message)
                Finally
                    oCmd.Dispose()
                End Try
            End If
        Next
    End Sub

    Private Sub WriteINI()
        Dim ini As New IniFile(EvtaRex.Basics.Setting.IniFile)

        ' The companies chosen last are restored on the next start by ReadIni and SetLastCompany.
        If Not IsNothing(cmbCompanyAvailable.SelectedValue) Then lLastCompanyAvailable = cmbCompanyAvailable.SelectedValue
        If Not IsNothing(cmbCompanyResults.SelectedValue) Then lLastCompanyResults = cmbCompanyResults.SelectedValue

        ' When a combo has no value, the key loaded earlier is written back unchanged.
        ini.IniWriteString("Options", "LastCompanyAvailable", lLastCompanyAvailable.ToString)
        ini.IniWriteString("Options", "LastCompanyResults", lLastCompanyResults.ToString)
    End Sub

End Class
