' Shows and edits one employee record on this form, pulls personal data from the IRIS person
' register, and writes some of it back to that register. When the form loads, ReadData runs, and
' ShowData copies an employeeDTO into the controls. The IRIS search fills the same controls from a
' clsPerson and sets _irisPersonNumber, which UpdateIRISData then uses to pick the Personen row to
' update. lblError works as a shared error flag: ShowData and CheckData write to it, and
' btnOK_Click refuses to save while it holds any text.
Imports System.Data.SqlClient
Imports NormeNia.DosiCon
Imports EvtaRex
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmPerson
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Data"
    ''' <summary>
    ''' A missing DTO leaves every control untouched and only reports the two keys in lblError. For
    ''' each option set, index 0 means male, yes or area A, and index 1 means any other value.
    ''' </summary>
    Private Sub ShowData(ByVal oEmployeeDTO As employeeDTO)
        If IsNothing(oEmployeeDTO) Then
            lblError.Text = "Lesefehler: EmployeeKey=" & mEmployeeKey.ToString & " CompanyKey=" & mCompanyKey.ToString
            Exit Sub
        End If
        With oEmployeeDTO.personData
            txtName.Text = .lastName
            txtVorname.Text = .firstName
            optGeschlecht.CheckedIndex = IIf(.gender = gender.male, 0, 1)
            ' Any exception from assigning the birth date is caught, so the fields below are still
            ' filled.
            Try
                dteGeboren.Value = .dateOfBirth
            Catch ex As Exception

            End Try

            txtGeburtsname.Text = .nameOfBirth
            txtGeburtsort.Text = .placeOfBirth
            cmbNation.Text = .nationalitaet1
            cmbNation2.Text = oEmployeeDTO.personData.nationalitaet2
            txtSSR.Text = .ssrNummer
            optMonitored.CheckedIndex = IIf(.currentlyMonitored, 0, 1)
            optKat.CheckedIndex = IIf(.radProtArea = radProtArea.A, 0, 1)
            ' A value is copied only when its Specified flag is set; otherwise the combo keeps
            ' whatever it already showed.
            If .jobClassificationSpecified Then cmbJob.Value = .jobClassification
            optDosimeter.CheckedIndex = IIf(.assignOnShipment, 0, 1)
        End With

        ' Without a classification in IRIS there is no context: its fields stay for the user to fill in.
        If IsNothing(oEmployeeDTO.contextData) Then Exit Sub
        With oEmployeeDTO.contextData
            optOpenNuc.CheckedIndex = IIf(.openSubstance, 0, 1)
            cmbNuc1.Text = .nuclide1
            cmbNuc2.Text = .nuclide2
            cmbNuc3.Text = .nuclide3
            optReactor.CheckedIndex = IIf(.reactor, 0, 1)
            If .radiationCodeESpecified Then cmbCodeE.Value = .radiationCodeE
            If .radiationCodeNSpecified Then cmbCodeN.Value = .radiationCodeN
            If .radiationCodeXSpecified Then cmbCodeX.Value = .radiationCodeX
        End With
    End Sub

    ''' <summary>
    ''' Writes birth name, birth place, first nationality and SSR to the Personen row whose Nr is
    ''' _irisPersonNumber. Each single quote is doubled so the text stays inside its SQL literal,
    ''' e.g. O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Sub UpdateIRISData(ByVal oPersonDTO As employeePersonDTO)
        Dim i As Long
        Dim s As String
        'Geburtsname+ort
        'nationalitaet1, SSR
        If IsNothing(cnIRIS) Then Exit Sub

        s = "update Personen set GebName = '" & Replace(oPersonDTO.nameOfBirth, "'", "''") & "', GebOrt = '" & Replace(oPersonDTO.placeOfBirth, "'", "''") _
            & "', Nation1 = '" & Replace(oPersonDTO.nationalitaet1, "'", "''") & "', SSR = '" & Replace(oPersonDTO.ssrNummer, "'", "''") _
            & "' where Nr = " & _irisPersonNumber.ToString
        i = ExecuteQuery(cnIRIS, s, "")

    End Sub

#End Region

#Region "Screen und User Actions"
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnIRISSearch_Click(sender As Object, e As EventArgs) Handles btnIRISSearch.Click
        Dim lCompanyKey As Long
        Dim s As String
        Dim frm As frmVotePerson
        Dim oP As clsPerson

        ' The dialog is created before the Try, so the Finally can dispose it on every exit path.
        frm = New frmVotePerson(cnIRIS, False)
        Try
            ' A company must be selected, because the IRIS company ID is derived from it in two
            ' steps: from the company key to the company number, then from that number to the IRIS
            ' ID.
            If IsNothing(cmbCompany.SelectedRow) Then
                MessageBoxEx.Show("Bitte wählen Sie einen Betrieb.", "Suche nicht möglich")
                Exit Sub
            End If
            With frm
                lCompanyKey = cmbCompany.SelectedRow.Cells("CompanyKey").Value
                .CompanyID = _dosimeterConnection.GetIRISID2CompanyNumber(cnIRIS, _dosimeterConnection.GetCompanyNumber(lCompanyKey))
                .ShowMode = 3
                .StartPosition = FormStartPosition.CenterParent
                ' A cancelled dialog, or an IDNr below 1, ends the search without changing any
                ' fields.
                If .ShowDialog = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                If .IDNr < 1 Then Exit Sub
            End With

            oP = New clsPerson
            _irisPersonNumber = frm.IDNr
            oP.ReadData(cnIRIS, _irisPersonNumber)
            ' An ENr of 0 means the person has no monitoring classification, so the fields are not
            ' filled.
            If oP.ENr = 0 Then
                s = "Zur gewählten Person fehlt die" & vbCrLf & "Einstufung zur Überwachung !"
                MessageBoxEx.Show(s, "Neu anlegen nicht möglich")
                Exit Sub
            End If
            With oP
                ' The record's own RecNr replaces the number chosen in the dialog.
                _irisPersonNumber = .RecNr
                lblIRISID.Text = .RecNr.ToString
                txtName.Text = .Name
                txtVorname.Text = .Vorname
                txtGeburtsname.Text = .GebName
                txtGeburtsort.Text = .GebOrt
                optGeschlecht.CheckedIndex = IIf(.Male, 0, 1)
                Try
                    dteGeboren.Value = .GebDatum
                Catch ex As Exception

                End Try

                cmbNation.Text = .Nation1
                txtSSR.Text = .SSR
            End With

        Finally
            ' This also runs for each early Exit Sub inside the Try.
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' CheckData reports problems only through lblError. For an existing record, a changed company
    ''' turns the edit into a new save: with old company number "100" and "200" selected, bNew
    ''' becomes True and SaveDataNew runs.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim sCompanyNumber As String

        CheckData()
        If Len(lblError.Text) > 0 Then Exit Sub

        sCompanyNumber = cmbCompany.SelectedRow.Cells("awstCompanyNumber").Value

        If Not bNew And sCompanyNumber <> sCompanyNumberOld Then
            bNew = True
        End If

        If bNew Then
            SaveDataNew()
        Else
            SaveDataEdit()
        End If

    End Sub

    Private Sub cmbCompany_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles cmbCompany.InitializeLayout
        Dim b As UltraGridBand

        b = e.Layout.Bands.Item(0)
        b.ColHeadersVisible = False
        b.Columns("CompanyID").Hidden = True
        b.Columns("CompanyKey").Hidden = True
        b.Columns("Name").SortIndicator = SortIndicator.Ascending

    End Sub

    Private Sub Combo_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) _
        Handles cmbJob.InitializeLayout, cmbCodeE.InitializeLayout, cmbCodeN.InitializeLayout, cmbCodeX.InitializeLayout _
        , cmbNuc1.InitializeLayout, cmbNuc3.InitializeLayout, cmbNuc2.InitializeLayout _
        , cmbNation.InitializeLayout
        ' The handler is shared by several combos, and the sender's Name decides the dropdown
        ' width.
        Dim oCombo As UltraCombo = sender
        Dim b As UltraGridBand

        With oCombo
            Select Case .Name
                Case "cmbCodeE", "cmbCodeX"
                    .DropDownWidth = 220
                Case "cmbCodeN"
                    .DropDownWidth = 300
                Case "cmbJob"
                    .DropDownWidth = 800
                Case "cmbNation"
                    .DropDownWidth = 300
                Case "cmbNuc1", "cmbNuc2", "cmbNuc3"
                    .DropDownWidth = -1
                Case "cmbReason"
                    .DropDownWidth = 250
            End Select
        End With
        b = e.Layout.Bands.Item(0)
        b.ColHeadersVisible = False
        b.Columns("Nr").Hidden = True
        ' The three nuclide combos keep their Name column width; every other combo stretches that
        ' column to the combo's own width.
        If Not oCombo.Name.StartsWith("cmbNuc") Then b.Columns("Name").Width = oCombo.Width
        b.Columns("Name").SortIndicator = SortIndicator.Ascending

    End Sub
#End Region

#Region "Form"
    Private Sub frmPerson_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label is cleared before reading because btnOK_Click treats any leftover text as a
        ' failed check.
        lblError.Text = ""
        ReadData()
    End Sub
#End Region

End Class
