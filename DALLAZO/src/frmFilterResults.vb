Imports NormeNia
Imports EvtaRex

''' <summary>
''' Edits the results filter: the person (chosen from the persons of a company) and the range of
''' the wearing start. Filter is changed in place, and only on OK.
''' </summary>
Public Class frmFilterResults
    ''' <summary>
    ''' Lets the user edit the results filter that the caller passes in, and writes changes back
    ''' into that same object only on OK. On Load, ReadData copies the filter's wearing-start range
    ''' into the pickers. It then fills the company list with an added "all companies" row (0) and
    ''' selects the filter's company. ReadPersons loads the persons of the selected company with an
    ''' "all persons" row (0) and selects the filter's person. A user change of company reloads the
    ''' persons. OK stores the person, company, displayed name and dates.
    ''' </summary>
    Public Property Filter As clsDosiConFilter
        Get
            Return mFilter
        End Get
        Set(value As clsDosiConFilter)
            mFilter = value
        End Set
    End Property

    ''' <summary>
    ''' The passed clsDosiCon supplies the company and person tables.
    ''' </summary>
    Public Sub New(ByRef clsDC As clsDosiCon)
        InitializeComponent()
        mBRABEZA = clsDC
    End Sub

    Private Sub ReadData()
        Dim oData As DataTable
        Dim oRow As DataRow

        dtpStart.Value = mFilter.ResultStartDate
        dtpEnd.Value = mFilter.ResultEndDate

        ' CompanyID 0 lists the persons of all companies.
        oData = mBRABEZA.GetTableCompany
        ' If the company table cannot be read, ReadPersons is never called, so the person list
        ' stays empty.
        If IsNothing(oData) Then Exit Sub
        oData.Columns.Add("Display", GetType(String), "IsNull(awstCompanyNumber, '') + '   ' + IsNull(Name, '')")
        oRow = oData.NewRow
        oRow("CompanyID") = 0
        oRow("Name") = "< Alle Betriebe >"
        ' The added row has a null awstCompanyNumber, so its Display text is "   < Alle Betriebe
        ' >". Inserting at index 0 puts it first.
        oData.Rows.InsertAt(oRow, 0)
        With cmbCompany
            .DataSource = oData
            .DisplayMember = "Display"
            .ValueMember = "CompanyID"
            .SelectedValue = mFilter.CompanyID
        End With
        ReadPersons()

    End Sub

    Private Sub ReadPersons()
        Dim oData As DataTable
        Dim oRow As DataRow

        ' PersonID is what GetTableResults compares; 0 stands for all persons.
        oData = mBRABEZA.GetTableEmployee(True, CInt(cmbCompany.SelectedValue))
        If IsNothing(oData) Then Exit Sub
        oData.Columns.Add("Display", GetType(String), "Lastname + IsNull(', ' + Firstname, '')")
        oRow = oData.NewRow
        oRow("PersonID") = 0
        oRow("Lastname") = "< Alle Personen >"
        oData.Rows.InsertAt(oRow, 0)
        With cmbPerson
            .DataSource = oData
            .DisplayMember = "Display"
            .ValueMember = "PersonID"
            .SelectedValue = mFilter.EmployeeID
            ' If the filter's person is not among the persons of the selected company, the "all
            ' persons" row at index 0 is selected instead.
            If .SelectedIndex < 0 Then .SelectedIndex = 0
        End With
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If dtpEnd.Value.Date < dtpStart.Value.Date Then
            MessageBoxEx.Show("Das Ende liegt vor dem Beginn.", "Ok nicht möglich")
            Exit Sub
        End If

        With mFilter
            .EmployeeID = CInt(cmbPerson.SelectedValue)
            ' A person chosen among all companies brings their own company.
            .CompanyID = IIf(.EmployeeID > 0, CType(cmbPerson.SelectedItem, DataRowView)("CompanyID"), cmbCompany.SelectedValue)
            ' This stores the displayed text, which is the Display expression of the chosen row.
            .EmployeeName = cmbPerson.Text
            .ResultStartDate = dtpStart.Value.Date
            .ResultEndDate = dtpEnd.Value.Date
        End With

        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only on user changes and not when ReadData sets
    ''' SelectedValue, so ReadData calls ReadPersons itself.
    ''' </summary>
    Private Sub cmbCompany_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbCompany.SelectionChangeCommitted
        ReadPersons()
    End Sub

    Private mBRABEZA As NormeNia.clsDosiCon
    Private mFilter As clsDosiConFilter

    Private Sub frmFilterResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReadData()
    End Sub
End Class
