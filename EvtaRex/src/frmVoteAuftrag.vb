' A dialog for choosing a job within an area. On load it fills the area combo from active
' RadosBereiche rows, and each change of area selection reloads the job grid for that area with a
' dose sum per job. OK or a double-click on a row copies that row's area and job numbers into
' AreaID and JobID and returns OK. Callers set AreaID, JobID and SystemType before showing the
' dialog to preselect an area and job and to restrict the areas listed.
Imports System.Data.SqlClient

Public Class frmVoteAuftrag

  ''' <summary>
  ''' Holds the preset area and is overwritten by ReadData with each area selected, so it can differ
  ''' from the preset even after Cancel.
  ''' </summary>
  Private lAreaID As Integer = 0
  Private lJobID As Integer = 0
  Private lSystemType As Integer = 0

  Private con As New SqlConnection
  Private dtAreas As New DataTable
  Private dtJobs As New DataTable

#Region "Methoden"

  Private Sub ReadBereiche()

    Me.Cursor = Cursors.WaitCursor

    Dim sSql As String = "select Nr, RadosName from RadosBereiche where Aktiv = 1"

    ' A SystemType of zero or less lists active areas of every system.
    If Me.lSystemType > 0 Then
      sSql += " and EPDSystem = " & Me.lSystemType.ToString
    End If

    dtAreas = FillTable(Me.con, sSql & " order by RadosName")

    With Me.cmbArea
      .DataSource = dtAreas
      .DisplayMember = "RadosName"
      .ValueMember = "Nr"
    End With

    If dtAreas.Rows.Count > 0 Then
      ' Setting Value selects the area whose Nr equals lAreaID; if none matches, SelectedIndex
      ' stays negative and the first area is chosen instead.
      Me.cmbArea.Value = Me.lAreaID
      If Me.cmbArea.SelectedIndex < 0 Then
        Me.cmbArea.SelectedIndex = 0
      End If
    End If

    Me.Cursor = Cursors.Default

  End Sub
  Private Sub ReadData()

    Dim jobDosis As Integer = 0
    Dim newJobP As clsAuftrag = New clsAuftrag

    If IsNothing(Me.cmbArea.SelectedItem) Then Exit Sub

    Dim drv As DataRowView = Me.cmbArea.SelectedItem.ListObject
    If IsNothing(drv) Then Exit Sub
    Me.lAreaID = Convert.ToInt32(drv.Item("Nr"))

    Me.Cursor = Cursors.WaitCursor

    ' Column order matters: Nr at index 9 and DCNr at index 10 are read by position below and in
    ' TakeData. Summe is an empty placeholder filled per row afterwards, and StatusNr keeps the
    ' numeric status for highlighting.
    Dim sSql As String = "select RWPNr, Titel, " & _
                         "case Status when 0 then 'frei' when 1 then 'gesperrt' when 2 then 'beendet' else 'unbekannt' end as Status, " & _
                         "case ASG when 0 then '-' else 'Gruppe '+cast(ASG as char(1)) end as ASG, " & _
                         "case SSU when 1 then 'X' else '-' end as SSU, " & _
                         "case Kat when 0 then '-' else cast(Kat as char(1)) end as Kat, " & _
                         "convert(char(8),Gueltig,4) as Gueltig, " & _
                         "DLimit, " & _
                         "null as Summe, " & _
                         "Nr, DCNr, " & _
                         "IsNull(Status,0) as StatusNr" & _
                         " from RadosAuftrag where Inaktiv = 0 and DCNr = " & Me.lAreaID.ToString & " order by Nr"

    dtJobs = FillTable(con, sSql)
    Me.grdJobs.DataSource = dtJobs

    If dtJobs.Rows.Count > 0 Then

      Dim jobRow As DataRow

      For Each jobRow In dtJobs.Rows
        ' A negative dose sum leaves Summe null for that job.
        jobDosis = newJobP.GetJobDoseSum(Me.con, Me.lAreaID, Convert.ToInt32(jobRow.Item("RWPNr")))
        If jobDosis > -1 Then jobRow.Item("Summe") = jobDosis
      Next

      Me.grdJobs.Rows(0).Activate()
    End If

    With Me.grdJobs.DisplayLayout.Bands(0)
      ' Hides Nr, DCNr and StatusNr, which only serve lookup and formatting.
      For x As Integer = 9 To .Columns.Count - 1
        .Columns(x).Hidden = True
      Next
    End With

    ' Looks for the row whose Nr equals the preset JobID. For example, JobID 0 with no row
    ' numbered 0 gives -1, so the first row is used.
    Dim idx As Integer = FindTableRowByColumn(Me.dtJobs, 9, "Nr = " & Me.lJobID.ToString)
    If idx = -1 And Me.dtJobs.Rows.Count > 0 Then idx = 0
    If idx > -1 Then
      Me.grdJobs.Rows(idx).Activate()
      Me.grdJobs.Selected.Rows.Clear()
      Me.grdJobs.Selected.Rows.Add(Me.grdJobs.Rows(idx))
    End If

    Me.Cursor = Cursors.Default

  End Sub
  Private Sub TakeData()

    ' Exactly one marked row is required; otherwise the dialog stays open.
    If Me.grdJobs.Selected.Rows.Count <> 1 Then
      MessageBoxEx.Show("Bitte markieren Sie die Zeile des gewünschten Auftrags !")
      Exit Sub
    End If

    With Me.grdJobs.Selected.Rows(0)
      ' Cells 10 and 9 are DCNr and Nr, following the select list order.
      Me.AreaID = Convert.ToInt32(.Cells(10).Value)
      Me.JobID = Convert.ToInt32(.Cells(9).Value)
    End With

    Me.DialogResult = Windows.Forms.DialogResult.OK

  End Sub

#End Region

#Region "Events"

  Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub
  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    TakeData()
  End Sub
  Private Sub cmbArea_SelectionChanged(sender As Object, e As EventArgs) Handles cmbArea.SelectionChanged
    ReadData()
  End Sub
  Private Sub frmVoteAuftrag_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.ReadBereiche()
  End Sub
  Private Sub grdJobs_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles grdJobs.DoubleClickRow
    TakeData()
  End Sub

  Private Sub grdJobs_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdJobs.InitializeRow

    Dim iDLimitEval As Integer
    Dim iTotalDoseEval As Integer

    With Me.grdJobs.DisplayLayout.Bands(0)

      ' Summe may be null, and converting a DBNull throws, so such rows skip the check. With
      ' DLimit 50 and Summe 60 the sum cell turns red and bold.
      Try
        iDLimitEval = Convert.ToInt32(e.Row.GetCellValue(.Columns("DLimit")))
        iTotalDoseEval = Convert.ToInt32(e.Row.GetCellValue(.Columns("Summe")))
        If iTotalDoseEval > iDLimitEval Then
          With e.Row.Cells("Summe").Appearance
            .BackColor = Color.Red
            .FontData.Bold = Infragistics.Win.DefaultableBoolean.True
          End With

        End If
      Catch ex As Exception
      End Try

      ' Any status other than 0 (gesperrt, beendet or unknown) marks the Status cell red and bold.
      If Convert.ToInt32(e.Row.GetCellValue(.Columns("StatusNr"))) > 0 Then
        With e.Row.Cells("Status").Appearance
          .BackColor = Color.Red
          .FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        End With
      End If
    End With

  End Sub

#End Region

#Region "Konstrukor"

  ''' <summary>
  ''' The caller's connection is used for every query this dialog runs.
  ''' </summary>
  Public Sub New(ByVal cn As SqlClient.SqlConnection)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.con = cn

  End Sub

#End Region

#Region "Properties"

  Public Property AreaID() As Integer
    Get
      Return lAreaID
    End Get
    Set(ByVal value As Integer)
      lAreaID = value
    End Set
  End Property
  Public Property JobID() As Integer
    Get
      Return lJobID
    End Get
    Set(ByVal value As Integer)
      lJobID = value
    End Set
  End Property
  ''' <summary>
  ''' Only read when the areas load, so it must be set before the form is shown.
  ''' </summary>
  Public Property SystemType() As Integer
    Get
      Return lSystemType
    End Get
    Set(ByVal value As Integer)
      lSystemType = value
    End Set
  End Property

#End Region

End Class
