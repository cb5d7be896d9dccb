Imports NormeNia
Imports NormeNia.DosiCon
Imports EvtaRex

''' <summary>
''' Assigns an available dosimeter to an employee of its company. The assignment is written only
''' locally; UploadAssigned sends it to the service.
''' </summary>
Public Class frmAssign
    ''' <summary>
    ''' Edits the assignment of one dosimeter to a monitored person of the dosimeter's company and
    ''' stores it locally. The caller sets CompanyID and DosimeterID before ShowDialog. On Load,
    ''' ReadData fills the person, function and radiation code N lists. It then takes the stored
    ''' local assignmentDTO for the dosimeter, or builds a new one from the downloaded available
    ''' dosimeter, and shows its values. mAssignment is shared between ReadData and btnOK_Click. OK
    ''' checks the input, copies the controls into that same object and writes it with
    ''' WriteAssignmentDTO. When no dosimeter data exists, OK is disabled.
    ''' </summary>
    Public Property CompanyID As Long
        Get
            Return mCompanyID
        End Get
        Set(value As Long)
            mCompanyID = value
        End Set
    End Property

    Public Property DosimeterID As Long
        Get
            Return mDosimeterID
        End Get
        Set(value As Long)
            mDosimeterID = value
        End Set
    End Property

    ''' <summary>
    ''' The passed clsDosiCon provides the connection, the lookups and the local write used by this
    ''' form.
    ''' </summary>
    Public Sub New(ByRef clsDC As clsDosiCon)
        InitializeComponent()
        mBRABEZA = clsDC
    End Sub

    Private Sub ReadData()
        Dim oData As DataTable
        Dim oDosi As availableDosimeterDTO

        ' Only monitored employees of the dosimeter's company are offered.
        oData = mBRABEZA.GetTableEmployee(False, mCompanyID)
        oData.Columns.Add("Display", GetType(String), "Lastname + ', ' + IsNull(Firstname, '') + '   ' + IsNull(awstEmployeeNumber, '')")
        With cmbEmployee
            .DataSource = oData
            .DisplayMember = "Display"
            .ValueMember = "EmployeeID"
            ' SelectedIndex -1 starts with no person chosen. A stored assignment may select one
            ' below, and btnOK_Click refuses to continue without one.
            .SelectedIndex = -1
        End With

        With cmbFunction
            .DataSource = FillTable(mBRABEZA.Conn, "select Nr, IsNull(Text, Name) as Text from dbo.eDosimeterFunction order by Nr")
            .DisplayMember = "Text"
            .ValueMember = "Nr"
        End With

        ' The empty entry -1 leaves radiationCodeN unspecified.
        oData = FillTable(mBRABEZA.Conn, "select Nr, Name from dbo.eRadiationCodeN order by Name")
        ' The empty entry is appended after the fill, so it ends up last in the list.
        oData.Rows.Add(-1, "")
        With cmbCodeN
            .DataSource = oData
            .DisplayMember = "Name"
            .ValueMember = "Nr"
        End With

        ' An earlier local assignment is shown again, else the dosimeter as last downloaded.
        mAssignment = mBRABEZA.GetAssignmentDTO(mDosimeterID)
        If IsNothing(mAssignment) Then
            oDosi = mBRABEZA.GetAvailableDosimeterDTO(mDosimeterID)
            If IsNothing(oDosi) Then
                ' Without a stored assignment or a downloaded dosimeter, mAssignment stays
                ' Nothing. OK is disabled so it is never written.
                btnOK.Enabled = False
                Exit Sub
            End If
            mAssignment = New assignmentDTO
            With mAssignment
                .dosimeterId = oDosi.dosimeterId
                .assignedEmployeeId = oDosi.assignedEmployeeId
                .wearingStartDate = oDosi.wearingStartDate
                .wearingEndDate = oDosi.wearingEndDate
                .nonLegal = oDosi.nonLegal
                .unworn = oDosi.unworn
                .dosimeterFunction = oDosi.dosimeterFunction
                .radiationCodeN = oDosi.radiationCodeN
                .radiationCodeNSpecified = oDosi.radiationCodeNSpecified
            End With
        End If

        With mAssignment
            lblDosimeter.Text = .dosimeterId.awstDosimeterNumber
            If Not IsNothing(.assignedEmployeeId) Then
                ' The stored employeeKey is turned into the local EmployeeID, because that is the
                ' ValueMember of cmbEmployee.
                cmbEmployee.SelectedValue = mBRABEZA.GetEmployeeID(.assignedEmployeeId.employeeKey)
            End If
            ' Dates the database cannot hold (no wearing period yet) start from today.
            If .wearingStartDate >= dtpStart.MinDate Then dtpStart.Value = .wearingStartDate
            If .wearingEndDate >= dtpEnd.MinDate Then dtpEnd.Value = .wearingEndDate
            cmbFunction.SelectedValue = CInt(.dosimeterFunction)
            ' A stored code selects its Nr, and an unspecified code selects the empty entry -1.
            cmbCodeN.SelectedValue = IIf(.radiationCodeNSpecified, CInt(.radiationCodeN), -1)
        End With

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Without a person or with the end before the start no DialogResult is set, so the dialog
        ' stays open.
        If IsNothing(cmbEmployee.SelectedValue) Then
            MessageBoxEx.Show("Bitte wählen Sie eine Person.", "Ok nicht möglich")
            Exit Sub
        End If
        ' Only the dates are compared, so a start and end on the same day are accepted.
        If dtpEnd.Value.Date < dtpStart.Value.Date Then
            MessageBoxEx.Show("Das Tragende liegt vor dem Tragebeginn.", "Ok nicht möglich")
            Exit Sub
        End If

        With mAssignment
            ' This is the reverse of the lookup in ReadData: the selected EmployeeID becomes an
            ' employee identifier for the DTO.
            .assignedEmployeeId = mBRABEZA.GetEmployeeIdentifier(CInt(cmbEmployee.SelectedValue))
            .wearingStartDate = dtpStart.Value.Date
            .wearingEndDate = dtpEnd.Value.Date
            .dosimeterFunction = CInt(cmbFunction.SelectedValue)
            ' Choosing Nr 3 sets Specified to True and the code to 3. Choosing the empty entry -1
            ' sets Specified to False and leaves radiationCodeN at its previous value.
            .radiationCodeNSpecified = CInt(cmbCodeN.SelectedValue) > -1
            If .radiationCodeNSpecified Then .radiationCodeN = CInt(cmbCodeN.SelectedValue)
        End With

        ' A result of -1 means the write failed. mBRABEZA.Msg then carries the text, and the
        ' dialog stays open.
        If mBRABEZA.WriteAssignmentDTO(mAssignment, mDosimeterID) = -1 Then
            MessageBoxEx.Show(mBRABEZA.Msg, "Fehler beim Zuordnen")
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private mBRABEZA As NormeNia.clsDosiCon
    Private mCompanyID As Long
    Private mDosimeterID As Long
    ''' <summary>
    ''' This object is set in ReadData and changed in place by btnOK_Click.
    ''' </summary>
    Private mAssignment As assignmentDTO

    Private Sub frmAssign_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReadData()
    End Sub
End Class
