' The program's jobs around companies, persons, settings and closing, through frmMain's handlers
' behind the licence check.
Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' xUnit makes a new instance for every Fact, so Seen and Stuck start empty in each test; every
''' test builds its own frmMain through NewMain or WithEmployee.
''' </summary>
Public Class DallazoPersonTests
    Implements IDisposable

    ''' <summary>Dialogs answered in this test; disposed at its end so that no finalizer lays them out at exit.</summary>
    Private ReadOnly Seen As New List(Of Form)
    ''' <summary>Dialogs that stayed open after Press, with their error label; Press cancels them.</summary>
    Private ReadOnly Stuck As New List(Of String)

    Private Shared Sub Click(f As DALLAZO.frmMain, sHandler As String, sButton As String)
        ' The button is read as a member of the form through Field rather than searched by name
        ' among the controls.
        Invoke(f, sHandler, Field(f, sButton), EventArgs.Empty)
    End Sub

    Private Shared Function Grid(f As Form, sName As String) As DataGridView
        Return CType(Field(f, sName), DataGridView)
    End Function

    Private Shared Function Ctl(c As Control, sName As String) As Control
        ' First throws when no control has the name, so a misspelt name fails at the lookup rather
        ' than later.
        Return c.Controls.Find(sName, True).First()
    End Function

    ''' <summary>Clicks a button of a dialog once its handler has returned to the dialog's loop.</summary>
    Private Sub Press(d As Form, sButton As String)
        ' BeginInvoke posts the click to the dialog's message loop, so it runs after the answering
        ' callback has returned and the dialog is showing modally.
        d.BeginInvoke(New Action(Sub()
                                     CType(Ctl(d, sButton), Button).PerformClick()
                                     ' A button handler that leaves DialogResult at None has kept
                                     ' the dialog open, e.g. after a check failed and set
                                     ' lblError; the error is recorded and the dialog cancelled so
                                     ' the test neither hangs nor passes unseen, and
                                     ' Assert.Empty(Stuck) then fails with the message.
                                     If d.DialogResult = DialogResult.None Then
                                         Stuck.Add(d.Name & ": " & Ctl(d, "lblError").Text)
                                         d.DialogResult = DialogResult.Cancel
                                     End If
                                 End Sub))
    End Sub

    ''' <summary>Answers every message box with Yes (or its only button) and hands the other dialogs to a.</summary>
    Private Function Answer(Optional a As Action(Of Form) = Nothing) As Action(Of Form)
        Return Sub(d)
                   ' Every dialog is recorded, so Dispose can release it and tests can check the
                   ' order of the named ones.
                   Seen.Add(d)
                   ' Message boxes are told apart by their empty Name; they always get Yes, and
                   ' every dialog does when no action was given.
                   If a IsNot Nothing AndAlso d.Name <> "" Then a(d) Else d.DialogResult = DialogResult.Yes
               End Sub
    End Function

    ''' <summary>frmMain with the employees downloaded, all shown, and the one with that number current.</summary>
    Private Shared Function WithEmployee(sNumber As String) As DALLAZO.frmMain
        Dim f As DALLAZO.frmMain = NewMain()
        ' Checked before the download so that persons who are no longer monitored, such as MA1003,
        ' are listed and can be selected.
        CType(Field(f, "chkNotMonitored"), CheckBox).Checked = True
        WithDialogs(Sub() Click(f, "btnDownloadEmployees_Click", "btnDownloadEmployees"))
        SelectEmployee(f, sNumber)
        Return f
    End Function

    Private Shared Sub SelectEmployee(f As DALLAZO.frmMain, sNumber As String)
        Dim g As DataGridView = Grid(f, "dgvEmployees")
        ' Making a Lastname cell current moves the current row; First throws if no shown row has
        ' that employee number.
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("awstEmployeeNumber").Value) = sNumber).Cells("Lastname")
    End Sub

    ''' <summary>An IRIS person of category A with that job, in the IRIS company of that number; returns its Nr.</summary>
    Private Shared Function NewIRISPerson(f As DALLAZO.frmMain, sName As String, sFirst As String, sJob As String, tBirth As Date, Optional sCompany As String = "") As Integer
        ' The Einstufung row is inserted first because the person row points to it through
        ' EinstufungNr; scope_identity cast to int returns the new Nr. The three ray fields are 0
        ' and KTA and Offen are False, the classification the test needs.
        Dim lENr As Integer = Exec(f.cnIRIS, "insert into Einstufung (Kat, DosiConAssignDosimeter, Job1, ERay, NRay, XRay, KTA, Offen) values (@k, @a, @j, @z, @z, @z, @f, @f); select cast(scope_identity() as int);",
                                   "@k", "A", "@a", True, "@j", sJob, "@z", 0, "@f", False)
        ' The last name also serves as birth name and as the suffix of SSR; FFNr is found from the
        ' company's Nummer in MSNummer, and the new person's Nr is returned.
        Return Exec(f.cnIRIS, "insert into Personen (Name, Vorname, GebName, GebOrt, Nation1, SSR, Male, GebDatum, EinstufungNr, FFNr) " &
                    "values (@n, @v, @n, @o, @d, @s, @m, @g, @e, (select Nr from MSNummer where Nummer = @c)); select cast(scope_identity() as int);",
                    "@n", sName, "@v", sFirst, "@o", "Bonn", "@d", "DE", "@s", "SSR" & sName, "@m", False, "@g", tBirth, "@e", lENr, "@c", sCompany)
    End Function

    ''' <summary>Chooses the IRIS person of that Nr in frmVotePerson's list.</summary>
    Private Shared Sub PickIRISPerson(d As Form, lPNr As Integer)
        Dim g As DataGridView = Ctl(d, "grdPersons")
        ' The Nr cell is compared late bound with the integer; First throws if the person is not
        ' in the dialog's list.
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Nr").Value = lPNr).Cells("Name")
    End Sub

    Private Shared Function Current(f As DALLAZO.frmMain, sColumn As String) As Object
        ' Reads the current row, so the checks rely on the form leaving the changed employee
        ' current after its dialogs close.
        Return Grid(f, "dgvEmployees").CurrentRow.Cells(sColumn).Value
    End Function

    Private Shared Function Column(g As DataGridView, sColumn As String) As List(Of String)
        ' String.Concat turns Nothing and DBNull into "", so empty cells compare as empty strings.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Concat(r.Cells(sColumn).Value)).ToList()
    End Function

    Private Shared Function Employee(f As DALLAZO.frmMain, lKey As Integer) As NormeNia.DosiCon.employeeDTO
        ' The service is asked directly, not the local database, so the assertions show what the
        ' service stored; for a deleted key it raises a SoapException, which DeleteAPerson
        ' expects.
        Return f.DosiCon.Client.getSingleEmployeeData(New NormeNia.DosiCon.employeeIdentifier With {.employeeKey = lKey})
    End Function

    <Fact>
    Public Sub StartShowsTheServiceCompaniesAndAWrongPasswordIsReported()
        Dim f As DALLAZO.frmMain = NewMain()
        Assert.Equal({"10001", "10002", "10003", "10004"}, Column(Grid(f, "dgvCompanys"), "awstCompanyNumber"))
        Assert.Contains("Klinikum Nordstadt", Column(Grid(f, "dgvCompanyAddress"), "NameLine1"))

        ' A second form started with a wrong password replaces f; it shows one message box and is
        ' then checked.
        Dim msgs As List(Of String) = WithDialogs(Sub() f = NewMain("wrong"))
        Assert.Equal({"DosiCon-Verbindung misslungen OK"}, msgs)
        Assert.Contains("misslungen: ", CType(Field(f, "txtProtocol"), TextBox).Text)
        ' After the failed login the company grid stays empty.
        Assert.Equal(0, Grid(f, "dgvCompanys").Rows.Count)
    End Sub

    <Fact>
    Public Sub ReconnectAndEditACompanyAddress()
        Dim f As DALLAZO.frmMain = NewMain()
        Click(f, "btnConnect_Click", "btnConnect")
        Assert.Contains("Anmeldung: demo", CType(Field(f, "txtProtocol"), TextBox).Text)
        Dim g As DataGridView = Grid(f, "dgvCompanys")
        ' Row 2 is company 10003, as the later assertion on the current row confirms.
        g.CurrentCell = g.Rows(2).Cells("Name")
        Dim a As DataGridView = Grid(f, "dgvCompanyAddress")
        ' The address row is found by its city, so the test does not depend on the order of the
        ' addresses.
        a.CurrentCell = a.Rows(Column(a, "City").IndexOf("Cloppenburg")).Cells("City")
        WithDialogs(Sub() Click(f, "btnAddressEdit_Click", "btnAddressEdit"), Answer(Sub(d)
                                                                                         Ctl(d, "txtCity").Text = "Friesoythe"
                                                                                         Press(d, "btnOK")
                                                                                     End Sub))
        Assert.Empty(Stuck)
        ' After the edit the grid stays on the same company and shows the new city.
        Assert.Equal("10003", CStr(g.CurrentRow.Cells("awstCompanyNumber").Value))
        Assert.Contains("Friesoythe", Column(Grid(f, "dgvCompanyAddress"), "City"))
    End Sub

    <Fact>
    Public Sub DownloadEmployeesFilterAndKeyJump()
        Dim f As DALLAZO.frmMain = NewMain()
        Dim msgs As List(Of String) = WithDialogs(Sub() Click(f, "btnDownloadEmployees_Click", "btnDownloadEmployees"))
        Assert.Equal({"Download Personaldaten OK"}, msgs)
        Dim g As DataGridView = Grid(f, "dgvEmployees")
        Assert.Contains("MA1001", Column(g, "awstEmployeeNumber"))
        ' Persons no longer monitored are hidden until chkNotMonitored is checked.
        Assert.DoesNotContain("MA1003", Column(g, "awstEmployeeNumber"))
        CType(Field(f, "chkNotMonitored"), CheckBox).Checked = True
        Assert.Contains("MA1003", Column(g, "awstEmployeeNumber"))
        ' A key press jumps to the first row whose last name starts with that letter, in displayed
        ' order.
        Invoke(f, "dgvEmployees_KeyPress", g, New KeyPressEventArgs("W"c))
        Assert.Equal(Column(g, "Lastname").FindIndex(Function(s) s.StartsWith("W")), g.CurrentRow.Index)
    End Sub

    <Fact>
    Public Sub CreateAPersonFromIRIS()
        Dim f As DALLAZO.frmMain = NewMain()
        CType(Field(f, "chkNotMonitored"), CheckBox).Checked = True
        ' Vogel has no classification in IRIS (no Einstufung row): the user completes it in frmPerson.
        For Each sName As String In {"Neumann", "Vogel"}
            Dim lPNr As Integer = NewIRISPerson(f, sName, "Lena", "K11", #1/1/1990#, "10002")
            ' Deleting the Einstufung row leaves Vogel without a classification, so frmPerson asks
            ' for job and options.
            If sName = "Vogel" Then Exec(f.cnIRIS, "delete from Einstufung where Nr = (select EinstufungNr from Personen where Nr = @p)", "@p", lPNr)
            ' Dialogs recorded before this round are skipped when checking which dialogs it
            ' opened.
            Dim n As Integer = Seen.Count
            WithDialogs(Sub() Click(f, "btnPerson_Click", "btnPersonNew"), Answer(Sub(d)
                                                                                     If d.Name = "frmVoteCompany" Then Ctl(d, "cmbCompany").Text = "Radiologische Praxis am Markt"
                                                                                     If d.Name = "frmVotePerson" Then PickIRISPerson(d, lPNr)
                                                                                     If d.Name = "frmPerson" AndAlso sName = "Vogel" Then
                                                                                         Ctl(d, "cmbJob").Text = "K11"
                                                                                         ' The option controls are set late bound through
                                                                                         ' CheckedIndex, with no cast to their type.
                                                                                         CObj(Ctl(d, "optMonitored")).CheckedIndex = 0
                                                                                         CObj(Ctl(d, "optDosimeter")).CheckedIndex = 0
                                                                                         CObj(Ctl(d, "optReactor")).CheckedIndex = 1
                                                                                         CObj(Ctl(d, "optOpenNuc")).CheckedIndex = 1
                                                                                     End If
                                                                                     Press(d, "btnOK")
                                                                                 End Sub))
            Assert.Empty(Stuck)
            ' Only named dialogs are compared; message boxes answered on the way have no name.
            Assert.Equal({"frmVoteCompany", "frmVotePerson", "frmPerson"}, Seen.Skip(n).Where(Function(d) d.Name <> "").Select(Function(d) d.Name))
            Assert.Equal(sName, Current(f, "Lastname"))
            Assert.Equal("10002", Current(f, "awstCompanyNumber"))
            Dim lKey As Integer = CInt(Current(f, "EmployeeKey"))
            Assert.Equal(sName, Employee(f, lKey).personData.lastName)
            ' P2MS holds the link between the IRIS person's Nr and the service's employee key,
            ' exactly one row per created person.
            Assert.Equal(1, Exec(f.cnIRIS, "select count(*) from P2MS where PNr = @p and DosiConEmployeeKey = @k", "@p", lPNr, "@k", lKey))
            Assert.Equal(lPNr, CInt(Current(f, "IRISID")))
        Next
    End Sub

    <Fact>
    Public Sub EditAPerson()
        Dim f As DALLAZO.frmMain = WithEmployee("MA1002")
        Dim lPNr As Integer = NewIRISPerson(f, "Schneider", "Thomas", "K14", #9/30/1965#)
        ' The local person record gets the IRIS Nr, so editing loads and writes the IRIS person
        ' too; ShowEmployees reloads the grid, after which the employee is selected again.
        Exec(f.DosiCon.Conn, "update EmployeePersonDTO set IRISID = @p where ID = @id", "@p", lPNr, "@id", Current(f, "PersonID"))
        Invoke(f, "ShowEmployees")
        SelectEmployee(f, "MA1002")
        WithDialogs(Sub() Click(f, "btnPerson_Click", "btnPersonEdit"), Answer(Sub(d)
                                                                                   Ctl(d, "txtVorname").Text = "Tom"
                                                                                   Ctl(d, "txtGeburtsort").Text = "Köln"
                                                                                   Press(d, "btnOK")
                                                                               End Sub))
        Assert.Empty(Stuck)
        Assert.Equal("Tom", Current(f, "Firstname"))
        ' Key 5002 is MA1002's employee key, and the service holds the new first name.
        Assert.Equal("Tom", Employee(f, 5002).personData.firstName)
        ' Exec returns the selected value, so the birthplace is read back from IRIS.
        Assert.Equal("Köln", Exec(f.cnIRIS, "select GebOrt from Personen where Nr = @p", "@p", lPNr))
    End Sub

    <Fact>
    Public Sub EndMonitoring()
        Dim f As DALLAZO.frmMain = WithEmployee("MA1004")
        ' After the service has taken the change, the person dialog opens; it is closed unchanged.
        Dim msgs As List(Of String) = WithDialogs(Sub() Click(f, "btnPerson_Click", "btnPersonMonitored"), Answer(Sub(d) Press(d, "btnClose")))
        ' Ending monitoring asks one Yes/No question; the person dialog that follows is closed
        ' unchanged and adds no message.
        Assert.Equal({"Abmelden bestätigen Yes No"}, msgs)
        Assert.False(Employee(f, 5004).personData.currentlyMonitored)
    End Sub

    <Fact>
    Public Sub DeleteAPerson()
        Dim f As DALLAZO.frmMain = WithEmployee("MA1005")
        Dim msgs As List(Of String) = WithDialogs(Sub() Click(f, "btnPerson_Click", "btnPersonDelete"), Answer())
        Assert.Equal({"Löschen bestätigen Yes No"}, msgs)
        Assert.DoesNotContain("MA1005", Column(Grid(f, "dgvEmployees"), "awstEmployeeNumber"))
        ' The local identifier row of key 5005 is gone and the service no longer knows the
        ' employee.
        Assert.Equal(0, Exec(f.DosiCon.Conn, "select count(*) from EmployeeIdentifier where EmployeeKey = @k", "@k", 5005))
        Assert.Throws(Of Web.Services.Protocols.SoapException)(Sub() Employee(f, 5005))

        ' With the service out of reach the user is asked before the local record goes.
        SelectEmployee(f, "MA1003")
        ' Port 1 on the local host is unreachable, so the service call fails.
        f.DosiCon.Client.Url = "http://127.0.0.1:1/"
        ' The second question, about deleting only the local data, is answered No, so MA1003 stays
        ' listed.
        msgs = WithDialogs(Sub() Click(f, "btnPerson_Click", "btnPersonDelete"), Sub(d) d.DialogResult = If(d.Text = "Personaldaten löschen", DialogResult.No, DialogResult.Yes))
        Assert.Equal({"Löschen bestätigen Yes No", "Personaldaten löschen Yes No"}, msgs)
        Assert.Contains("MA1003", Column(Grid(f, "dgvEmployees"), "awstEmployeeNumber"))
    End Sub

    <Fact>
    Public Sub LinkAndUnlinkAnIRISPerson()
        Dim f As DALLAZO.frmMain = WithEmployee("MA1001")
        Dim lPNr As Integer = NewIRISPerson(f, "Müller", "Anna", "K12", #4/12/1978#)
        WithDialogs(Sub() Click(f, "btnIRISID_Click", "btnIRISID"), Answer(Sub(d)
                                                                               PickIRISPerson(d, lPNr)
                                                                               Press(d, "btnOK")
                                                                           End Sub))
        Assert.Equal(lPNr, Current(f, "IRISID"))
        ' The link row also stores the company part of the employee number, "1001" for MA1001.
        Assert.Equal(1, Exec(f.cnIRIS, "select count(*) from P2MS where PNr = @p and DosiConEmployeeKey = @k and Nummer = @n", "@p", lPNr, "@k", 5001, "@n", "1001"))

        ' No keeps the link and goes on to another IRIS person, whom P2MS then names.
        Dim lPNr2 As Integer = NewIRISPerson(f, "Maier", "Anna", "K12", #4/12/1978#)
        WithDialogs(Sub() Click(f, "btnIRISID_Click", "btnIRISID"), Sub(d)
                                                                         Seen.Add(d)
                                                                         ' The question about the existing link is answered
                                                                         ' No; frmVotePerson then opens and a second IRIS
                                                                         ' person is picked.
                                                                         If d.Name = "" Then d.DialogResult = DialogResult.No : Return
                                                                         PickIRISPerson(d, lPNr2)
                                                                         Press(d, "btnOK")
                                                                     End Sub)
        Assert.Equal(lPNr2, Current(f, "IRISID"))
        Assert.Equal(1, Exec(f.cnIRIS, "select count(*) from P2MS where PNr = @p and DosiConEmployeeKey = @k", "@p", lPNr2, "@k", 5001))

        Dim msgs As List(Of String) = WithDialogs(Sub() Click(f, "btnIRISID_Click", "btnIRISID"), Answer())
        ' With the link set, the question offers Yes, No and Cancel; Answer gives Yes, which
        ' removes the link, so IRISID becomes 0 and no P2MS row is left for key 5001.
        Assert.Equal({"IRIS-ID zuordnen Yes No Cancel"}, msgs)
        Assert.Equal(0, Current(f, "IRISID"))
        Assert.Equal(0, Exec(f.cnIRIS, "select count(*) from P2MS where DosiConEmployeeKey = @k", "@k", 5001))
    End Sub

    <Fact>
    Public Sub SettingsDialogAndAboutBox()
        Dim f As DALLAZO.frmMain = NewMain()
        ' The program's frmMain is its default instance, which frmInit reads the IRIS settings from.
        Dim oForms As Object = GetType(DALLAZO.frmMain).Assembly.GetType("DALLAZO.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        ' The backing field of My.Forms.frmMain is set to this test's form so that the default
        ' instance frmInit reads is this form rather than a new one.
        oForms.GetType().GetField("m_frmMain", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(oForms, f)
        Dim sIRIS As String = f.cnIRIS.Database
        Dim sShown As String = Nothing
        Dim msgs As List(Of String) = WithDialogs(Sub() Click(f, "btnInitialize_Click", "btnInitialize"), Answer(
            Sub(d)
                Select Case d.Name
                    Case "frmInit"
                        ' Posted so the buttons are clicked once frmInit runs modally; each opens
                        ' a further dialog answered by this same callback, then the IRIS database
                        ' name is read and the settings saved.
                        d.BeginInvoke(New Action(Sub()
                                                     For Each b As String In {"btnDatabase", "btnDatabase2", "btnInfo", "btnRegister"}
                                                         CType(Ctl(d, b), Button).PerformClick()
                                                     Next
                                                     sShown = Ctl(d, "txtDBIRIS").Text
                                                     Try
                                                         CType(Ctl(d, "btnSave"), Button).PerformClick()
                                                     Finally
                                                         ' If saving throws or leaves the dialog open, Cancel
                                                         ' still closes it so the test cannot hang.
                                                         If d.DialogResult = DialogResult.None Then d.DialogResult = DialogResult.Cancel
                                                     End Try
                                                 End Sub))
                    Case "frmRegister"
                        For Each s As String In {"A", "B", "C", "D"}
                            ' All four key boxes get the same text, which the program refuses with
                            ' a message box, after which the dialog is cancelled.
                            Ctl(d, "txtKey" & s).Text = "ABCDE"
                        Next
                        d.BeginInvoke(New Action(Sub()
                                                     CType(Ctl(d, "btnRegister"), Button).PerformClick()
                                                     d.DialogResult = DialogResult.Cancel
                                                 End Sub))
                    Case Else
                        ' frmVoteDatabase, frmInfo and any other named dialog are cancelled
                        ' unchanged.
                        d.DialogResult = DialogResult.Cancel
                End Select
            End Sub))
        ' frmVoteDatabase finds no servers here and says so; the registration is refused.
        Assert.Contains("Fehler beim Lesen der SQL-Server OK", msgs)
        Assert.Contains("Registrierung nicht möglich OK", msgs)
        ' btnDatabase and btnDatabase2 each open frmVoteDatabase, hence it appears twice.
        Assert.Equal({"frmInit", "frmVoteDatabase", "frmVoteDatabase", "frmInfo", "frmRegister"}, Seen.Where(Function(d) d.Name <> "").Select(Function(d) d.Name))
        Assert.Equal(sIRIS, sShown)
        ' Saving stores the Prod client mode in the local connection table.
        Assert.Equal(CInt(NormeNia.clsDosiCon.ClientMode.Prod), Exec(f.DosiCon.Conn, "select URLType from DosiConConnection"))
        ' Saved: the databases opened and the service connected again.
        Assert.Equal(3, Split(CType(Field(f, "txtProtocol"), TextBox).Text, "Anmeldung: demo").Length - 1)
        Assert.True(f.DosiCon.DBConnected)
        Assert.Equal(sIRIS, f.cnIRIS.Database)
        Assert.Equal(4, Grid(f, "dgvCompanys").Rows.Count)

        Dim sAbout As String = Nothing
        WithDialogs(Sub() Click(f, "btnAbout_Click", "btnAbout"), Answer(Sub(d)
                                                                             ' The About box's name label is read before it is
                                                                             ' closed with OK.
                                                                             sAbout = Ctl(d, "lblAppName").Text
                                                                             d.DialogResult = DialogResult.OK
                                                                         End Sub))
        Assert.Equal("DALLAZO", sAbout)
    End Sub

    <Fact>
    Public Sub ClosingSavesWindowPositionAndIni()
        Dim f As DALLAZO.frmMain = NewMain()
        ' The combo's values are Long, so 103L is needed for SelectedValue to find the item.
        CType(Field(f, "cmbCompanyResults"), ComboBox).SelectedValue = 103L
        f.Location = New Drawing.Point(33, 44)
        ' FormClosing is invoked directly, as a user close that is not cancelled, so the form
        ' stays alive for the checks below.
        Invoke(f, "frmMain_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False))
        Dim ini As New EvtaRex.IniFile(EvtaRex.Basics.Setting.IniFile)
        Assert.Equal("103", ini.IniGetString("Options", "LastCompanyResults", ""))
        ' cmbCompanyAvailable was left unchosen here, and it is saved as 0.
        Assert.Equal("0", ini.IniGetString("Options", "LastCompanyAvailable", ""))
        Dim oSettings As Object = GetType(DALLAZO.frmMain).Assembly.GetType("DALLAZO.My.MySettings").GetProperty("Default", BindingFlags.Static Or BindingFlags.Public).GetValue(Nothing)
        ' The window's left edge is saved in the program's settings, read late bound through
        ' My.Settings.Default.
        Assert.Equal(33, oSettings.lScreenLeft)
        ' Closing also disconnects the local DosiCon database.
        Assert.False(f.DosiCon.DBConnected)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing every answered dialog here, at the end of the test, keeps their finalizers
        ' from running at process exit.
        Seen.ForEach(Sub(d) d.Dispose())
    End Sub
End Class
