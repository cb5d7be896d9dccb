Imports System.Data.SqlClient

Public Class frmVotePerson

  Private lCompanyID As Integer = 0
  Private lIDNr As Integer = 0
  Private lShowMode As Integer = 0

  Private con As New SqlConnection
  Private dtPersons As New DataTable

#Region "Methoden"

  Private Sub ReadData()

    Me.Cursor = Cursors.WaitCursor

    ' A company (MSNummer.Nr) limits the list to its persons, linked by Personen.FFNr.
    Dim cmd As New SqlCommand("select Nr, Name, Vorname, GebDatum from Personen", Me.con)
    If Me.lCompanyID > 0 Then
      cmd.CommandText &= " where FFNr = @CompanyID"
      cmd.Parameters.AddWithValue("@CompanyID", Me.lCompanyID)
    End If
    cmd.CommandText &= " order by Name, Vorname, GebDatum"

    Dim da As New SqlDataAdapter(cmd)
    dtPersons = New DataTable
    Try
      da.Fill(dtPersons)
    Catch ex As Exception
      MessageBoxEx.Show(ex.Message, "Personen lesen")
    Finally
      da.Dispose()
      cmd.Dispose()
    End Try

    Me.grdPersons.DataSource = dtPersons
    If dtPersons.Columns.Contains("GebDatum") Then
      Me.grdPersons.Columns("GebDatum").HeaderText = "Geburtsdatum"
      Me.grdPersons.Columns("GebDatum").DefaultCellStyle.Format = "dd.MM.yyyy"
    End If

    ' Preselects the caller's IDNr.
    For Each row As DataGridViewRow In Me.grdPersons.Rows
      If CNull2Int32(row.Cells("Nr").Value) = Me.lIDNr Then
        Me.grdPersons.CurrentCell = row.Cells("Name")
        Exit For
      End If
    Next

    Me.Cursor = Cursors.Default

  End Sub
  Private Sub TakeData()

    ' Without a chosen row the dialog stays open, since DialogResult is not set.
    If IsNothing(Me.grdPersons.CurrentRow) Then
      MessageBoxEx.Show("Bitte markieren Sie die Zeile der gewünschten Person !")
      Exit Sub
    End If

    Me.IDNr = CNull2Int32(Me.grdPersons.CurrentRow.Cells("Nr").Value)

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
  Private Sub frmVotePerson_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.ReadData()
  End Sub
  Private Sub grdPersons_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdPersons.CellDoubleClick
    If e.RowIndex >= 0 Then TakeData()
  End Sub
  Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
    ' Jumps to the first person whose name begins with the text typed.
    For Each row As DataGridViewRow In Me.grdPersons.Rows
      If CNull2Str(row.Cells("Name").Value).StartsWith(Me.txtSearch.Text, StringComparison.CurrentCultureIgnoreCase) Then
        Me.grdPersons.CurrentCell = row.Cells("Name")
        Exit For
      End If
    Next
  End Sub

#End Region

#Region "Konstrukor"

  ''' <summary>
  ''' The list is read through the caller's connection. bOption is kept for the callers, who all
  ''' pass False; nothing reads it.
  ''' </summary>
  Public Sub New(ByVal cn As SqlClient.SqlConnection, ByVal bOption As Boolean)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.con = cn

  End Sub

#End Region

#Region "Properties"

  ''' <summary>
  ''' IRIS company (MSNummer.Nr) whose persons are listed; 0 lists all persons.
  ''' </summary>
  Public Property CompanyID() As Integer
    Get
      Return lCompanyID
    End Get
    Set(ByVal value As Integer)
      lCompanyID = value
    End Set
  End Property
  ''' <summary>
  ''' Set IDNr (Personen.Nr) before showing to preselect. After OK it holds the chosen person.
  ''' </summary>
  Public Property IDNr() As Integer
    Get
      Return lIDNr
    End Get
    Set(ByVal value As Integer)
      lIDNr = value
    End Set
  End Property
  ''' <summary>
  ''' Kept for the callers, who all set 3; the list does not depend on it.
  ''' </summary>
  Public Property ShowMode() As Integer
    Get
      Return lShowMode
    End Get
    Set(ByVal value As Integer)
      lShowMode = value
    End Set
  End Property

#End Region

End Class
