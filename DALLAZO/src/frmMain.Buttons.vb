' Button handlers of the main form, plus helper routines that link employee records in the DosiCon
' database with person records in a second database reached through cnIRIS. WriteIRISID2Employee
' copies matching IRIS person numbers into DosiCon in bulk. btnIRISID_Click lets the user set or
' clear one person's IRIS-ID, then calls WriteMANummer2IRIS to create or update the matching P2MS
' row. Both routines match records on the employee number with its first two characters removed.
' The other handlers open dialogs, start downloads or reload views, and after an edit they put the
' cursor back on the row the user was working on.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports NormeNia
Imports EvtaRex.Basics
Imports EvtaRex.SQLBasics
Imports EvtaRex.MessageBoxEx

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Schreibt die IRIS Identifikation in die DosiCon Personen
    ''' </summary>
    ''' <returns>Anzahl der zugewiesenen IRISIDs</returns>
    Private Function WriteIRISID2Employee() As Long
        Dim lMNr, lPersonKey, lIRISID, lCount As Long
        Dim sMANummer As String
        Dim sSQL As String
        Dim dRows As System.Collections.IEnumerator
        Dim row As DataRow

        Dim dt As New DataTable

        ' The result stays 0 when the employee grid has no data, when there is no IRIS connection,
        ' or when the DosiCon query returns no table.
        WriteIRISID2Employee = 0
        If IsNothing(dgvEmployees.DataSource) Then
            Exit Function
        End If
        If IsNothing(cnIRIS) Then
            Exit Function
        End If

        ' Only persons who are currently monitored and still have no IRISID are selected, with
        ' NULL counted as 0, so a repeated run skips persons who are already linked.
        sSQL = "select P.ID as PersonID , I.awstEmployeeNumber, D.CompanyID " & _
                            "from EmployeePersonDTO P " & _
                            "left join EmployeeDTO D on P.ID = D.PersonData " & _
                            "left join EmployeeIdentifier I on I.ID = D.EmployeeID " & _
                            "where P.CurrentlyMonitored = 1 " & _
                                  "and IsNull(IRISID, 0) = 0"

        dt = FillTable(DosiCon.Conn, sSQL)
        If IsNothing(dt) Then
            Exit Function
        End If

        Try
            dRows = dt.Rows.GetEnumerator
            Do While dRows.MoveNext
                row = dRows.Current
                Try
                    lPersonKey = CNull2Int64(row("PersonID"))
                    lMNr = CNull2Int64(row("CompanyID"))
                    sMANummer = CNull2Str(row("awstEmployeeNumber"))

                    ' Mid(…, 3) drops the first two characters, so "XY00123" is looked up as
                    ' Nummer '00123'. Single quotes are doubled to keep the value a valid SQL
                    ' literal.
                    sSQL = "select PNr from P2MS where Nummer = '" & Replace(Mid(sMANummer, 3), "'", "''") & "'"
                    lIRISID = ExecuteScalar(cnIRIS, sSQL, False)
                    ' Only a positive PNr is written back, so a number with no P2MS match leaves
                    ' the person unlinked for a later run.
                    If lIRISID > 0 Then
                        sSQL = "update EmployeePersonDTO set IRISID = " & lIRISID.ToString & " where ID = " & lPersonKey.ToString
                        ' A person is counted only when the update changes exactly one row.
                        If ExecuteQuery(DosiCon.Conn, sSQL) = 1 Then
                            lCount += 1
                        End If
                    End If
                Catch ex As System.Exception
                    ' Each row's error is caught here so that one bad row does not stop the loop.
                    ' The message is only placed in sSQL and goes no further.
                    sSQL = ex.Message
                End Try
            Loop

        Finally
            ' IEnumerator does not itself implement IDisposable, so the check is made at run time.
            ' Finally releases the enumerator even when the loop throws outside the inner Try.
            If TypeOf dRows Is IDisposable Then
                TryCast(dRows, IDisposable).Dispose()
            End If
        End Try
        ' The return value is the number of persons whose IRISID was set during this run.
        WriteIRISID2Employee = lCount
    End Function

    ''' <summary>
    ''' Schreibt MANummer in die Tabelle P2MS und verknüpft in mit dem MeasZentr.
    ''' </summary>
    Private Function WriteMANummer2IRIS(ByVal lEmployeeKey As Long) As Long
        Dim lPNr, lMNr, lDosiConID, lP2MSID As Long
        Dim sSQL As String
        Dim sMANummer As String
        Dim drIRISEmployee As DataRow

        ' This returns 0 when a precondition is missing or a lookup or write fails, and otherwise
        ' returns the Nr of the P2MS row that was linked.
        If IsNothing(dgvEmployees.DataSource) Then
            Return 0
        End If
        If IsNothing(cnIRIS) Then
            Return 0
        End If

        sSQL = "select P.IRISID, P.LastName, P.Firstname, D.CompanyID, I.awstEmployeeNumber " & _
               "from EmployeePersonDTO P " & _
               "left join EmployeeDTO D on P.ID = D.PersonData " & _
               "left join EmployeeIdentifier I on I.ID = D.EmployeeID " & _
               "where I.EmployeeKey = " & lEmployeeKey.ToString

        ' The employee is found by EmployeeKey, and no matching row gives 0.
        drIRISEmployee = GetDataRow(DosiCon.Conn, sSQL)
        If IsNothing(drIRISEmployee) Then
            Return 0
        End If

        ' The person's IRISID becomes PNr in P2MS. The DosiCon CompanyID is mapped to MSNummer.Nr
        ' through DosiConID, and that Nr is stored as BNr on insert.
        lPNr = CNull2Int64(drIRISEmployee("IRISID"))
        lDosiConID = CNull2Int64(drIRISEmployee("CompanyID"))
        sSQL = "select Nr from MSNummer where DosiConID = " & lDosiConID.ToString
        lMNr = ExecuteScalar(cnIRIS, sSQL, False)

        sMANummer = CNull2Str(drIRISEmployee("awstEmployeeNumber"))
        ' The number is cut the same way as in WriteIRISID2Employee, so both routines find the
        ' same P2MS row.
        sMANummer = Mid(sMANummer, 3)
        sSQL = "select Nr from P2MS where Nummer = '" & Replace(sMANummer, "'", "''") & "'"
        lP2MSID = ExecuteScalar(cnIRIS, sSQL, False)
        ' When a P2MS row with this Nummer already exists, it is relinked to this employee key and
        ' PNr instead of being inserted a second time. Its Nr is returned only when exactly one
        ' row changed.
        If lP2MSID > 0 Then
            sSQL = "update P2MS set DosiConEmployeeKey = " & lEmployeeKey.ToString & ", PNr = " & lPNr.ToString & " where Nr = " & lP2MSID.ToString
            If ExecuteQuery(cnIRIS, sSQL) = 1 Then
                Return lP2MSID
            Else
                Return 0
            End If
        End If

        ' Last and first names are cut to 25 characters before their quotes are doubled.
        sSQL = "insert into P2MS (PNr, BNr, DosiConEmployeeKey, Nummer, Name, Vorname) values (" & _
               lPNr.ToString & "," & _
               lMNr.ToString & "," & _
               lEmployeeKey.ToString & ",'" & _
               Replace(sMANummer, "'", "''") & "','" & _
               Replace(Strings.Left(CNull2Str(drIRISEmployee("Lastname")), 25), "'", "''") & "','" & _
               Replace(Strings.Left(CNull2Str(drIRISEmployee("Firstname")), 25), "'", "''") & "')"

        ' A result of -1 from this call is turned into 0, and any other result is returned as the
        ' row's number.
        lP2MSID = ExecuteScalar(cnIRIS, sSQL, True)
        If lP2MSID <> -1 Then
            Return lP2MSID
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Schreibt eine Zeile mit Zeitstempel in die Protokolldatei
    ''' </summary>
    Private Sub WriteProtocol(ByVal sText As String)
        ' The file is the INI entry Options/DebugFile; without one nothing is written.
        If Len(sDebugFile) = 0 Then Exit Sub
        ' Each entry is the current time from Now, a tab, the text and a line break.
        WriteStreamToFile(sDebugFile, Now.ToString & vbTab & sText & vbNewLine)
    End Sub

#End Region

    Private Sub btnAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAbout.Click
        Dim assembly As System.Reflection.AssemblyName
        Dim sVersion As String
        Dim f As EvtaRex.frmAbout

        assembly = System.Reflection.Assembly.GetExecutingAssembly().GetName()
        sVersion = assembly.Version.Major.ToString & "." & assembly.Version.Minor.ToString & "." & assembly.Version.Build.ToString

        f = New EvtaRex.frmAbout
        With My.Settings
            f.AppName = .sAppName
            f.Version = sVersion
            f.CopyRight = .lCopyRight
        End With
        f.ShowDialog()
    End Sub

    Private Sub btnAddressEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddressEdit.Click
        Dim oKey, iCol As Integer
        Dim iType As Integer
        Dim iCountry As Integer
        Dim lCompany As Integer
        Dim sKey As String
        Dim lRow As Integer
        Dim sMsg As String
        Dim btn As Button

        If Not Connected() Then
            Exit Sub
        End If
        oKey = 0
        iType = 0
        lCompany = 0
        iCountry = 0
        iCol = 0
        lRow = 0

        ' A company and one of its addresses must both be current before the dialog opens.
        If IsNothing(dgvCompanys.CurrentRow) Or IsNothing(dgvCompanyAddress.CurrentRow) Then
            EvtaRex.MessageBoxEx.Show("Bitte Adresse selektieren.")
            Exit Sub
        End If

        ' A null address ID becomes 0 through CNull2Int32. AddressType and CompanyKey go through
        ' CInt and need a value.
        oKey = CNull2Int32(dgvCompanyAddress.CurrentRow.Cells("ID").Value)
        iType = CInt(dgvCompanyAddress.CurrentRow.Cells("AddressType").Value)
        lCompany = CInt(dgvCompanys.CurrentRow.Cells("CompanyKey").Value)
        sKey = CStr(dgvCompanys.CurrentRow.Cells("awstCompanyNumber").Value)
        iCountry = CNull2Int32(dgvCompanyAddress.CurrentRow.Cells("Country").Value)
        ' The column index of the company number is kept so that the same company can be found
        ' again after the grid reloads.
        iCol = FindDataGridViewColByName(dgvCompanys, "awstCompanyNumber")

        btn = CType(sender, Button)
        ' When the sender is btnAddressDelete, an address of type 0 is refused before the dialog
        ' opens; the message names that type the street address.
        If btn.Name = "btnAddressDelete" Then
            If iType = 0 Then
                EvtaRex.MessageBoxEx.Show("Die Anschriftsart 'Straße' darf nicht gelöscht werden.")
                Exit Sub
            End If
        End If

        Dim f As frmAddress = New frmAddress(DosiCon)
        With f
            .AddressID = oKey
            .AddressType = iType
            .CompanyKey = lCompany
            .CompanyNumber = sKey
            .CountryID = iCountry

            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            Dim eResult As DialogResult = .ShowDialog()

            ' The companies are reloaded only when the dialog ends with OK.
            If eResult = DialogResult.OK Then

                ' Lesen der Firmen
                ReadCompanys()

                Try
                    ' ReadCompanys rebinds the grid, so the edited company is found again by its
                    ' number. Then the selection, scroll position and current cell are restored,
                    ' and its addresses are shown. Any exception here, such as an out-of-range row
                    ' index, is caught and leaves the grid where the reload put it.
                    lRow = FindTableRowIndexByColumn(CType(dgvCompanys.DataSource, DataTable), iCol, sKey, False)
                    dgvCompanys.ClearSelection()
                    dgvCompanys.FirstDisplayedScrollingRowIndex = lRow
                    dgvCompanys.CurrentCell = dgvCompanys.Rows(lRow).Cells(iCol)
                    ShowCompanyAddresses()
                Catch ex As System.Exception
                    sMsg = ex.Message
                End Try
            End If
        End With

    End Sub

    Private Sub btnAssign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAssign.Click

        ' btnLost_Click uses the same routine, and the two handlers differ only in the argument, 0
        ' here and 2 there.
        AssignDosimeter(0)

    End Sub

    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConnect.Click
        Connect()
    End Sub

    Private Sub btnDownloadAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadAll.Click
        ' The button is disabled while the three downloads run, so a second click cannot start
        ' them again before they finish.
        btnDownloadAll.Enabled = False
        ReadEmployees(True)
        ReadAvailableDosimeter()
        ' #12:00:00 AM# is the earliest Date value, so no start date is asked for here, unlike in
        ' btnDownloadResults_Click.
        ReadResults(#12:00:00 AM#)
        btnDownloadAll.Enabled = True

    End Sub

    Private Sub btnDownloadAvailableDosimeter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadAvailableDosimeter.Click
        ReadAvailableDosimeter()
    End Sub

    Private Sub btnDownloadEmployees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadEmployees.Click

        ReadEmployees(False)

    End Sub

    Private Sub btnDownloadResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadResults.Click
        Dim dtMin, dtOther As DateTime
        Dim sQuestion As String
        Dim drStatus As DataRow = Nothing

        ' The dialog offers two start dates: the last synchronisation time of MeasurementResultDTO
        ' and the start date of the results filter. The date the user picks replaces dtMin, and
        ' Cancel leaves without downloading.
        dtMin = DosiCon.GetLastSynchronized("MeasurementResultDTO")
        dtOther = cBRABEZAFilter.ResultStartDate

        Dim f As frmVoteDownloadDate = New frmVoteDownloadDate
        sQuestion = ""
        With f
            .DateLast = dtMin
            .DateOther = dtOther
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            Dim eResult As DialogResult = .ShowDialog()

            If eResult = DialogResult.OK Then
                dtMin = .DateVoted
            Else
                Exit Sub
            End If
        End With

        ReadResults(dtMin)


    End Sub

    Private Sub btnFilterResults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilterResults.Click
        Dim eResult As DialogResult
        ' The dialog gets the shared cBRABEZAFilter, and the results view is rebuilt only when it
        ' closes with OK.
        Dim f As frmFilterResults = New frmFilterResults(DosiCon)
        With f
            .Filter = cBRABEZAFilter
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            eResult = .ShowDialog()
        End With
        If eResult = Windows.Forms.DialogResult.OK Then
            ' The list shows the filter's company, so the tab's combo moves to it.
            If cBRABEZAFilter.CompanyID > 0 Then cmbCompanyResults.SelectedValue = CLng(DosiCon.GetCompanyKey(cBRABEZAFilter.CompanyID))
            ShowResults()
        End If
    End Sub

    Private Sub btnInitialize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInitialize.Click

        DosiCon.Msg = Setting.IniFile
        Dim f As frmInit = New frmInit(Me, DosiCon)
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' After OK, the settings are reread first, then the database is opened and connected,
            ' and all views are refreshed last, so each step runs on the state set up by the step
            ' before it.
            ReadIni()
            DatabaseOpen()
            Connect()
            ShowAll()
        End If
    End Sub

    Private Sub btnIRISID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIRISID.Click
        Dim f As New EvtaRex.frmVotePerson(cnIRIS, False)
        Dim lEmployeeKey As Long
        Dim lPersonKey, lIRISID, lRet As Long
        Dim sMANummer As String
        Dim sMsg As String
        Dim dt As New DataTable
        Dim lRow, iCol As Long
        Dim sFilter As String

        ' This needs a DosiCon connection, an IRIS connection and a selected employee.
        If Not Connected() Then
            Exit Sub
        End If
        If IsNothing(cnIRIS) Then
            Exit Sub
        End If

        If IsNothing(dgvEmployees.CurrentRow) Then
            EvtaRex.MessageBoxEx.Show("Bitte Person selektieren.")
            Exit Sub
        End If

        ' lEmployeeKey stays 0 when the cell is DBNull, and that 0 is the value used by the P2MS
        ' delete and by WriteMANummer2IRIS below.
        If Not IsDBNull(dgvEmployees.CurrentRow.Cells("EmployeeKey").Value) Then
            lEmployeeKey = CLng(dgvEmployees.CurrentRow.Cells("EmployeeKey").Value)
        End If

        lPersonKey = CLng(dgvEmployees.CurrentRow.Cells("PersonID").Value)
        lIRISID = CLng(dgvEmployees.CurrentRow.Cells("IRISID").Value)
        sMANummer = CNull2Str(dgvEmployees.CurrentRow.Cells("awstEmployeeNumber").Value)

        ' For a person who is already linked, Yes clears the link, No goes on to choose a
        ' different ID, and Cancel leaves without changes.
        If lIRISID <> 0 Then
            sMsg = "Möchten Sie die IRIS-ID " & lIRISID.ToString & " auf 0 zurücksetzen ?" & vbNewLine & vbNewLine & _
                    "Betätigen Sie Ja, um die Verbindung zwischen DosiCon" & vbNewLine & _
                    "und IRIS für die Person trennen." & vbNewLine & vbNewLine & _
                    "Betätigen Sie Nein, wenn Sie der Person eine andere" & vbNewLine & _
                    "IRIS-ID zuordnen möchten."

            lRet = EvtaRex.MessageBoxEx.Show(sMsg, "IRIS-ID zuordnen", MessageBoxButtons.YesNoCancel)

            If lRet = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            If lRet = Windows.Forms.DialogResult.Yes Then
                ' The ID is reset in DosiCon first and the P2MS rows are deleted after it. A -1
                ' from ExecuteQuery counts as failure and stops here, so a failed delete leaves
                ' the DosiCon reset in place.
                sMsg = "update EmployeePersonDTO set IRISID = 0 where ID = " & lPersonKey.ToString
                If ExecuteQuery(DosiCon.Conn, sMsg) = -1 Then
                    EvtaRex.MessageBoxEx.Show("Die IRIS-ID konnte nicht zugerückgesetzt werden.")
                    Exit Sub
                End If

                sMsg = "delete from P2MS where DosiConEmployeeKey = " & lEmployeeKey.ToString
                If ExecuteQuery(cnIRIS, sMsg) = -1 Then
                    EvtaRex.MessageBoxEx.Show("Die IRIS-ID konnte nicht zugerückgesetzt werden.")
                    Exit Sub
                End If

                ' Clearing skips choosing and saving an ID and goes straight to the refresh.
                GoTo IRISIDok
            End If
        End If

        ' The picker opens with the current ID preselected. Cancel, or an ID below 1, ends without
        ' any change.
        With f
            .CompanyID = 0
            .IDNr = CInt(lIRISID)
            .ShowMode = 3
            .StartPosition = Windows.Forms.FormStartPosition.CenterParent
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub

            ElseIf .IDNr < 1 Then
                Exit Sub
            Else
                lIRISID = .IDNr
            End If
        End With

        ' IRIS-ID schon vergeben?
        sMsg = "select lastName, firstName, dateOfBirth from dbo.EmployeePersonDTO where IRISID = " & lIRISID.ToString & " order by lastName, firstName, dateOfBirth"
        dt = FillTable(DosiCon.Conn, sMsg)
        If Not IsNothing(dt) Then
            If dt.Rows.Count > 0 Then
                sMsg = ""

            End If
        End If

        ' IRIS-ID speichern in DosiCon
        sMsg = "update EmployeePersonDTO set IRISID = " & lIRISID.ToString & " where ID = " & lPersonKey.ToString
        ' The ID is saved in DosiCon before WriteMANummer2IRIS links the P2MS row to it.
        If ExecuteQuery(DosiCon.Conn, sMsg) = -1 Then
            EvtaRex.MessageBoxEx.Show("Die IRIS-ID konnte nicht gespeichert werden.")
            Exit Sub
        End If

        lRet = WriteMANummer2IRIS(lEmployeeKey)

' Setting an ID and clearing one both end here.
IRISIDok:

        ' Erneut anzeigen
        ShowEmployees()

        iCol = FindDataGridViewColByName(dgvEmployees, "awstEmployeeNumber")
        ' The employee is found again by a filter on the employee number. When no row matches and
        ' the grid is not empty, the first row is used instead.
        sFilter = "awstEmployeeNumber='" & sMANummer & "'"
        lRow = FindTableRowByColumn(CType(dgvEmployees.DataSource, DataTable), CInt(iCol), sFilter)
        If lRow = -1 And dgvEmployees.Rows.Count > 0 Then
            lRow = 0
        End If

        If lRow > -1 Then
            dgvEmployees.CurrentCell = dgvEmployees.Rows(CInt(lRow)).Cells(Convert.ToInt32(iCol))
            dgvEmployees.Rows(CInt(lRow)).Selected = True
            ' Errors from scrolling are ignored, so the selection made above stays in place.
            Try
                dgvEmployees.FirstDisplayedScrollingRowIndex = CInt(lRow)
            Catch ex As System.Exception
            End Try
        End If
    End Sub

    Private Sub btnLost_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLost.Click
        ' This is the same routine as btnAssign_Click, called with argument 2.
        AssignDosimeter(2)
    End Sub

End Class
