Imports NormeNia.DosiCon
Imports EvtaRex
Imports EvtaRex.Basics
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmPerson
  Inherits Form


  ''' <summary>
  ''' Copies the monitoring context field by field. oTo is ByRef, so when it is Nothing a new object
  ''' is created and handed back to the caller. ReadData passes dto.contextData here, and because VB
  ''' copies a ByRef property argument back after the call, the new object ends up in that property.
  ''' </summary>
  Private Sub CopyContextData(ByVal oFrom As employeeContextDTO, ByRef oTo As employeeContextDTO)

    If IsNothing(oTo) Then
      oTo = New employeeContextDTO
    End If

    oTo.monitoringReason = oFrom.monitoringReason

    ' Each Specified flag is copied before its value. A value is copied only when its flag is set,
    ' so an unset code keeps whatever oTo already held, or the default on a new object.
    oTo.radiationCodeESpecified = oFrom.radiationCodeESpecified
    If oTo.radiationCodeESpecified Then
      oTo.radiationCodeE = oFrom.radiationCodeE
    End If

    oTo.radiationCodeNSpecified = oFrom.radiationCodeNSpecified
    If oTo.radiationCodeNSpecified Then
      oTo.radiationCodeN = oFrom.radiationCodeN
    End If

    oTo.radiationCodeXSpecified = oFrom.radiationCodeXSpecified
    If oTo.radiationCodeXSpecified Then
      oTo.radiationCodeX = oFrom.radiationCodeX
    End If

    oTo.reactor = oFrom.reactor
    oTo.openSubstance = oFrom.openSubstance

    oTo.nuclide1 = oFrom.nuclide1
    oTo.nuclide2 = oFrom.nuclide2
    oTo.nuclide3 = oFrom.nuclide3

  End Sub


  ''' <summary>
  ''' Loads a lookup table into a combo. sENum is the table name and is joined into the query
  ''' unquoted, so callers pass fixed table names. The query supplies the Nr and Name columns that
  ''' Combo_InitializeLayout expects.
  ''' </summary>
  Private Sub FillCombo(ByRef oCmb As UltraCombo, sENum As String)
    Dim sSql As String
    Dim dt As DataTable

    sSql = "select Nr, Name from dbo." & sENum & " order by Name"

    dt = New DataTable
    dt = FillTable(_dosimeterConnection.Conn, sSql)

    ' Adds a blank entry whose Nr is -1. This is the "nothing chosen" value: the save methods turn
    ' -1 into Specified = False, and an empty Text into a Nothing nuclide.
    dt.Rows.Add(-1, "")

    With oCmb
      .DataSource = dt
      .DisplayMember = "Name"
      .ValueMember = "Nr"
      ' The combo starts on the blank entry, so a new person has no code selected until ShowData
      ' or the user sets one.
      .Value = -1
    End With

  End Sub

  ''' <summary>
  ''' Works like FillCombo, but also loads a Text column. A Text that is NULL or empty is replaced
  ''' by a fixed notice. The notice holds no single quote, so it fits the SQL literal as it stands.
  ''' The blank row added below has no Text value.
  ''' </summary>
  Private Sub FillComboWithText(ByRef oCmb As UltraCombo, sENum As String)
    Dim sSql As String
    Dim dt As DataTable
    Dim sText As String = "DosiCon liefert keine Info zum Code. Rückfragen bitte an BRABEZA."

    sSql = "select Nr, Name, case " &
      "when Text is null then '" & sText & "' " &
      "when Text='' then '" & sText & "' " &
      "else Text " &
      "end as Text from dbo." & sENum & " order by Name"


    dt = New DataTable
    dt = FillTable(_dosimeterConnection.Conn, sSql)

    dt.Rows.Add(-1, "")

    With oCmb
      .DataSource = dt
      .DisplayMember = "Name"
      .ValueMember = "Nr"
      .Value = -1
    End With

  End Sub

  ''' <summary>
  ''' The connection object is kept for every later lookup and service call. bNew starts True, but
  ''' ReadData sets it again from mEmployeeKey.
  ''' </summary>
  Public Sub New(ByRef clsDC As NormeNia.clsDosiCon)

    bNew = True
    InitializeComponent()
    _dosimeterConnection = clsDC
  End Sub

  ''' <summary>
  ''' Runs on Load. It fills the company list and every lookup combo first, so that ShowData can
  ''' then select values in them. The data comes from IRIS when cnIRIS is set, otherwise from the
  ''' DosiCon record of an existing person.
  ''' </summary>
  Private Sub ReadData()
    Dim dto As employeeDTO
    Dim dtoBRABEZA As employeeDTO

    sCompanyNumberOld = ""

    dto = New employeeDTO
    dtoBRABEZA = New employeeDTO

    lblIRISID.Text = ""
    If _irisPersonNumber > 0 Then
      lblIRISID.Text = _irisPersonNumber.ToString
    End If

    btnIRISSearch.Enabled = Not cnIRIS Is Nothing

    'Firmenkürzel
    With cmbCompany
      .DataSource = _dosimeterConnection.GetTableCompany
      .DisplayMember = "Name"
      .ValueMember = "CompanyID"
    End With

    With cmbCompany
      Dim roCurr As UltraGridRow

      'legt Nr als Value für die Combo fest
      Dim lNr As Int64 = -1
      Dim rowEnum As RowEnumerator = .Rows.GetEnumerator
      While rowEnum.MoveNext
        roCurr = rowEnum.Current
        ' Cell 1 of each company row is compared with mCompanyKey. On a match, cell 0 becomes the
        ' combo value and cell 2 is remembered for the company-change check in btnOK_Click. If no
        ' row matches, sCompanyNumberOld stays empty.
        If roCurr.Cells.Item(1).Value = mCompanyKey Then
          .Value = roCurr.Cells.Item(0).Value
          sCompanyNumberOld = roCurr.Cells.Item(2).Value
          Exit While
        End If
      End While
    End With

    FillComboWithText(cmbNation, "eCitizenship")
    FillComboWithText(cmbNation2, "eCitizenship")

    FillComboWithText(cmbJob, "eJobClassification2")

    FillComboWithText(cmbCodeE, "eRadiationCodeE")
    FillComboWithText(cmbCodeN, "eRadiationCodeN")
    FillComboWithText(cmbCodeX, "eRadiationCodeX")

    FillCombo(cmbNuc1, "eNuclideCode")
    FillCombo(cmbNuc2, "eNuclideCode")
    FillCombo(cmbNuc3, "eNuclideCode")

    ' An employee key of 0 marks a new person.
    bNew = (mEmployeeKey = 0)

    If Not cnIRIS Is Nothing Then

      ' Both records are read: the DosiCon record by employee and company key, and the IRIS
      ' classification by the IRIS person number. The IRIS record is the one shown.
      dtoBRABEZA = _dosimeterConnection.ReadEmployeeDTO(mEmployeeKey, mCompanyKey)

      dto = _dosimeterConnection.GetIRISEinstufung(cnIRIS, _irisPersonNumber)

      ' DosiCon values fill in only when IRIS returned a person without context and the DosiCon
      ' record has a context. In that case the job classification, the radiation protection area
      ' and the whole context come from DosiCon, while names and birth data stay from IRIS.
      If Not IsNothing(dto) AndAlso IsNothing(dto.contextData) Then
        If Not IsNothing(dtoBRABEZA) AndAlso Not IsNothing(dtoBRABEZA.contextData) Then
          dto.personData.jobClassificationSpecified = dtoBRABEZA.personData.jobClassificationSpecified
          If dto.personData.jobClassificationSpecified Then
            dto.personData.jobClassification = dtoBRABEZA.personData.jobClassification
          End If

          dto.personData.radProtAreaSpecified = dtoBRABEZA.personData.radProtAreaSpecified
          If dto.personData.radProtAreaSpecified Then
            dto.personData.radProtArea = dtoBRABEZA.personData.radProtArea
          End If

          CopyContextData(dtoBRABEZA.contextData, dto.contextData)

        End If
      End If

      ShowData(dto)

    Else

      ' A new person without IRIS shows nothing, so the controls keep their defaults and the
      ' combos their blank entries.
      If bNew = False Then
        dto = _dosimeterConnection.ReadEmployeeDTO(mEmployeeKey, mCompanyKey)
        ShowData(dto)
      End If

    End If
  End Sub


  ''' <summary>
  ''' Builds a complete employeeDTO from the controls and sends it to updateSingleEmployeeData. On
  ''' success it stores the returned number and key, writes the birth and SSR fields to IRIS, and
  ''' closes the dialog with OK.
  ''' </summary>
  Private Sub SaveDataEdit()
    Dim bOK As Boolean
    Dim sText As String
    Dim dtoBRABEZA As employeeDTO

    Dim sNuc As String

    bOK = True
    dtoBRABEZA = New employeeDTO
    lblError.Text = ""


    Dim comp As New companyIdentifier With {
              .awstCompanyNumber = cmbCompany.SelectedRow.Cells.Item("awstCompanyNumber").Value,
              .companyKey = cmbCompany.SelectedRow.Cells.Item("CompanyKey").Value
            }

    Dim per As New employeePersonDTO With {
              .assignOnShipment = IIf(optDosimeter.CheckedIndex = 0, True, False),
              .awstPersonId = Nothing
            }

    ' The stored record is read again only to carry its awstPersonId into the update.
    dtoBRABEZA = _dosimeterConnection.ReadEmployeeDTO(mEmployeeKey, mCompanyKey)

    With per

      .assignOnShipment = IIf(optDosimeter.CheckedIndex = 0, True, False)
      .awstPersonId = dtoBRABEZA.personData.awstPersonId

      .currentlyMonitored = IIf(optMonitored.CheckedIndex = 0, True, False)
      .dateOfBirth = dteGeboren.Value
      .dateOfBirthSpecified = True
      ' Apostrophes in typed text become an acute accent, so the saved names contain no single
      ' quote.
      .firstName = Replace(Trim(txtVorname.Text), "'", "´")
      .gender = IIf(optGeschlecht.CheckedIndex = 0, gender.male, gender.female)
      .genderSpecified = True
      .jobClassification = cmbJob.Value
      .jobClassificationSpecified = True
      .lastName = Replace(Trim(txtName.Text), "'", "´")
      .nameOfBirth = Replace(Trim(txtGeburtsname.Text), "'", "´")
      .placeOfBirth = Replace(Trim(txtGeburtsort.Text), "'", "´")
      ' Nationality is sent as the displayed text, not the combo's Nr value.
      .nationalitaet1 = cmbNation.Text
      .ssrNummer = Replace(Trim(txtSSR.Text), "'", "´")
      .radProtArea = IIf(optKat.CheckedIndex = 0, radProtArea.A, radProtArea.B)
      .radProtAreaSpecified = True

    End With

    Dim id As New employeeIdentifier() With {
              .awstEmployeeNumber = _maNumber,
              .employeeKey = mEmployeeKey
            }

    ' The monitoring reason is always RAD_PROT. Each nuclide stays Nothing unless its combo shows
    ' text, so choosing the blank entry sends no nuclide.
    Dim con As New employeeContextDTO() With {
              .monitoringReason = monitoringReason.RAD_PROT,
              .openSubstance = IIf(optOpenNuc.CheckedIndex = 0, True, False),
              .nuclide1 = Nothing
            }

    sNuc = cmbNuc1.Text
    If Len(sNuc) > 0 Then
      con.nuclide1 = sNuc
    End If

    con.nuclide2 = Nothing
    sNuc = cmbNuc2.Text
    If Len(sNuc) > 0 Then
      con.nuclide2 = sNuc
    End If

    con.nuclide3 = Nothing
    sNuc = cmbNuc3.Text
    If Len(sNuc) > 0 Then
      con.nuclide3 = sNuc
    End If

    con.reactor = IIf(optReactor.CheckedIndex = 0, True, False)

    ' A code is marked specified only when something other than the blank -1 entry is selected.
    ' For example, cmbCodeE at -1 gives radiationCodeESpecified = False and leaves radiationCodeE
    ' unset.
    con.radiationCodeESpecified = IIf(cmbCodeE.Value = -1, False, True)
    If con.radiationCodeESpecified Then
      con.radiationCodeE = cmbCodeE.Value
    End If

    con.radiationCodeNSpecified = IIf(cmbCodeN.Value = -1, False, True)
    If con.radiationCodeNSpecified Then
      con.radiationCodeN = cmbCodeN.Value
    End If

    con.radiationCodeXSpecified = IIf(cmbCodeX.Value = -1, False, True)
    If con.radiationCodeXSpecified Then
      con.radiationCodeX = cmbCodeX.Value
    End If

    Dim dto As New employeeDTO() With {
              .companyId = comp,
              .contextData = con,
              .employeeId = id,
              .personData = per,
              .lastModified = Now
           }

    Dim dtoR As New employeeUpdateResponse

    ' Service exceptions are written to lblError, so the dialog stays open for a retry.
    Try
      sText = ""
      dtoR = _dosimeterConnection.Client.updateSingleEmployeeData(dto)
      If dtoR.result = responseResult.success Then
        _maNumber = dtoR.employeeId.awstEmployeeNumber
        mEmployeeKey = dtoR.employeeId.employeeKey
        sText = "Geänderte Mitarbeit: " & _maNumber
        MessageBoxEx.Show(sText, "Personaldaten übertragen")

        UpdateIRISData(per)

      Else
        bOK = False
        ' Message codes are joined with spaces, and a DUPLICATE_EMPLOYEE code discards the text
        ' gathered before it. For example, codes X, DUPLICATE_EMPLOYEE, Y give "DUPLICATE_EMPLOYEE
        ' Y".
        If Not IsNothing(dtoR.responseEntryList) Then
          For Each resp As employeeResponseMessage In dtoR.responseEntryList
            If resp.messageCode = EmployeeResponseMessageCode.DUPLICATE_EMPLOYEE Then
              sText = resp.messageCode.ToString
            Else
              sText = sText & " " & resp.messageCode.ToString
            End If
          Next
        End If
        lblError.Text = "Fehler: " & sText

      End If

    Catch ex As Exception
      bOK = False
      lblError.Text = "Fehler: " & ex.Message
    End Try

    If bOK Then
      ' Setting DialogResult closes the modal dialog, and this happens only when the update
      ' succeeded.
      DialogResult = DialogResult.OK
    End If
  End Sub

  ''' <summary>
  ''' Sends the form data to createSingleEmployee using the create types. On success it links the
  ''' new DosiCon number to the IRIS person in P2MS and updates the IRIS person fields.
  ''' </summary>
  Private Sub SaveDataNew()
    Dim bOK As Boolean


    Dim sText As String
    Dim lCompanyID As Int64
    Dim sNuc As String

    Dim dtoR As employeeCreateResponse

    bOK = True
    lblError.Text = ""

    Dim comp As New companyIdentifier With {
              .awstCompanyNumber = cmbCompany.SelectedRow.Cells.Item("awstCompanyNumber").Value,
              .companyKey = cmbCompany.SelectedRow.Cells.Item("CompanyKey").Value
            }

    Dim per As New employeePersonCreateDTO

    With per

      .lastName = Replace(Trim(txtName.Text), "'", "´")
      .firstName = Replace(Trim(txtVorname.Text), "'", "´")
      .gender = IIf(optGeschlecht.CheckedIndex = 0, gender.male, gender.female)
      .genderSpecified = True
      .dateOfBirth = dteGeboren.Value
      .nameOfBirth = Replace(Trim(txtGeburtsname.Text), "'", "´")
      .placeOfBirth = Replace(Trim(txtGeburtsort.Text), "'", "´")
      .currentlyMonitored = IIf(optMonitored.CheckedIndex = 0, True, False)
      .jobClassification = cmbJob.Value
      .assignOnShipment = IIf(optDosimeter.CheckedIndex = 0, True, False)
      .nationalitaet1 = cmbNation.Text
      .ssrNummer = Replace(Trim(txtSSR.Text), "'", "´")
      .radProtArea = IIf(optKat.CheckedIndex = 0, radProtArea.A, radProtArea.B)
      .radProtAreaSpecified = True

    End With

    Dim con As New employeeContextDTO() With {
                  .monitoringReason = monitoringReason.RAD_PROT,
                  .openSubstance = IIf(optOpenNuc.CheckedIndex = 0, True, False),
                  .nuclide1 = Nothing
                }


    sNuc = cmbNuc1.Text
    If Len(sNuc) > 0 Then
      con.nuclide1 = sNuc
    End If

    con.nuclide2 = Nothing
    sNuc = cmbNuc2.Text
    If Len(sNuc) > 0 Then
      con.nuclide2 = sNuc
    End If

    con.nuclide3 = Nothing
    sNuc = cmbNuc3.Text
    If Len(sNuc) > 0 Then
      con.nuclide3 = sNuc
    End If

    con.reactor = IIf(optReactor.CheckedIndex = 0, True, False)

    con.radiationCodeESpecified = IIf(cmbCodeE.Value = -1, False, True)
    If con.radiationCodeESpecified Then
      con.radiationCodeE = cmbCodeE.Value
    End If

    con.radiationCodeNSpecified = IIf(cmbCodeN.Value = -1, False, True)
    If con.radiationCodeNSpecified Then
      con.radiationCodeN = cmbCodeN.Value
    End If

    con.radiationCodeXSpecified = IIf(cmbCodeX.Value = -1, False, True)
    If con.radiationCodeXSpecified Then
      con.radiationCodeX = cmbCodeX.Value
    End If


    Dim dto As New employeeCreateDTO() With {
              .companyId = comp,
              .contextData = con,
              .personData = per
           }

    dtoR = New employeeCreateResponse
    Try
      sText = ""
      dtoR = _dosimeterConnection.Client.createSingleEmployee(dto)

      If dtoR.result = responseResult.success Then
        _maNumber = dtoR.employeeId.awstEmployeeNumber
        If Len(Trim(_maNumber)) < 3 Then
          bOK = False
          sText = "Von DosiCon wurde keine Mitarbeitsnummer übermittelt !"
          MessageBoxEx.Show(sText, "Upload misslungen")
          Exit Sub
        End If

        mEmployeeKey = dtoR.employeeId.employeeKey

        sText = "Neue Mitarbeit: " & _maNumber
        MessageBoxEx.Show(sText, "Personaldaten übertragen")

        ' The IRIS link is written only when an IRIS connection exists and is open. Otherwise the
        ' save ends after the DosiCon create.
        If Not IsNothing(cnIRIS) Then
          If cnIRIS.State = ConnectionState.Open Then

            lCompanyID = cmbCompany.SelectedRow.Cells.Item("CompanyID").Value

            sText = "select Nr from MSNummer where DosiConID = " & lCompanyID.ToString
            ' The IRIS company number is looked up by the DosiCon company ID of the selected row.
            _irisBNumber = ExecuteScalar(cnIRIS, sText, False)

            _irisMaNumber = Mid(_maNumber, 3)

            ' Looks for an existing link for this person, IRIS company and number. The number has
            ' its quotes doubled here because it comes from the service, not from the form.
            sText = "select Nr from P2MS where PNr = " & _irisPersonNumber.ToString & " and BNr = " & _irisBNumber.ToString & " and Nummer = '" & Replace(_irisMaNumber, "'", "''") & "'"
            Dim dr As System.Data.DataRow = GetDataRow(cnIRIS, sText)
            'Ist die MANr bekannt?

            If IsNothing(dr) Then
              sText = "insert into P2MS (PNr, BNr, Nummer, Name, Vorname, DosiConEmployeeKey) values (" & _irisPersonNumber.ToString & "," & _irisBNumber.ToString & ",'" & Replace(_irisMaNumber, "'", "''") & "','" & Microsoft.VisualBasic.Left(per.lastName, 25) & "','" & Microsoft.VisualBasic.Left(per.firstName, 25) & "'," & mEmployeeKey.ToString & ")"
            Else
              sText = "update P2MS set DosiConUpdated = 1, DosiConEmployeeKey = " & mEmployeeKey.ToString & ", Name = '" & Microsoft.VisualBasic.Left(per.lastName, 25) & "', Vorname = '" & Microsoft.VisualBasic.Left(per.firstName, 25) & "' where Nr = " & CNull2Int64(dr.Item("Nr")).ToString
            End If

            ExecuteScalar(cnIRIS, sText, False)

            ' Only the four fields that UpdateIRISData writes are copied into a person DTO for it.
            Dim oPer As New employeePersonDTO With {
                      .nameOfBirth = per.nameOfBirth,
                      .placeOfBirth = per.placeOfBirth,
                      .nationalitaet1 = per.nationalitaet1,
                      .ssrNummer = per.ssrNummer
                    }

            UpdateIRISData(oPer)


          End If
        End If


      Else
        bOK = False
        If Not IsNothing(dtoR.responseEntryList) Then
          For Each resp As employeeResponseMessage In dtoR.responseEntryList
            ' For a duplicate, the numbers of the matching employees follow the code. For example,
            ' duplicates AB1 and AB2 give "DUPLICATE_EMPLOYEE AB1 AB2".
            If resp.messageCode = EmployeeResponseMessageCode.DUPLICATE_EMPLOYEE Then
              sText = resp.messageCode.ToString
              If Not IsNothing(dtoR.duplicateEmployeeList) Then
                For Each did As employeeIdentifier In dtoR.duplicateEmployeeList
                  sText = sText & " " & did.awstEmployeeNumber
                Next
              End If
            Else
              sText = sText & " " & resp.messageCode.ToString
            End If
          Next
        End If
        lblError.Text = "Fehler: " & sText

      End If

    Catch ex As Exception
      bOK = False
      lblError.Text = "Fehler: " & ex.Message
    End Try

    If bOK Then
      DialogResult = DialogResult.OK
    End If
  End Sub


End Class
