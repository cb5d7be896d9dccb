' Tests of the helper library's data jobs (SQL and schema helpers, IRIS persons and appointments,
' EPD areas, orders, the person and database choosers, QuickOpen, the XML store) through its own
' public calls against the SQL Server stand-in, on catalogs made from the shipped IRIS script.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports EvtaRex

Public Class EvtaRexDataTests
    ''' <summary>
    ''' Script path given to NewCatalog, so every test here starts on a fresh catalog with the same
    ''' tables.
    ''' </summary>
    Private Const IRIS As String = "DALLAZO/src/IRIS.sql"

    <Fact>
    Public Sub ExecuteScalarReturnsTheNewIDAndExecuteQueryReportsErrors()
        Using cn As SqlConnection = Open(NewCatalog(IRIS))
            ' With True, ExecuteScalar returns the new identity: the first row of the empty table
            ' gets 1 and the next gets 2, even with a trailing semicolon.
            Assert.Equal(1, Basics.ExecuteScalar(cn, "insert into Titel default values", True))
            Assert.Equal(2, Basics.ExecuteScalar(cn, "insert into Titel default values;", True))
            Dim sError As String = ""
            ' ExecuteQuery returns the number of affected rows (both inserted rows) and leaves
            ' sError empty on success.
            Assert.Equal(2, Basics.ExecuteQuery(cn, "delete from Titel", sError))
            Assert.Equal("", sError)
            ' A failing statement gives -1 and a filled sError rather than an exception.
            Assert.Equal(-1, Basics.ExecuteQuery(cn, "delete from Missing", sError))
            Assert.NotEqual("", sError)
        End Using
    End Sub

    <Fact>
    Public Sub SchemaHelpersCreateATableAndItsFieldsAndWidenATextField()
        Dim sCatalog As String = NewCatalog(IRIS)
        Basics.Setting.DBName = sCatalog
        Using cn As SqlConnection = Open(sCatalog)
            Assert.False(Basics.DBTableExists(cn, "eExtra"))
            ' The schema helpers report success as an empty string, and the table exists
            ' afterwards.
            Assert.Equal("", Basics.DBCreateTable(cn, "eExtra", "ID"))
            Assert.True(Basics.DBTableExists(cn, "eExtra"))
            Assert.Equal("", Basics.DBCreateField(cn, "eExtra", "Nr", Basics.eDBFieldType.TypeInt, 0, "0", False))
            Assert.Equal("", Basics.DBCreateField(cn, "eExtra", "Name", Basics.eDBFieldType.TypeChar, 50, "", False))
            Assert.Equal(50, Basics.GetDBFieldSize(cn, "eExtra", "Name"))
            ' Creating a field that already exists, with the last argument True, widens the text
            ' field from 50 to 200; the next line shows that a dbo-qualified table name is also
            ' accepted.
            Assert.Equal("", Basics.DBCreateField(cn, "eExtra", "Name", Basics.eDBFieldType.TypeChar, 200, "", True))
            Assert.Equal(200, Basics.GetDBFieldSize(cn, "dbo.eExtra", "Name"))
            ' A non-text field such as the integer Nr reports size -1.
            Assert.Equal(-1, Basics.GetDBFieldSize(cn, "eExtra", "Nr"))
            Assert.True(Basics.DBFieldExists(cn, "eExtra", "Nr"))
            Assert.False(Basics.DBFieldExists(cn, "eExtra", "Text"))
            ' A missing table is reported in the returned text, and the six-argument call leaves
            ' out the last flag.
            Assert.Equal("DB-Tabelle eMissing fehlt", Basics.DBCreateField(cn, "eMissing", "Nr", Basics.eDBFieldType.TypeInt, 0, "0"))
        End Using
    End Sub

    <Fact>
    Public Sub PersonIsReadWithCategoryLatestAppointmentsAndDoseSums()
        Using cn As SqlConnection = Open(NewCatalog(IRIS))
            Exec(cn, "insert into Einstufung (Kat) values (@k)", "@k", "b")
            Exec(cn, "insert into Personen (Name, Vorname, Male, GebDatum, EinstufungNr, RadosNr, FFNr, Fremd) values (@n, @v, 0, @g, 1, 4711, 5, 1)",
                 "@n", "Berg", "@v", "Anna", "@g", New Date(1980, 6, 15))
            Exec(cn, "insert into Organe (Name, WF) values (@n, @w)", "@n", "Haut", "@w", 0.5)
            Exec(cn, "insert into Terminart (Name, Jahre, Monate) values (@n, 2, 6)", "@n", "G 25")
            For Each t As Date In {New Date(2020, 1, 1), New Date(2024, 3, 1)}
                Exec(cn, "insert into Termine (PNr, ENr, ArtNr, LDatum) values (1, 9, 1, @d)", "@d", t)
            Next
            Exec(cn, "insert into Termine (PNr, ENr, ArtNr, LDatum) values (1, 0, 2, @d)", "@d", New Date(2023, 5, 1))
            ' Today 10 + 4 * WF 0.5; the 15th of another month of this year; last year; PersonType 2.
            Dim tOther As New Date(Today.Year, If(Today.Month = 6, 1, 6), 15)
            ' Dose sums: today's row counts 10 + 4 × 0.5 = 12 for day, week and month; tOther adds
            ' 100 to the year only, giving 112; last year's 1000 and the PersonType 2 row count
            ' nowhere.
            For Each r As Object() In {New Object() {Now, 10, 4, 1}, New Object() {tOther, 100, 0, 1}, New Object() {Today.AddYears(-1), 1000, 0, 1}, New Object() {Now, 500, 0, 2}}
                Exec(cn, "insert into RadosBegehungen (PNr, Datum, Eingang, Dosis, BetaDosis, PersonType) values (1, @d, @d, @dose, @beta, @t)",
                     "@d", r(0), "@dose", r(1), "@beta", r(2), "@t", r(3))
            Next

            Dim p As New clsPerson
            Assert.True(p.ReadData(cn, 1))
            ' Kat is stored as "b" and read back as "B".
            Assert.Equal({"Berg", "Anna", "B"}, {p.Name, p.Vorname, p.Kat})
            Assert.Equal({4711, 5}, {p.EPDNr, p.FFNr})
            Assert.False(p.Male)
            Assert.True(p.IsFremd)
            Assert.Equal({12, 12, 12, 112}, {p.DoseDay, p.DoseWeek, p.DoseMonth, p.DoseYear})
            Assert.Equal(2, p.Termine.Count)
            With p.Termine(0)
                ' Both type 1 appointments collapse into one entry: record 2 (1 Mar 2024) is the
                ' latest, ENr 9 is its result and Months is 2 × 12 + 6 = 30 from the type's Jahre
                ' and Monate.
                Assert.Equal({2, 1, 9, 30}, {.RecNrLast, .RecNrType, .RecNrResult, .Months})
                Assert.Equal("G 25", .Name)
                Assert.Equal(New Date(2024, 3, 1), .DateLast)
            End With
            ' An appointment whose type row is missing keeps the appointment, without a name.
            Assert.Equal({3, 0, 0}, {p.Termine(1).RecNrLast, p.Termine(1).RecNrType, p.Termine(1).RecNrResult})
            ' Male 0 gives the "(Fr.)" suffix, after two spaces.
            Assert.Equal("Berg, Anna  (Fr.)", p.GetPersonName(cn, 1, True))
            ' The person is found through RadosNr 4711, which the reader exposes as EPDNr.
            Assert.Equal(1, p.GetRecNrToEPDNr(cn, 4711))
            Assert.False(New clsPerson().ReadData(cn, 99))
        End Using
    End Sub

    ''' <summary>Areas 1-3 of EPD system 2, area 4 of system 3; dosimeter 100 twice without area.</summary>
    Private Shared Function NewEPDCatalog() As SqlConnection
        ' Areas get record numbers 1 to 4 in insert order; these numbers are the DCNr values that
        ' DosimeterAreas reports.
        Dim cn As SqlConnection = Open(NewCatalog(IRIS))
        For Each s As Object() In {New Object() {2, "A"}, New Object() {2, "B"}, New Object() {2, "C"}, New Object() {3, "D"}}
            Exec(cn, "insert into RadosBereiche (EPDSystem, RadosName, Aktiv) values (@s, @n, 1)", "@s", s(0), "@n", s(1))
        Next
        ' Dosimeter 100 has two rows without an area (DCNr 0); dosimeter 200 is already in area 4,
        ' the only area of system 3.
        For Each d As Object() In {New Object() {100, 0, 2}, New Object() {100, 0, 2}, New Object() {200, 4, 3}}
            Exec(cn, "insert into RadosDosimeter (DNr, DCNr, EPDSystem, PNr, Zweck, EditAt) values (@d, @a, @s, 7, 4, @t)", "@d", d(0), "@a", d(1), "@s", d(2), "@t", New Date(2026, 1, 1))
        Next
        Return cn
    End Function

    Private Shared Function DosimeterAreas(cn As SqlConnection, lDNr As Integer) As String
        ' One "DCNr/PNr/Zweck" entry per row, ordered by area, so a copy shows up as extra entries
        ' with the source's person and purpose.
        Return String.Join(",", Basics.FillTable(cn, "select DCNr, PNr, Zweck from RadosDosimeter where DNr = " & lDNr & " order by DCNr").
                           Rows.Cast(Of DataRow).Select(Function(r) r(0) & "/" & r(1) & "/" & r(2)))
    End Function

    <Fact>
    Public Sub EPDAreasAreReadAndADosimeterIsCopiedIntoEveryAreaOfItsSystem()
        Using cn As SqlConnection = NewEPDCatalog()
            Dim epd As New clsEPD
            epd.GetEPDSystems(cn)
            ' Each entry is an area name followed by its EPD system number.
            Assert.Equal({"A2", "B2", "C2", "D3"}, epd.EPDSystems.Select(Function(x) x.Name & x.SystemType).ToArray())
            Assert.Equal(2, epd.GetEPDSystemIndex(3))
            epd.CopyDosimeter2Bereich(cn)
            ' The two area-less rows of dosimeter 100 end up as exactly one row in each of system
            ' 2's areas 1 to 3, keeping PNr 7 and Zweck 4.
            Assert.Equal("1/7/4,2/7/4,3/7/4", DosimeterAreas(cn, 100))
            ' Dosimeter 200 already sits in every area of system 3, so nothing is added.
            Assert.Equal("4/7/4", DosimeterAreas(cn, 200))

            ' System 3 gets areas 5 and 6; dosimeter 300 is in areas 4 and 5 already, so only
            ' area 6 lacks it.
            For Each sName As String In {"E", "F"}
                Exec(cn, "insert into RadosBereiche (EPDSystem, RadosName, Aktiv) values (3, @n, 1)", "@n", sName)
            Next
            For Each lArea As Integer In {4, 5}
                Exec(cn, "insert into RadosDosimeter (DNr, DCNr, EPDSystem, PNr, Zweck, EditAt) values (300, @a, 3, 8, 6, @t)", "@a", lArea, "@t", New Date(2026, 1, 1))
            Next
            ' The areas are read again so that epd knows areas 5 and 6 before it copies.
            epd.GetEPDSystems(cn)
            epd.CopyDosimeter2Bereich(cn)
            Assert.Equal("4/8/6,5/8/6,6/8/6", DosimeterAreas(cn, 300))
        End Using
    End Sub

    <Fact>
    Public Sub EPDAreasOverADODBCopyOnlyIntoMissingAreasAndGiveTheDosimetersPurpose()
        Using cn As SqlConnection = NewEPDCatalog()
            ' Dosimeter 300 is in areas 1 and 2 already; the newer row in area 2 is the source.
            For Each d As Object() In {New Object() {1, 5, New Date(2026, 1, 1)}, New Object() {2, 6, New Date(2026, 2, 1)}}
                Exec(cn, "insert into RadosDosimeter (DNr, DCNr, EPDSystem, PNr, Zweck, EditAt) values (300, @a, 2, 8, @z, @t)", "@a", d(0), "@z", d(1), "@t", d(2))
            Next
            Dim epd As New clsEPD
            epd.GetEPDSystems(cn)
            Dim ado As New ADODB.Connection
            ' The ADODB connection reaches the same catalog through the SQLOLEDB provider.
            ado.Open("Provider=SQLOLEDB;" & ConnectionString(cn.Database))
            epd.XCopyDosimeter2Bereich(ado)
            Assert.Equal("1/7/4,2/7/4,3/7/4", DosimeterAreas(cn, 100))
            ' Area 1 keeps its own purpose 5, and only the missing area 3 gets a copy of the newer
            ' area 2 row (purpose 6).
            Assert.Equal("1/8/5,2/8/6,3/8/6", DosimeterAreas(cn, 300))
            Assert.Equal(4, epd.GetDosimeterZweck(ado, New clsAutomess.clsDosimeter With {.System = 2, .Serial = 100}))
            ' Serial 100 has no row in system 3, so the lookup gives -1.
            Assert.Equal(-1, epd.GetDosimeterZweck(ado, New clsAutomess.clsDosimeter With {.System = 3, .Serial = 100}))
            ado.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OrderChooserListsTheAreasOrdersWithDoseSumsAndReturnsTheChosenOne()
        Using cn As SqlConnection = Open(NewCatalog(IRIS))
            ' Areas get DCNr 1 to 3; "Alt" is inactive and must not appear in the chooser.
            For Each s As Object() In {New Object() {"Halle A", 1}, New Object() {"Halle B", 1}, New Object() {"Alt", 0}}
                Exec(cn, "insert into RadosBereiche (EPDSystem, RadosName, Aktiv) values (2, @n, @a)", "@n", s(0), "@a", s(1))
            Next
            ' Orders 1 and 2 in area 2, order 3 inactive, order 4 in area 1.
            Exec(cn, "insert into RadosAuftrag (RWPNr, Titel, Status, ASG, SSU, Kat, Gueltig, DLimit, DCNr, Inaktiv) values (7, @t, 1, 2, 1, 2, @g, 500, 2, 0)", "@t", "Wartung", "@g", New Date(2026, 3, 5, 14, 30, 0))
            Exec(cn, "insert into RadosAuftrag (RWPNr, Titel, ASG, SSU, Kat, DLimit, DCNr, Inaktiv) values (8, @t, 0, 0, 0, 100, 2, 0)", "@t", "Umbau")
            Exec(cn, "insert into RadosAuftrag (RWPNr, Titel, Status, DCNr, Inaktiv) values (9, @t, 0, 2, 1)", "@t", "Alt")
            Exec(cn, "insert into RadosAuftrag (RWPNr, Titel, Status, DCNr, Inaktiv) values (7, @t, 0, 1, 0)", "@t", "Andere")
            ' Job 7 in area 2 sums to 300 + 320 = 620, with the NULL dose ignored; the 5 in area 1
            ' belongs to another area.
            For Each d As Object() In {New Object() {2, 7, 300}, New Object() {2, 7, 320}, New Object() {2, 7, DBNull.Value}, New Object() {1, 7, 5}}
                Exec(cn, "insert into RadosBegehungen (RWPAreaNr, RWPNr, Dosis) values (@a, @j, @d)", "@a", d(0), "@j", d(1), "@d", d(2))
            Next
            Assert.Equal(620, New clsAuftrag().GetJobDoseSum(cn, 2, 7))
            ' Job 8 has no dose rows at all, which gives -1 instead of 0.
            Assert.Equal(-1, New clsAuftrag().GetJobDoseSum(cn, 2, 8))

            Dim f As New frmVoteAuftrag(cn) With {.AreaID = 2, .JobID = 2}
            ' With AreaID 2 and JobID 2 preset, pressing OK without a change must return the same
            ' pair.
            Dim msgs As List(Of String) = WithDialogs(Sub() f.ShowDialog(), Sub(d) CType(Field(d, "btnOK"), Button).PerformClick())
            Assert.Empty(msgs)
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal({2, 2}, {f.AreaID, f.JobID})
            Dim dtAreas As DataTable = Field(f, "dtAreas")
            ' Only the two active areas are listed.
            Assert.Equal(2, dtAreas.Rows.Count)
            Dim dt As DataTable = Field(f, "dtJobs")
            ' Only area 2's active orders appear, so order 3 (inactive) and order 4 (area 1) are
            ' missing; the validity date shows as dd.MM.yy and Umbau, with no dose rows, has an
            ' empty sum column.
            Assert.Equal({"7|Wartung|gesperrt|Gruppe 2|X|2|05.03.26|500|620|1|2|1", "8|Umbau|unbekannt|-|-|-||100||2|2|0"},
                         dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
            f.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub PersonChooserListsTheCompanysPersonsPreselectsAndReturnsTheChosenNr()
        Using cn As SqlConnection = Open(NewCatalog(IRIS))
            ' Persons get numbers 1 to 3; only Berg and Adler belong to company 5.
            For Each p As Object() In {New Object() {"Berg", 5}, New Object() {"Adler", 5}, New Object() {"Zeller", 6}}
                Exec(cn, "insert into Personen (Name, Vorname, FFNr) values (@n, @v, @f)", "@n", p(0), "@v", "X", "@f", p(1))
            Next
            Dim f As New frmVotePerson(cn, False) With {.CompanyID = 5, .ShowMode = 3, .IDNr = 1}
            Dim lPreselected As Integer, lRows As Integer
            WithDialogs(Sub() f.ShowDialog(), Sub(d)
                                                   Dim grd As DataGridView = Field(d, "grdPersons")
                                                   lRows = grd.Rows.Count
                                                   lPreselected = CInt(grd.CurrentRow.Cells("Nr").Value)
                                                   ' Typing "ad" moves the selection to Adler, whose
                                                   ' number 2 is returned on OK.
                                                   CType(Field(d, "txtSearch"), TextBox).Text = "ad"
                                                   CType(Field(d, "btnOK"), Button).PerformClick()
                                               End Sub)
            ' Company 5 gives two rows, and IDNr 1 preselects Berg.
            Assert.Equal({2, 1}, {lRows, lPreselected})
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(2, f.IDNr)
            f.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseChooserListsTheServersCatalogsAndTestsTheConnection()
        Dim sCatalog As String = NewCatalog(IRIS)
        Dim f As New frmVoteDatabase With {.Catalog = sCatalog}
        ' Reading Handle creates the window handle before any handler is invoked on the form.
        Dim h As IntPtr = f.Handle
        ' Mono enumerates no SQL servers (NotImplementedException): the error and the hint to give the
        ' server by hand; here it is put into the list as if enumerated.
        Dim msgs As List(Of String) = WithDialogs(Sub() Invoke(f, "ReadServer"))
        Assert.Equal({"Fehler beim Lesen der SQL-Server OK", "Fehler beim Lesen der SQL-Server OK"}, msgs)
        Dim cmbServer As ComboBox = Field(f, "cmbServer"), cmbCatalog As ComboBox = Field(f, "cmbCatalog")
        ' The server is added by hand; its port is the SQL port these tests connect to.
        cmbServer.Items.Add("127.0.0.1," & SqlPort)
        ' Selecting the server fills the catalog list without any message.
        Assert.Empty(WithDialogs(Sub() cmbServer.SelectedIndex = 0))
        ' Catalogs are listed in upper case without MASTER, and the preset Catalog is selected.
        Assert.Contains(UCase(sCatalog), cmbCatalog.Items.Cast(Of String))
        Assert.DoesNotContain("MASTER", cmbCatalog.Items.Cast(Of String))
        Assert.Equal(UCase(sCatalog), cmbCatalog.SelectedItem)
        ' A successful test reports "Verbindungstest OK" and enables the OK button.
        msgs = WithDialogs(Sub() Invoke(f, "btnTest_Click", f, EventArgs.Empty))
        Assert.Equal({"Verbindungstest OK"}, msgs)
        Assert.True(CType(Field(f, "btnOk"), Button).Enabled)
        Invoke(f, "btnOK_Click", f, EventArgs.Empty)
        ' OK stores the chosen server and the upper-cased catalog in the form's properties.
        Assert.Equal({"127.0.0.1," & SqlPort, UCase(sCatalog)}, {f.Server, f.Catalog})
        f.Dispose()
    End Sub

    <Fact>
    Public Sub QuickOpenOpensOrThrowsWhenTheServerDoesNotAnswer()
        Dim cn As New SqlConnection(ConnectionString(NewCatalog(IRIS)))
        ' The second argument is the time in seconds that QuickOpen waits.
        clsSqlExtensions.QuickOpen(cn, 10)
        Assert.Equal(ConnectionState.Open, cn.State)
        cn.Close()
        ' A server that takes the connection but never answers, after a successful open.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim sSilent As String = "Data Source=127.0.0.1," & CType(l.LocalEndpoint, IPEndPoint).Port & ";Initial Catalog=x;User ID=u;Password=p;Connect Timeout=30"
        ' QuickOpen gives up after 2 seconds, well before the 30-second Connect Timeout, and
        ' xUnit's Throws requires the plain Exception type rather than a derived one.
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() clsSqlExtensions.QuickOpen(New SqlConnection(sSilent), 2))
        Assert.Equal("Server Unavailable", ex.Message)
        l.Stop()
    End Sub

    <Fact>
    Public Sub XmlStoreWritesADataSetAndReadsItBackWithItsTypes()
        ' A Guid-named temp file keeps parallel runs apart.
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "xml" & Guid.NewGuid.ToString("N") & ".xml")
        Dim x As New clsXML With {.FileName = sFile}
        Dim dt As DataTable = x.ds.Tables.Add("Dosimeter")
        dt.Columns.Add("Nr", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Datum", GetType(Date))
        dt.Rows.Add(7, "EPD", New Date(2026, 3, 5, 14, 30, 0))
        Dim sError As String = ""
        Assert.True(x.WriteDataSet(sError))
        Dim y As New clsXML With {.FileName = sFile}
        Assert.True(y.ReadDataSet(sError))
        Dim r As DataRow = y.ds.Tables("Dosimeter").Rows(0)
        ' The row comes back with its Integer, String and Date values equal, so column types
        ' survive the round trip.
        Assert.Equal(New Object() {7, "EPD", New Date(2026, 3, 5, 14, 30, 0)}, r.ItemArray)
        File.Delete(sFile)
        ' Once the file is gone, reading fails with False and an error text.
        Assert.False(y.ReadDataSet(sError))
        Assert.NotEqual("", sError)
    End Sub
End Class
