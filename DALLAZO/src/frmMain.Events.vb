' Handles the main form's events: maintaining persons against the DosiCon service and the local
' store, formatting and navigating the grids, refreshing dosimeter views, and starting and closing
' the program. btnPerson_Click is the central path. It reads keys from the selected employee row
' and checks that the person exists at the service. It then branches into ending monitoring,
' deleting (remote lookup, preconditions, remote delete, then local delete), or new/edit, which
' runs selection dialogs and frmPerson, then re-fetches the record, writes it locally and
' reselects its row. Startup runs through Load (command-line options, saved window geometry) and
' then Shown (AppStart, location checks, INI entry, license checks, first display), and bFormLoad
' keeps Activated from refreshing until Shown has cleared it.
Imports System.IO
Imports System.Reflection
Imports EvtaRex
Imports NormeNia
Imports NormeNia.DosiCon
Imports EvtaRex.Basics
Imports EvtaRex.clsCrypting
Imports EvtaRex.IniFile

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Private Sub btnPerson_Click(sender As Object, e As EventArgs) Handles btnPersonDelete.Click, btnPersonEdit.Click, btnPersonNew.Click, btnPersonMonitored.Click

        ' Starts True; only the end-monitoring branch overwrites it, from the grid row rather than
        ' from the service.
        Dim bMonitored As Boolean = True
        Dim lCompanyKey, lEmployeeKey, lIRISID, lPersonID As Long
        Dim eResult As DialogResult
        Dim sCompanyNr, sEmployeeNr, sName, sMsg As String
        Dim DosiConDTO As New NormeNia.DosiCon.employeeDTO
        Dim empIdent As New NormeNia.DosiCon.employeeIdentifier

        ' Every string starts empty, because for New no row is read and the later sEmployeeNr
        ' check and message building still need a defined value.
        sCompanyNr = ""
        sEmployeeNr = ""
        sName = ""
        sMsg = ""

        ' One handler serves four buttons and branches on the control's Name, so renaming a button
        ' in the designer silently drops its branch.
        Dim c As Button = CType(sender, Button)

        Select Case True

            Case c.Name = "btnPersonEdit" Or c.Name = "btnPersonDelete" Or c.Name = "btnPersonMonitored"

                ' Only edit, delete and end-monitoring need a selected row; for New all keys stay
                ' 0 and the strings stay empty.
                If IsNothing(dgvEmployees.CurrentRow) Then
                    MessageBoxEx.Show("Bitte Person selektieren.")
                    Exit Sub
                Else
                    ' RefreshEdit discards an uncommitted value in the cell being edited, so the
                    ' keys below come from the underlying data.
                    dgvEmployees.RefreshEdit()
                    lCompanyKey = CNull2Int64(dgvEmployees.CurrentRow.Cells("CompanyKey").Value)
                    lEmployeeKey = CNull2Int64(dgvEmployees.CurrentRow.Cells("EmployeeKey").Value)
                    lIRISID = CNull2Int64(dgvEmployees.CurrentRow.Cells("IRISID").Value)
                    ' Built as "Lastname Firstname" and used only in the delete confirmation text.
                    sName = CNull2Str(dgvEmployees.CurrentRow.Cells("Lastname").Value) & " " & CNull2Str(dgvEmployees.CurrentRow.Cells("Firstname").Value)
                    sCompanyNr = CNull2Str(dgvEmployees.CurrentRow.Cells("awstCompanyNumber").Value)
                    sEmployeeNr = CNull2Str(dgvEmployees.CurrentRow.Cells("awstEmployeeNumber").Value)
                    lPersonID = CNull2Int64(dgvEmployees.CurrentRow.Cells("PersonID").Value)
                End If

        End Select 'btnPerson_Click

        ' Before editing or ending monitoring, the employee key must be known at the service; if
        ' not, the user can only remove the local record, and either answer ends the handler.
        If c.Name = "btnPersonEdit" Or c.Name = "btnPersonMonitored" Then
            If Not DosiCon.GetDosiConPersonExist(lEmployeeKey) Then
                sMsg = "Person bei Messstelle unbekannt." & vbNewLine &
                        "Möchten Sie die Daten jetzt hier" & vbNewLine & "im lokalen Bestand löschen ?"
                eResult = MessageBoxEx.Show(sMsg, "Ändern nicht möglich", MessageBoxButtons.YesNo)
                If eResult = DialogResult.No Then
                    Exit Sub
                Else
                    If DosiCon.DeleteLocalEmployee(lEmployeeKey, lCompanyKey, lPersonID) Then ShowEmployees()
                    Exit Sub
                End If
            End If
        End If

        ' Select Case True runs the first case whose condition holds; New reaches its case only
        ' while chkNotMonitored is unchecked and otherwise falls through to the code after End
        ' Select.
        Select Case True

            Case c.Name = "btnPersonMonitored"

                bMonitored = CNull2Boolean(dgvEmployees.CurrentRow.Cells("CurrentlyMonitored").Value)
                If Not bMonitored Then
                    sMsg = "Die Person ist nicht überwacht."
                    MessageBoxEx.Show(sMsg, "Überwachung beenden")
                    Exit Sub
                End If

                sMsg = "Sind Sie sicher, dass Sie die Überwachung wirklich beenden möchten ?"
                eResult = MessageBoxEx.Show(sMsg, "Abmelden bestätigen", MessageBoxButtons.YesNo)
                If eResult = DialogResult.No Then Exit Sub

                ' Passing False sets the service status to not monitored; on success there is no
                ' Exit Sub, so execution continues into the frmPerson dialog below with this row's
                ' keys.
                If Not DosiCon.UploadEmployeeMonitored(lEmployeeKey, lCompanyKey, False) Then
                    sMsg = "Der Status konnte nicht auf" & vbNewLine &
                            "'nicht überwacht' geändert werden."
                    MessageBoxEx.Show(sMsg, "Überwachung beenden")
                    Exit Sub
                End If

            Case c.Name = "btnPersonDelete"

                sMsg = "Sind Sie sicher, dass Sie die Daten von" & vbNewLine &
                            sName & vbNewLine & sCompanyNr & "   " & sEmployeeNr & vbNewLine & "wirklich löschen möchten ?"
                eResult = MessageBoxEx.Show(sMsg, "Löschen bestätigen", MessageBoxButtons.YesNo)
                If eResult = DialogResult.No Then Exit Sub

                ' The grid's employee key is mapped to an employee ID and then to the service
                ' identifier; Nothing means no identifier is known, so only the local record is
                ' removed, without a second question.
                Dim empID As Integer = DosiCon.GetEmployeeID(lEmployeeKey)
                empIdent = DosiCon.GetEmployeeIdentifier(empID)

                If empIdent Is Nothing Then

                    If DosiCon.DeleteLocalEmployee(lEmployeeKey, lCompanyKey, lPersonID) Then ShowEmployees()
                    Exit Sub

                Else

                    Dim bSuccess As Boolean
                    Dim sLookupError As String = ""
                    ' Any exception from the service lookup is shown, and the user is asked whether
                    ' the local record should be removed.
                    Try
                        DosiConDTO = DosiCon.Client.getSingleEmployeeData(empIdent)
                        bSuccess = True
                    Catch ex As Exception
                        bSuccess = False
                        sLookupError = ex.Message
                    End Try

                    If bSuccess = False Then
                        ' The exception text from the lookup is placed in the question so the user
                        ' can judge whether the person is really unknown or the service was
                        ' unreachable.
                        sMsg = "Person bei Messstelle unbekannt oder nicht erreichbar." & vbNewLine & vbNewLine &
                                "DosiCon-Fehler:" & vbNewLine & sLookupError & vbNewLine & vbNewLine &
                                "Möchten Sie die Daten jetzt hier" & vbNewLine & "im lokalen Bestand löschen ?"
                        eResult = MessageBoxEx.Show(sMsg, "Personaldaten löschen", MessageBoxButtons.YesNo)
                        If eResult = DialogResult.No Then Exit Sub
                        If DosiCon.DeleteLocalEmployee(lEmployeeKey, lCompanyKey, lPersonID) Then ShowEmployees()
                        Exit Sub
                    End If

                    Dim bDeletable As Boolean = DosiCon.Client.isEmployeeDeletable(empIdent)

                    ' Precondition for remote deletion: the service record needs an SSR number;
                    ' Nothing or a blank or whitespace-only value stops here with nothing changed.
                    If IsNothing(DosiConDTO.personData.ssrNummer) OrElse Trim(DosiConDTO.personData.ssrNummer) = "" Then
                        sMsg = "Bedingung der Messstelle:" & vbNewLine & "Ohne SSR-Nummer nicht löschbar."
                        MessageBoxEx.Show(sMsg, "Personaldaten löschen")
                        Exit Sub
                    End If

                    ' A monitored person is first switched to not monitored at the service; if a
                    ' later step then stops, this status change remains.
                    If DosiConDTO.personData.currentlyMonitored Then
                        If Not DosiCon.UploadEmployeeMonitored(lEmployeeKey, lCompanyKey, False) Then
                            sMsg = "Nicht löschbar. Der Status konnte nicht" & vbNewLine &
                                        "auf 'nicht überwacht' geändert werden."
                            MessageBoxEx.Show(sMsg, "Personaldaten löschen")
                            Exit Sub
                        End If
                    End If

                    ' The fresh instance is replaced by the service's response; when the call
                    ' throws, the Catch reports the identifier fields and leaves the local record
                    ' untouched.
                    Dim DosiConResponse As New NormeNia.DosiCon.employeeDeleteResponse
                    Try
                        DosiConResponse = DosiCon.Client.deleteEmployee(empIdent)
                    Catch exDelete As Exception
                        sMsg = "deleteEmployee: employeeIdentifier." & vbNewLine &
                                "   employeeKey = " & empIdent.employeeKey.ToString & vbNewLine &
                                "   awstEmployeeNumber = " & empIdent.awstEmployeeNumber.ToString & vbNewLine & vbNewLine &
                                "DosiCon-Fehler:" & vbNewLine & vbNewLine & exDelete.Message
                        MessageBoxEx.Show(sMsg, "Personaldaten löschen")
                        Exit Sub
                    End Try

                    ' A result other than SUCCESS means the service refused; each message code is
                    ' listed on its own line and the local record stays.
                    If DosiConResponse.result <> responseResult.SUCCESS Then
                        sMsg = "DosiCon hat die Datenlöschung verweigert."
                        If Not IsNothing(DosiConResponse.responseEntryList) Then
                            sMsg = sMsg & vbNewLine & vbNewLine
                            For Each resp In DosiConResponse.responseEntryList
                                sMsg = sMsg & "- " & resp.messageCode.ToString & vbNewLine
                            Next
                        End If
                        MessageBoxEx.Show(sMsg, "Personaldaten löschen")
                        Exit Sub
                    End If

                    ' Reached only after the service reported SUCCESS; this local deletion passes
                    ' 0 as person ID, while the local-only deletions above pass the row's
                    ' lPersonID.
                    If DosiCon.DeleteLocalEmployee(lEmployeeKey, lCompanyKey, 0) Then ShowEmployees()
                    Exit Sub

                End If

            ' While unmonitored persons are hidden, New only shows a notice and reveals them;
            ' checking the box raises CheckedChanged, which already calls ShowEmployees, so the
            ' grid loads twice and the user must press New again.
            Case c.Name = "btnPersonNew" And Not chkNotMonitored.Checked

                sMsg = "In der Personaltabelle fehlen nicht überwachte Personen." & vbNewLine &
                        "Diese werden nachfolgend mit angezeigt. Bitte prüfen Sie" & vbNewLine &
                        "dann, ob die Person, die Sie neu anlegen möchten, in der" & vbNewLine &
                        "gesamten Personaltabelle wirklich NICHT enthalten ist !"
                eResult = MessageBoxEx.Show(sMsg, "Person neu anlegen")
                chkNotMonitored.Checked = True
                ShowEmployees()
                Exit Sub

        End Select 'Delete

        ' Without the cnIRIS connection, New, Edit and the continuation after ending monitoring
        ' all stop here, after any monitoring change above has already been sent.
        If IsNothing(cnIRIS) Then Exit Sub

        If c.Name = "btnPersonNew" Then

            sMsg = "Sind Sie sicher, dass die Person, die Sie neu anlegen" & vbNewLine &
                    "möchten, hier in der Personentabelle NICHT enthalten ist ?"
            eResult = MessageBoxEx.Show(sMsg, "Neu bestätigen", MessageBoxButtons.YesNo)
            If eResult = DialogResult.No Then Exit Sub

            ' The company dialog gets the current key (0 for New) and returns the chosen one;
            ' Cancel or a key below 1 ends the handler.
            Dim frmCompany As New frmVoteCompany(DosiCon)

            With frmCompany
                .CompanyKey = lCompanyKey
                .StartPosition = FormStartPosition.CenterParent
                eResult = .ShowDialog()
                lCompanyKey = .CompanyKey
            End With
            ' Dialogs opened with ShowDialog are not disposed on close, so each is disposed after
            ' its properties have been read.
            frmCompany.Dispose()
            If eResult <> DialogResult.OK Then Exit Sub

            If lCompanyKey < 1 Then
                sMsg = "Sie müssen eine Betriebsnummer wählen, zu" & vbNewLine &
                        "der Sie eine Person neu anlegen möchten !"
                MessageBoxEx.Show(sMsg, "Neu anlegen verweigert")
                Exit Sub
            End If

            lIRISID = 0
            sEmployeeNr = ""

            ' The person picker works on cnIRIS; its CompanyID is found by turning the company key
            ' into a company number and that number into an ID, and the chosen person comes back
            ' through IDNr.
            Dim frmVote As New frmVotePerson(cnIRIS, False)

            With frmVote
                .CompanyID = DosiCon.GetIRISID2CompanyNumber(cnIRIS, DosiCon.GetCompanyNumber(lCompanyKey))
                .ShowMode = 3
                .StartPosition = FormStartPosition.CenterParent
                eResult = frmVote.ShowDialog()
                lIRISID = frmVote.IDNr
            End With
            frmVote.Dispose()
            If eResult <> DialogResult.OK Then Exit Sub

            If lIRISID < 1 Then
                sMsg = "Sie müssen eine Person aus dem " & vbNewLine &
                        "Datenbestand von IRIS wählen !"
                MessageBoxEx.Show(sMsg, "Neu anlegen verweigert")
                Exit Sub
            End If

        Else

            If c.Name = "btnPersonEdit" Then        'Person editieren
                ' An employee whose IRIS ID is 0 has not been linked yet, so editing is refused
                ' until the user links the person.
                If lIRISID = 0 Then
                    sMsg = "Verknüpfen Sie erst die bei der Messstelle bekannte" & vbNewLine & "Person mit der entsprechenden Person in IRIS." & vbNewLine & "Betätigen Sie dazu den Knopf 'IRIS-ID...' und" & vbNewLine & "wählen Sie auf der folgenden Maske die Person."
                    MessageBoxEx.Show(sMsg, "Daten ändern verweigert")
                    Exit Sub
                End If
            End If

        End If 'If Button.Name = btnPersonNew

        ' frmPerson receives the keys and returns MANr and EmployeeKey, which for a new person are
        ' only known after the dialog.
        Dim frmEdit As New frmPerson(DosiCon)

        With frmEdit
            .cnIRIS = cnIRIS
            .CompanyKey = lCompanyKey
            .EmployeeKey = lEmployeeKey
            .IRISPNr = lIRISID
            .MANr = sEmployeeNr
            .StartPosition = FormStartPosition.CenterParent
            eResult = .ShowDialog()
            sEmployeeNr = .MANr
            lEmployeeKey = .EmployeeKey
        End With
        frmEdit.Dispose()
        If eResult <> DialogResult.OK Then Exit Sub

        ' After OK the identifier is looked up again; if none exists, one is built from the
        ' returned key and number, and the full record is fetched from the service and written to
        ' the local store.
        empIdent = DosiCon.GetEmployeeIdentifier(DosiCon.GetEmployeeID(lEmployeeKey))
        If empIdent Is Nothing Then empIdent = New NormeNia.DosiCon.employeeIdentifier With {.employeeKey = lEmployeeKey, .awstEmployeeNumber = sEmployeeNr}
        DosiConDTO = DosiCon.Client.getSingleEmployeeData(empIdent)

        eResult = DosiCon.WriteEmployee(DosiConDTO)
        ' The grid is reloaded whatever WriteEmployee returned, so the reselection below works on
        ' fresh rows.
        ShowEmployees()

        If sEmployeeNr = "" Then Exit Sub

        Dim lCol As Long = FindDataGridViewColByName(dgvEmployees, "awstEmployeeNumber")
        ' Builds a row filter that quotes the number, e.g. "4711" gives awstEmployeeNumber='4711'.
        Dim sExpr As String = "awstEmployeeNumber='" & sEmployeeNr & "'"
        Dim lRow As Long = FindTableRowByColumn(dgvEmployees.DataSource, lCol, sExpr)

        ' No match but a non-empty grid selects the first row; an empty grid leaves the selection
        ' alone.
        If lRow = -1 And dgvEmployees.Rows.Count > 0 Then lRow = 0

        If lRow > -1 Then
            dgvEmployees.CurrentCell = dgvEmployees.Rows(lRow).Cells(Convert.ToInt32(lCol))
            dgvEmployees.Rows(lRow).Selected = True
            ' Setting the scroll position can throw for a row that cannot be shown; the exception
            ' is ignored, so only the scrolling is skipped.
            Try
                dgvEmployees.FirstDisplayedScrollingRowIndex = lRow
            Catch ex As Exception
            End Try
        End If

    End Sub 'btnPerson Click

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click

    End Sub

    Private Sub btnUnassign_Click(sender As Object, e As EventArgs) Handles btnUnassign.Click
        AssignDosimeter(1)
    End Sub

    Private Sub btnUploadAssigned_Click(sender As Object, e As EventArgs) Handles btnUploadAssigned.Click
        UploadAssigned()
    End Sub

    ''' <summary>
    ''' Both filter checkboxes redraw the assigned-dosimeter grid with the new filter state.
    ''' </summary>
    Private Sub chkShowAssignes_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllTypes.CheckedChanged, chkAllBN.CheckedChanged
        ShowAssigned()
    End Sub

    Private Sub chkNotMonitored_CheckedChanged(sender As Object, e As EventArgs) Handles chkNotMonitored.CheckedChanged
        ShowEmployees()
    End Sub

    ''' <summary>
    ''' The dosimeter list is refilled for the new company before the number display is updated.
    ''' </summary>
    Private Sub cmbCompanyAvailable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCompanyAvailable.SelectedIndexChanged
        FillComboDosimeterAvailable()
        ShowDosimeterNr()
    End Sub

    Private Sub cmbCompanyResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCompanyResults.SelectedIndexChanged
        ShowResults()
    End Sub

    ''' <summary>
    ''' A different dosimeter refreshes both dosimeter grids and the number display.
    ''' </summary>
    Private Sub cmbDosimeterAvailable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDosimeterAvailable.SelectedIndexChanged
        ShowAvailable()
        ShowAssigned()
        ShowDosimeterNr()
    End Sub

    Private Sub dgvAssigned_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAssigned.CellContentClick

        Dim dg As DataGridView = CType(sender, DataGridView)
        Dim lDosimeterID, lLogsID As Long
        Dim sSql, sInfo As String
        Dim dt As DataTable

        Try

            ' Only clicks on a button column in a data row (RowIndex -1 is the header) set the ID;
            ' the ID is read from CurrentRow, and any other click leaves it 0 and returns.
            If TypeOf dg.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then
                If e.RowIndex >= 0 Then
                    lDosimeterID = CLng(dg.CurrentRow.Cells("DosimeterID").Value)
                End If
            End If
            If lDosimeterID < 1 Then Exit Sub

            ' Two-step lookup: the assignment's LogsId first, then every AdditionalInfo text
            ' logged under it; the SQL only concatenates a Long, so the text holds just a number.
            sSql = "select LogsId from AssignmentDTO where DosimeterID = " & lDosimeterID.ToString
            lLogsID = ExecuteScalar(DosiCon.Conn, sSql, False)
            sSql = "select AdditionalInfo from ResponseMessageLogs where LogsId = " & lLogsID.ToString
            dt = FillTable(DosiCon.Conn, sSql)

            ' Each logged line is appended on its own line, and the box appears only when at least
            ' one row was found; any exception is swallowed, so the click then does nothing.
            sInfo = "Original-Meldung von BRABEZA:" & vbNewLine & vbNewLine

            For Each dr As DataRow In dt.Rows
                sInfo = sInfo & CNull2Str(dr(0)) & vbNewLine
            Next

            If dt.Rows.Count > 0 Then
                MessageBoxEx.Show(sInfo, "Fehler")
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub dgvCompanys_SelectionChanged(sender As Object, e As EventArgs) Handles dgvCompanys.SelectionChanged
        ShowCompanyAddresses()
    End Sub

    Private Sub dgvDosimeter_Click(sender As Object, e As EventArgs) Handles dgvAvailable.Click, dgvAssigned.Click
        ShowDosimeterNr()
    End Sub

    Private Sub dgvEmployees_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvEmployees.CellFormatting

        ' Runs only while a cell of the monitored column (index lColMonitored) is formatted, and
        ' each such call scans every row, painting all unmonitored rows grey under a wait cursor.
        If e.ColumnIndex = lColMonitored Then

            Cursor = Cursors.WaitCursor
            Dim l As Integer = dgvEmployees.Rows.Count - 1

            For i As Integer = 0 To l
                If dgvEmployees.Rows(i).Cells("CurrentlyMonitored").Value = False Then
                    dgvEmployees.Rows(i).DefaultCellStyle.BackColor = Color.Gainsboro
                End If
            Next

            Cursor = Cursors.Default

        End If
    End Sub

    Private Sub dgvEmployees_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvEmployees.KeyPress

        ' The typed character is used as the search key on the Lastname column; a missing column
        ' or a negative row result means nothing is selected.
        Dim sKey As String = e.KeyChar

        Dim dt As DataTable = dgvEmployees.DataSource
        Dim lCol As Integer = FindDataGridViewColByName(dgvEmployees, "Lastname")
        If lCol < 0 Then Exit Sub

        ' The DataTable index is used directly as the grid row index, so both must be in the same
        ' order.
        Dim lRow As Long = FindTableRowIndexByColumn(dt, lCol, sKey, True)
        If lRow < 0 Then Exit Sub

        dgvEmployees.CurrentCell = dgvEmployees.Rows(lRow).Cells(lCol)
        dgvEmployees.Rows(lRow).Selected = True

        Try
            dgvEmployees.FirstDisplayedScrollingRowIndex = lRow
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvResults_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvResults.CellFormatting

        Try

            ' Rows whose Aktuell value is False get the strikeout font; a missing column or a
            ' value CBool cannot convert throws, and the Catch ignores it.
            If e.ColumnIndex = dgvResults.Columns("Aktuell").Index Then
                If CBool(e.Value) = False Then
                    dgvResults.Rows(e.RowIndex).DefaultCellStyle.Font = oFontResultStrikeout
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' After a sort, every row with Aktuell False gets the strikeout font again.
    ''' </summary>
    Private Sub dgvResults_Sorted(sender As Object, e As EventArgs) Handles dgvResults.Sorted

        Dim lCol As Integer = dgvResults.Columns("Aktuell").Index

        For Each row As DataGridViewRow In dgvResults.Rows
            If row.Cells(lCol).Value = False Then
                row.DefaultCellStyle.Font = oFontResultStrikeout
            End If
        Next

    End Sub

    Private Sub frmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' bFormLoad is cleared only in Shown, so activations during startup do not refresh the
        ' assigned grid.
        If bFormLoad = False Then ShowAssigned()

    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The database is closed first, outside the Try; saving the screen number and geometry and
        ' writing the INI share one Try, so a failure while saving settings also skips WriteINI.
        DosiCon.DatabaseClose()

        Try

            With My.Settings
                .lScreenNr = GetFormScreenNumber(Me)
                .lScreenLeft = Location.X
                .lScreenTop = Location.Y
                .lScreenHeight = Height
                .lScreenWidth = Width
                .Save()
            End With

            WriteINI()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim sOpt As String
        Dim i As Integer

        'Check for command line args
        For i = 0 To My.Application.CommandLineArgs.Count - 1
            ' Options are compared in lower case; "1" centers the form and leaves Load at once,
            ' skipping any later options, the saved geometry and the checkbox below, while "d"
            ' sets bDebug and the loop goes on.
            sOpt = My.Application.CommandLineArgs(i).ToLower
            Select Case sOpt
                Case "1"
                    StartPosition = FormStartPosition.CenterScreen
                    Exit Sub
                Case "d"
                    bDebug = True
            End Select
        Next

        Try

            StartPosition = FormStartPosition.Manual
            ' Indexing AllScreens with the saved number throws when that screen no longer exists,
            ' for example number 1 with a single monitor; the Catch then centers the form and the
            ' saved position and size are not applied.
            Dim oScreen As Screen = Windows.Forms.Screen.AllScreens(My.Settings.lScreenNr)
            Location = New Point(My.Settings.lScreenLeft, My.Settings.lScreenTop)
            Height = My.Settings.lScreenHeight
            Width = My.Settings.lScreenWidth

        Catch ex As Exception
            StartPosition = FormStartPosition.CenterScreen
        End Try

        ' Setting Checked raises CheckedChanged, and so ShowEmployees, only if the box was
        ' unchecked before.
        chkNotMonitored.Checked = True

    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim sMsg As String
        Dim sAppPath, sFN As String
        Dim oINI As IniFile
        Dim sInfo As String = ""

        ' AppStart runs before any check; DoEvents lets the form paint before the message boxes
        ' below may appear.
        AppStart()
        Application.DoEvents()

        If Not Setting.DevMode Then
            btnAddressEdit.Visible = False
        End If

        Try
            ' End stops the process immediately, without closing events, whenever the executable's
            ' name or folder is not accepted.
            sAppPath = System.Reflection.Assembly.GetExecutingAssembly.Location
            ' UCase makes the name check case-insensitive, so dallazo.exe is accepted.
            sFN = UCase(System.IO.Path.GetFileName(sAppPath))
            If sFN <> "DALLAZO.EXE" Then
                sMsg = "Das Programm wurde umbenannt in " & sFN & "." & vbNewLine &
                        "Das ist nicht erlaubt." & vbNewLine &
                        "Ändern Sie den Namen nach DALLAZO.EXE !"
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "Programmstart nicht möglich")
                End
            End If
            ' Startup is refused when IRIS.exe exists in the program's own folder.
            sFN = AddBackslash(System.IO.Path.GetDirectoryName(sAppPath)) & "IRIS.exe"
            If System.IO.File.Exists(sFN) Then
                sMsg = "Das Programm darf sich NICHT im gleichen" & vbNewLine &
                        "Verzeichnis wie IRIS.exe befinden." & vbNewLine &
                        "Verschieben Sie das Programm inkl. seiner" & vbNewLine &
                        "Komponenten in ein Verzeichnis unterhalb" & vbNewLine &
                        "von IRIS.EXE !"
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "Programmstart nicht möglich")
                End
            End If

            ' The program's own path is written to IRIS's INI file under Options/BRABEZADosiCon, and
            ' only if that file already exists.
            sFN = AddBackslash(System.IO.Path.GetDirectoryName(sAppPath)) & "daten\iris.ini"
            If System.IO.File.Exists(sFN) Then
                oINI = New IniFile(sFN)
                oINI.IniWriteString("Options", "BRABEZADosiCon", Trim(sAppPath))
            End If

        Catch ex As Exception
            ' Any exception during these checks or while writing the INI entry also stops the
            ' program.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Programmstart nicht möglich")
            End
        End Try

        ' A failed license check ends the program without a message here; the text placed in sInfo
        ' is not shown.
        If Not oLicense.CheckLizenz(sInfo) Then End

        Dim bUpdateDatabase As Boolean = False

        ' For a key of the old type, the user may register a new one: registration must report no
        ' error, the re-read license must contain a key, and that key must no longer count as old;
        ' only then is bUpdateDatabase set.
        If CheckIsOldKey() Then
            Dim sLiz As String = RemoveKeyDelimiter(oLicense.Clientkey)
            sMsg = "Ihr Lizenzschlüssel gilt bis zu Version 1.2." & vbNewLine & vbNewLine &
                    "Das Update auf Version 1.4 ist kostenpflichtig." & vbNewLine & vbNewLine &
                    "Haben Sie einen neuen Lizenzschlüssel und" & vbNewLine &
                    "möchten Sie diesen jetzt registrieren ?"

            If MsgBox(sMsg, MsgBoxStyle.YesNo, "Prüfung Lizenzschlüssel") = MsgBoxResult.No Then
                End
            Else
                oLicense.RegisterLicense(True)
                If oLicense.ErrorMsg <> "" Then
                    MsgBox(oLicense.ErrorMsg, MsgBoxStyle.OkOnly, "Registrierung misslungen")
                    End
                End If
                oLicense.ReadLicense(Setting.LicFile)
                If Len(oLicense.Clientkey) = 0 Then
                    sMsg = "Sie haben keinen Lizenzschlüssel eingegeben."
                    MsgBox(sMsg, MsgBoxStyle.OkOnly, "Programm noch nicht ausführbar")
                    End
                Else
                    If CheckIsOldKey() Then
                        sMsg = "Für Version 1.4 ungültiger Lizenzschlüssel."
                        MsgBox(sMsg, MsgBoxStyle.OkOnly, "Update nicht möglich")
                        End
                    End If
                    bUpdateDatabase = True
                End If
            End If

        End If
        ' The data is only loaded after every check has passed; bFormLoad is cleared before
        ' ShowAll so Activated refreshes from now on.
        SelectRows()

        bFormLoad = False
        ShowAll()
        SetLastCompany()

        btnDownloadAll.Enabled = True

        ' After a new key has been registered, all employee data is downloaded once, after the
        ' screens have been filled.
        If bUpdateDatabase Then
            sMsg = "Ihre lokale DosiCon-Datenbank wurde um" & vbNewLine &
                    "neue Datenbankfelder erweitert." & vbNewLine &
                    "Damit wird ein Download aller Personal-" & vbNewLine &
                    "daten von BRABEZA erforderlich." & vbNewLine &
                    "Der Download startet automatisch." & vbNewLine &
                    "Bitte warten Sie das Download-Ende ab."
            MsgBox(sMsg, MsgBoxStyle.Information, "Hinweis")
            ReadEmployees(True)
        End If

        ' The status text "Bereit" and a protocol entry with sVersion mark the end of startup.
        AddToText("Bereit", False)
        sMsg = "Start DALLAZO " & sVersion
        WriteProtocol(sMsg)

    End Sub ' frmMain Shown

    Private Sub tabMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabMain.SelectedIndexChanged
        ' Tab index 1 holds the employee grid; focusing it lets typed letters reach
        ' dgvEmployees_KeyPress.
        If tabMain.SelectedIndex = 1 Then dgvEmployees.Focus()
    End Sub

    ''' <summary>
    ''' Disposes the designer components only when disposing is True, and the base Dispose always
    ''' runs through Finally; FormClosed calls Dispose() and so reaches this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class 'frmMain
