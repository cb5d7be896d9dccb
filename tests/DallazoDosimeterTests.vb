' The program's jobs around dosimeters and results, through frmMain's handlers behind the licence check.
' The service stand-in runs once for all tests: each test changes other dosimeters than the others look at.
Imports NormeNia

Public Class DallazoDosimeterTests
    Implements IDisposable

    ''' <summary>
    ''' Set by StartWithDosimeters or NewMain at the start of every test; Dispose closes it and
    ''' drops its DosiCon, and returns at once if the field was never set.
    ''' </summary>
    Private f As DALLAZO.frmMain

    ''' <summary>The control of that name somewhere on the form.</summary>
    Private Shared Function Ctl(c As Control, sName As String) As Object
        ' Find with True also searches nested containers such as tabs and panels; FirstOrDefault
        ' gives Nothing for an unknown name. The result is typed Object so callers can set Text or
        ' Checked, or call PerformClick, late bound.
        Return c.Controls.Find(sName, True).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Each Fact gets a new instance of this class from xUnit, which calls Dispose after it, so the
    ''' form held here belongs to a single test and its click helpers always act on that test's
    ''' form.
    ''' </summary>
    Private Function Click(sHandler As String, sButton As String, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        ' The handler is called directly with the button as sender and empty event args, as a
        ' click would raise it, inside WithDialogs so that any dialog it opens goes to onDialog;
        ' the list returned is the one WithDialogs collects, compared in the tests with entries
        ' such as "Verlust bestätigen Yes No".
        Return WithDialogs(Sub() Invoke(f, sHandler, Ctl(f, sButton), EventArgs.Empty), onDialog)
    End Function

    ''' <summary>One column of a grid, row by row.</summary>
    Private Function Column(sGrid As String, sColumn As String) As String()
        ' DBNull cells become "", so a dosimeter without a person compares as an empty last name,
        ' e.g. {"Müller", "Schneider", ""}; rows come in display order, so the assertions check
        ' the grid's sorting as well.
        Return CType(Ctl(f, sGrid), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(If(IsDBNull(r.Cells(sColumn).Value), "", r.Cells(sColumn).Value))).ToArray()
    End Function

    Private Function Items(sCombo As String) As String()
        Dim c As ComboBox = Ctl(f, sCombo)
        ' GetItemText applies the combo's DisplayMember, so bound items read as the text the user
        ' sees ("10001") rather than as their row objects.
        Return c.Items.Cast(Of Object).Select(Function(o) c.GetItemText(o)).ToArray()
    End Function

    ''' <summary>
    ''' A started program with the service's persons and dosimeters in its database, as the next
    ''' start after their download finds it (the company list is made when connecting).
    ''' </summary>
    Private Sub StartWithDosimeters()
        f = NewMain()
        Click("btnDownloadEmployees_Click", "btnDownloadEmployees")
        Click("btnDownloadAvailableDosimeter_Click", "btnDownloadAvailableDosimeter")
        ' Connect runs after both downloads so that the lists it builds read what the downloads
        ' stored.
        Invoke(f, "Connect")
    End Sub

    ''' <summary>Chooses a dosimeter of the available list as a click on its row does.</summary>
    Private Sub Pick(sCompany As String, sType As String, sNumber As String)
        ' The company and type are set first because they filter dgvAvailable; the First below
        ' only searches the filtered rows and throws if the number is not among them.
        Ctl(f, "cmbCompanyAvailable").Text = sCompany
        Ctl(f, "cmbDosimeterAvailable").Text = sType
        Dim g As DataGridView = Ctl(f, "dgvAvailable")
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("awstDosimeterNumber").Value) = sNumber).Cells("awstDosimeterNumber")
        ' Setting CurrentCell does not raise Click, so the handler that takes over the chosen row
        ' is invoked directly.
        Invoke(f, "dgvDosimeter_Click", g, EventArgs.Empty)
    End Sub

    ''' <summary>Assigns the chosen dosimeter through frmAssign to the person of that name.</summary>
    Private Sub Assign(sLastname As String)
        Click("btnAssign_Click", "btnAssign", Sub(d)
                                                  ' Only frmAssign is answered; any other dialog is
                                                  ' closed without an answer.
                                                  If d.Name <> "frmAssign" Then d.Close() : Return
                                                  Dim c As ComboBox = Ctl(d, "cmbEmployee")
                                                  ' The items begin with the last name followed by a
                                                  ' comma, so the comma keeps "Müller" from matching a
                                                  ' longer name with the same start; with no match
                                                  ' SelectedIndex stays -1 and btnClose is pressed, so
                                                  ' nothing is assigned to another person.
                                                  c.SelectedIndex = c.FindString(sLastname & ",")
                                                  Ctl(d, If(c.SelectedIndex < 0, "btnClose", "btnOK")).PerformClick()
                                              End Sub)
    End Sub

    <Fact>
    Public Sub DownloadedDosimetersAreShownByCompanyAndType()
        StartWithDosimeters()
        ' Each company appears once in the combo even though it owns several dosimeters.
        Assert.Equal({"10001", "10002", "10003"}, Items("cmbCompanyAvailable"))
        Ctl(f, "cmbCompanyAvailable").Text = "10001"
        Assert.Equal({"GD-301 Ganzkörper", "TLD Fingerring"}, Items("cmbDosimeterAvailable"))
        Ctl(f, "cmbDosimeterAvailable").Text = "GD-301 Ganzkörper"
        Assert.Equal({"GD1000101", "GD1000102", "GD1000103"}, Column("dgvAvailable", "awstDosimeterNumber"))
        ' GD1000103 has no person yet, so its last name cell is DBNull and reads as "".
        Assert.Equal({"Müller", "Schneider", ""}, Column("dgvAvailable", "Lastname"))
        ' The tab caption counts the rows shown for the chosen company and type, three here.
        Assert.Equal("Aktuell verfügbare Dosimeter (3)", Ctl(f, "tabAvailable").Text)
        Ctl(f, "cmbCompanyAvailable").Text = "10003"
        Ctl(f, "cmbDosimeterAvailable").Text = "Albedo Neutronen"
        Assert.Equal({"GD1000108"}, Column("dgvAvailable", "awstDosimeterNumber"))
    End Sub

    <Fact>
    Public Sub AssignAndReleaseLocally()
        StartWithDosimeters()
        Pick("10003", "Albedo Neutronen", "GD1000108")
        Assign("Becker")
        Pick("10001", "GD-301 Ganzkörper", "GD1000103")
        Assign("Schneider")
        ' The assigned list is ordered by number, so GD1000103 comes before GD1000108 although
        ' GD1000108 was assigned first.
        Assert.Equal({"GD1000103", "GD1000108"}, Column("dgvAssigned", "awstDosimeterNumber"))
        Assert.Equal({"Schneider", "Becker"}, Column("dgvAssigned", "Lastname"))
        ' Without "all companies" and "all types" only those of the chosen company and type.
        Ctl(f, "chkAllBN").Checked = False
        Ctl(f, "chkAllTypes").Checked = False
        Assert.Equal({"GD1000103"}, Column("dgvAssigned", "awstDosimeterNumber"))
        ' The label gives the rows shown against all assigned ones: one of company 10001 and type
        ' GD-301 out of the two.
        Assert.Equal("1 von 2", Ctl(f, "lblAssigned").Text)
        Ctl(f, "chkAllBN").Checked = True
        Ctl(f, "chkAllTypes").Checked = True

        ' Released: an assignment without a person.
        Pick("10001", "GD-301 Ganzkörper", "GD1000101")
        Click("btnUnassign_Click", "btnUnassign")
        ' The release of GD1000101 adds a third row with no last name, so it reads "" in the next
        ' assertion.
        Assert.Equal({"GD1000101", "GD1000103", "GD1000108"}, Column("dgvAssigned", "awstDosimeterNumber"))
        Assert.Equal({"", "Schneider", "Becker"}, Column("dgvAssigned", "Lastname"))
    End Sub

    <Fact>
    Public Sub UploadClearsTheAcceptedAndShowsTheServicesMessageForARefusal()
        StartWithDosimeters()
        Pick("10001", "TLD Fingerring", "TL2000104")
        Assign("Müller")
        Pick("10001", "GD-301 Ganzkörper", "GD1000103")
        Assign("Müller")
        ' The service refuses a wearing period that ends before it starts.
        Dim lID As Integer = Ctl(f, "lblDosimeterNr").Tag
        Dim a As DosiCon.assignmentDTO = f.DosiCon.GetAssignmentDTO(lID)
        a.wearingEndDate = a.wearingStartDate.AddDays(-1)
        ' The DTO is read, its end date moved to one day before its start, and written back under
        ' the same ID, so only this one of Müller's two assignments carries an invalid period.
        f.DosiCon.WriteAssignmentDTO(a, lID)

        Click("btnUploadAssigned_Click", "btnUploadAssigned")
        Assert.Contains("1 übernommen, 1 abgelehnt", Ctl(f, "txtProtocol").Text)
        ' The accepted TL2000104 leaves the assigned list; the refused GD1000103 stays, so one of
        ' one row remains.
        Assert.Equal("1 von 1", Ctl(f, "lblAssigned").Text)
        Assert.Equal({"GD1000103"}, Column("dgvAssigned", "awstDosimeterNumber"))
        Assert.EndsWith(" ERROR", Column("dgvAssigned", "Uploaded")(0))
        Ctl(f, "cmbDosimeterAvailable").Text = "TLD Fingerring"
        ' After the upload the accepted ring dosimeter shows in the available list with Müller as
        ' its wearer.
        Assert.Equal({"Müller"}, Column("dgvAvailable", "Lastname"))

        ' The button of the refused one shows the service's message.
        Dim g As DataGridView = Ctl(f, "dgvAssigned")
        g.CurrentCell = g.Rows(0).Cells("Uploaded")
        Dim sShown As String = Nothing
        ' The cell click is raised with the Uploaded column and row 0; the callback reads the
        ' shown text from the message dialog's msgbox_text field and closes it.
        WithDialogs(Sub() Invoke(f, "dgvAssigned_CellContentClick", g, New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, 0)),
                    Sub(d)
                        sShown = Field(d, "msgbox_text")
                        d.Close()
                    End Sub)
        Assert.Contains("wearingEndDate before wearingStartDate", sShown)
    End Sub

    <Fact>
    Public Sub LostDosimeterLeavesTheList()
        StartWithDosimeters()
        Pick("10002", "GD-301 Ganzkörper", "GD1000106")
        Dim msgs As List(Of String) = Click("btnLost_Click", "btnLost", Sub(d) d.DialogResult = DialogResult.Yes)
        ' The loss asks one Yes/No question; answering Yes removes GD1000106, leaving only
        ' GD1000105 of company 10002's GD-301 dosimeters.
        Assert.Equal({"Verlust bestätigen Yes No"}, msgs)
        Assert.Equal({"GD1000105"}, Column("dgvAvailable", "awstDosimeterNumber"))
    End Sub

    <Fact>
    Public Sub DownloadResultsFromTheChosenDateAndShowThoseOfTheCompany()
        f = NewMain()
        ' The start and end dates are set on the filter before the download, so the date dialog
        ' offers the start date in its text.
        f.cBRABEZAFilter.ResultStartDate = #7/1/2026#
        f.cBRABEZAFilter.ResultEndDate = #11/30/2026#
        Dim sOffered As String = Nothing
        Click("btnDownloadResults_Click", "btnDownloadResults", Sub(d)
                                                                    Ctl(d, "optDateOther").Checked = True
                                                                    sOffered = Ctl(d, "optDateOther").Text
                                                                    Ctl(d, "btnOK").PerformClick()
                                                                End Sub)
        Assert.EndsWith(#7/1/2026#.ToShortDateString, sOffered)
        Ctl(f, "cmbCompanyResults").Text = "10001"
        Assert.Equal({"GD1000081", "GD1000091", "GD1000092"}, Column("dgvResults", "awstDosimeterNumber"))
        ' Results are listed by dosimeter number, with the values shown to three decimals.
        Assert.Equal({"0.020", "0.040", "0.120"}, Column("dgvResults", "GValue"))
        Ctl(f, "cmbCompanyResults").Text = "10002"
        Assert.Equal({"GD1000094"}, Column("dgvResults", "awstDosimeterNumber"))
        Assert.Equal("Ergebnisse (1)", Ctl(f, "tabResult").Text)
    End Sub

    <Fact>
    Public Sub FilterResultsByPersonAndWearingStart()
        f = NewMain()
        Click("btnDownloadAll_Click", "btnDownloadAll")
        Ctl(f, "cmbCompanyResults").Text = "10003"
        Click("btnFilterResults_Click", "btnFilterResults", Sub(d)
                                                                Ctl(d, "dtpStart").Value = #11/1/2026#
                                                                Ctl(d, "dtpEnd").Value = #11/30/2026#
                                                                Ctl(d, "cmbCompany").Text = "10001   Klinikum Nordstadt"
                                                                ' Setting Text alone does not raise
                                                                ' SelectionChangeCommitted, so the handler is
                                                                ' invoked so that cmbPerson lists the persons of
                                                                ' company 10001 before one is chosen.
                                                                Invoke(d, "cmbCompany_SelectionChangeCommitted", Ctl(d, "cmbCompany"), EventArgs.Empty)
                                                                Ctl(d, "cmbPerson").Text = "Müller, Anna"
                                                                Ctl(d, "btnOK").PerformClick()
                                                            End Sub)
        Assert.Equal({"GD1000091"}, Column("dgvResults", "awstDosimeterNumber"))
        ' Accepting the filter switches the results combo from 10003 to the filter's company.
        Assert.Equal("10001", Ctl(f, "cmbCompanyResults").Text)
        Assert.StartsWith("Müller, Anna   " & #11/1/2026#.ToShortDateString, Ctl(f, "lblResultFilter").Text)
    End Sub

    <Fact>
    Public Sub DownloadAllFillsTheListsAndMovesTheProgressBar()
        f = NewMain()
        Dim seen As New List(Of Integer)
        ' Each Progress event records the status bar's progress value at that moment, so the test
        ' can see the bar pass 50 and reach 100.
        Dim h As clsDosiCon.ProgressEventHandler = Sub(l) seen.Add(CType(Ctl(f, "sbrMain"), Infragistics.Win.UltraWinStatusBar.UltraStatusBar).Panels(0).ProgressBarInfo.Value)
        AddHandler clsDosiCon.Progress, h
        Try
            Click("btnDownloadAll_Click", "btnDownloadAll")
        Finally
            ' Progress is a Shared event; removing the handler in Finally keeps it, and the form
            ' it captures, from living on into later tests.
            RemoveHandler clsDosiCon.Progress, h
        End Try
        Assert.Contains(50, seen)
        Assert.Contains(100, seen)
        ' The button is enabled again once the download has finished.
        Assert.True(Ctl(f, "btnDownloadAll").Enabled)
        Assert.NotEmpty(Column("dgvEmployees", "Lastname"))
        Assert.Matches("Download verfügbare Dosimeter \.\.\. \d+ aktualisiert", Ctl(f, "txtProtocol").Text)
        Assert.NotEmpty(Column("dgvResults", "awstDosimeterNumber"))
    End Sub

    ''' <summary>Closes the window and lets go of the library's shared progress events.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Nothing to close when the test failed before the form was made.
        If f Is Nothing Then Return
        f.Close()
        f.DosiCon = Nothing
    End Sub
End Class
