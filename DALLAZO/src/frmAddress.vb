Imports System.Data.SqlClient
Imports NormeNia
Imports NormeNia.DosiCon
Imports EvtaRex

''' <summary>
''' Edits one address of a company and sends it to the service as the company's main address. The
''' local copy is renewed by the caller, which downloads the companies again after OK.
''' </summary>
Public Class frmAddress
    ''' <summary>
    ''' Lets the user edit one company address and save it through the service. The caller sets the
    ''' five properties before ShowDialog, because the Load handler runs ReadData, which reads the
    ''' backing fields at that point. ReadData fills the country list and selects CountryID. It then
    ''' reads one row that joins the address type to the stored address and copies its fields into
    ''' the text boxes. btnOK_Click builds a company identifier from CompanyKey and CompanyNumber
    ''' and an address DTO from the trimmed boxes and the chosen country. It then calls
    ''' updateCompanyMainAddress and closes with OK only when the reply is SUCCESS.
    ''' </summary>
    Public Property AddressID As Integer
        Get
            Return mAddressID
        End Get
        Set(value As Integer)
            mAddressID = value
        End Set
    End Property

    Public Property AddressType As Integer
        Get
            Return mAddressType
        End Get
        Set(value As Integer)
            mAddressType = value
        End Set
    End Property

    Public Property CompanyKey As Integer
        Get
            Return mCompanyKey
        End Get
        Set(value As Integer)
            mCompanyKey = value
        End Set
    End Property

    Public Property CompanyNumber As String
        Get
            Return mCompanyNumber
        End Get
        Set(value As String)
            mCompanyNumber = value
        End Set
    End Property

    Public Property CountryID As Integer
        Get
            Return mCountryID
        End Get
        Set(value As Integer)
            mCountryID = value
        End Set
    End Property

    ''' <summary>
    ''' The passed clsDosiCon supplies the database connection that ReadData reads from and the
    ''' service client that btnOK_Click sends through.
    ''' </summary>
    Public Sub New(ByRef clsDC As clsDosiCon)
        InitializeComponent()
        mBRABEZA = clsDC
    End Sub

    Private Sub ReadData()
        Dim oData As New DataTable
        Dim oAdapter As SqlDataAdapter

        With cmbCountry
            ' The text shows "Name - Text", or just Name when Text is null, because ' - ' + NULL
            ' yields NULL and IsNull then substitutes ''. For example, Name "A" and Text "B" give
            ' "A - B".
            .DataSource = FillTable(mBRABEZA.Conn, "select Nr, Name + IsNull(' - ' + Text, '') as Text from dbo.eCountry order by Name")
            .DisplayMember = "Text"
            .ValueMember = "Nr"
            ' SelectedValue is set only after ValueMember, so CountryID is matched against Nr.
            .SelectedValue = mCountryID
        End With

        ' One row for the address type, with the address fields empty while the company has no
        ' address of this type (AddressID 0).
        oAdapter = New SqlDataAdapter("select IsNull(T.Text, T.Name) as TypeName, A.* from dbo.eAddressType T " &
                                      "left join dbo.CompanyAddressDTO A on A.ID = @ID where T.Nr = @AddressType", mBRABEZA.Conn)
        ' The IDs travel as parameters, not as part of the SQL text.
        oAdapter.SelectCommand.Parameters.AddWithValue("@ID", mAddressID)
        oAdapter.SelectCommand.Parameters.AddWithValue("@AddressType", mAddressType)
        oAdapter.Fill(oData)
        oAdapter.Dispose()

        lblCompany.Text = mCompanyNumber
        ' When the type Nr matches no eAddressType row, only the company number is shown. The
        ' boxes keep their designer contents, and OK still sends them.
        If oData.Rows.Count < 1 Then Exit Sub

        With oData.Rows(0)
            ' TypeName is the type's Text, or its Name when Text is null.
            lblType.Text = CNull2Str(.Item("TypeName"))
            txtNameLine1.Text = CNull2Str(.Item("NameLine1"))
            txtNameLine2.Text = CNull2Str(.Item("NameLine2"))
            txtNameLine3.Text = CNull2Str(.Item("NameLine3"))
            txtAdditionalLine.Text = CNull2Str(.Item("AdditionalLine"))
            txtStreet.Text = CNull2Str(.Item("Street"))
            txtHouseNumber.Text = CNull2Str(.Item("HouseNumber"))
            txtPOBox.Text = CNull2Str(.Item("POBox"))
            txtPostalCode.Text = CNull2Str(.Item("PostalCode"))
            txtCity.Text = CNull2Str(.Item("City"))
        End With

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim sMsg As String
        Dim oCompany As New companyIdentifier
        Dim oAddress As New companyAddressDTO
        Dim oReply As companyAddressUpdateResponse

        ' Both values come from the properties the caller set, not from the row read in ReadData.
        oCompany.companyKey = mCompanyKey
        oCompany.awstCompanyNumber = mCompanyNumber
        With oAddress
            .addressType = mAddressType
            ' Trim drops leading and trailing spaces, so "  Main St " is sent as "Main St". An
            ' empty box is sent as an empty string.
            .nameLine1 = Trim(txtNameLine1.Text)
            .nameLine2 = Trim(txtNameLine2.Text)
            .nameLine3 = Trim(txtNameLine3.Text)
            .additionalLine = Trim(txtAdditionalLine.Text)
            .street = Trim(txtStreet.Text)
            .houseNumber = Trim(txtHouseNumber.Text)
            .pobox = Trim(txtPOBox.Text)
            .postalCode = Trim(txtPostalCode.Text)
            .city = Trim(txtCity.Text)
            ' With no country selected, SelectedValue is Nothing and CInt(Nothing) gives 0.
            .country = CInt(cmbCountry.SelectedValue)
        End With

        ' On a failure or a refusal no DialogResult is set, so the dialog stays open.
        Try
            ' Any exception from the service call, for example a connection failure, is shown by
            ' its message only.
            oReply = mBRABEZA.Client.updateCompanyMainAddress(oCompany, oAddress)
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "Adresse speichern")
            Exit Sub
        End Try

        ' The list may be Nothing. Otherwise each entry adds one line, so two entries give the
        ' header, a blank line, then "- " plus each messageCode.
        If oReply.result <> responseResult.SUCCESS Then
            sMsg = "DosiCon hat die Änderung verweigert."
            If Not IsNothing(oReply.responseEntryList) Then
                sMsg = sMsg & vbNewLine
                For Each oEntry As addressResponseMessage In oReply.responseEntryList
                    sMsg = sMsg & vbNewLine & "- " & oEntry.messageCode.ToString
                Next
            End If
            MessageBoxEx.Show(sMsg, "Adresse speichern")
            Exit Sub
        End If

        ' Setting DialogResult closes the modal dialog. This is the only path that returns OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' These fields are filled through the properties before Load and are read by both ReadData and
    ''' btnOK_Click.
    ''' </summary>
    Private mBRABEZA As NormeNia.clsDosiCon
    Private mAddressID As Integer
    Private mAddressType As Integer
    Private mCompanyKey As Integer
    Private mCompanyNumber As String
    Private mCountryID As Integer

    Private Sub frmAddress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReadData()
    End Sub
End Class
