' Lets the user pick a company from a drop-down grid and hands its key back to the caller. The
' constructor stores a clsDosiCon instance, and the Load handler uses it through ReadData to bind
' the company table. InitializeLayout hides the column headers and several columns, and marks Name
' as sorted ascending. Selecting a row shows that row's awstCompanyNumber in lblBN. OK copies the
' row's CompanyKey into CompanyKey and closes with OK, while Close closes with Cancel.
Imports NormeNia
Imports EvtaRex

Public Class frmVoteCompany
    Public Property CompanyKey As Long
        Get
            Return mCompanyKey
        End Get
        Set(value As Long)

            mCompanyKey = value
        End Set
    End Property

    ''' <summary>
    ''' The instance is only stored here and is queried later in ReadData, so it must be able to
    ''' supply the company table by the time the form loads.
    ''' </summary>
    Public Sub New(ByRef clsDC As clsDosiCon)
        InitializeComponent()
        mBRABEZA = clsDC
    End Sub


    Private Sub ReadData()
        lblBN.Text = ""

        With cmbCompany
            .DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            .DataSource = mBRABEZA.GetTableCompany
            .DisplayMember = "Name"
            .ValueMember = "CompanyID"


        End With

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' With no row selected, the message is shown and DialogResult stays unset, so the dialog
        ' remains open and CompanyKey keeps its earlier value.
        If IsNothing(cmbCompany.SelectedRow) Then
            MessageBoxEx.Show("Bitte wählen Sie einen Betrieb.", "Ok nicht möglich")
            Exit Sub
        End If

        ' The returned key is read from the row's CompanyKey cell, not from the ValueMember
        ' column, which is CompanyID.
        mCompanyKey = cmbCompany.SelectedRow.Cells("CompanyKey").Value
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmbCompany_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbCompany.InitializeLayout
        With e.Layout.Bands(0)
            .ColHeadersVisible = False
            .Columns("CompanyID").Hidden = True
            .Columns("CompanyKey").Hidden = True
            .Columns("Name").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            .Columns("Aktive").Hidden = True
            .Columns("CompanyActive").Hidden = True
            .Columns("Category").Hidden = True
            .Columns("PhoneNumber").Hidden = True
            .Columns("FaxNumber").Hidden = True

        End With
    End Sub

    Private Sub cmbCompany_ValueChanged(sender As Object, e As EventArgs) Handles cmbCompany.ValueChanged
        lblBN.Text = ""
        ' The label is cleared first, so a value that matches no row leaves it empty instead of
        ' showing the previous company's number.
        If Not IsNothing(cmbCompany.SelectedRow) Then
            lblBN.Text = cmbCompany.SelectedRow.Cells("awstCompanyNumber").Value.ToString
        End If
    End Sub

    Private mBRABEZA As NormeNia.clsDosiCon
    Private mCompanyKey As Long

    Private Sub frmVoteCompany_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReadData()
    End Sub
End Class
