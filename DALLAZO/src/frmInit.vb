' Lets the user edit connection settings and saves them when confirmed. On load it fills the text
' boxes from the injected connection object and the main form's IRIS settings, and builds the
' client-mode list. Save writes user, password and mode back to the connection object, then writes
' the DosiCon and IRIS server and catalog to the ini file. The database buttons open a picker
' whose result replaces the matching pair of text boxes.
Option Explicit On
Option Infer Off
Public Class frmInit
	Private mBRABEZA As NormeNia.clsDosiCon
	Private mFormParent As System.Windows.Forms.Form

	''' <summary>
	''' The parent form is used only to position this window in Load; the connection object is read
	''' in Load and written in Save.
	''' </summary>
	Sub New(ByVal oFormParent As Form, ByRef clsDC As NormeNia.clsDosiCon)

		' Der Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		mFormParent = oFormParent
		mBRABEZA = clsDC

	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

		DialogResult = System.Windows.Forms.DialogResult.Cancel

	End Sub

	Private Sub btnDatabase_Click(sender As Object, e As EventArgs) Handles btnDatabase.Click, btnDatabase2.Click

		'-> Variablen deklarieren:
		Dim oDBFindWin As EvtaRex.frmVoteDatabase
		Dim bDosiCon As Boolean

		' Only the sender named btnDatabase selects the DosiCon fields. Any other sender, here
		' btnDatabase2, selects the IRIS fields.
		bDosiCon = IIf(LCase(sender.name) = "btndatabase", True, False)

		oDBFindWin = New EvtaRex.frmVoteDatabase
		With oDBFindWin
			.Server = IIf(bDosiCon, Trim(txtServerDosiCon.Text), Trim(txtServerIRIS.Text))
			.Catalog = IIf(bDosiCon, Trim(txtDBDosiCon.Text), Trim(txtDBIRIS.Text))
			.StartPosition = FormStartPosition.CenterParent
			' Cancelling the picker leaves the text boxes unchanged.
			If .ShowDialog = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
			If bDosiCon Then
				txtServerDosiCon.Text = .Server
				txtDBDosiCon.Text = .Catalog
			Else
				txtServerIRIS.Text = .Server
				txtDBIRIS.Text = .Catalog
			End If
		End With

	End Sub

	Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click

		Dim oInfo As New EvtaRex.frmInfo
		With oInfo
			.Info = "Die lokale DosiCon-Datenbank hat im Auslieferungszustand das Format Microsoft SQL Server 2005 und kann ab dieser Version auch an jede höhere Version von Microsoft SQL Server angebunden werden." & vbNewLine & vbNewLine &
			"Der Zugriff auf die Datenbank erfordert eine Anmeldung über den SQL-Authentification-Mode mit dem Benutzer DbServiceUser und dem mit der Lieferung bekannt gegebenen zugehörigen Kennwort." & vbNewLine & vbNewLine &
			"Zu Rückfragen stehen wir Ihnen gerne zur Verfügung:" & vbNewLine & vbNewLine &
			"01234 - 5678" & vbNewLine &
			"support@vendor.example"
			.ShowDialog()
		End With

	End Sub

	Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click

		Call oLicense.RegisterLicense(False)
		' A failure is shown only when ErrorMsg is non-empty.
		If oLicense.ErrorMsg <> "" Then EvtaRex.MessageBoxEx.Show(oLicense.ErrorMsg, "Registrierung misslungen")

	End Sub

	Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

		With mBRABEZA
			.User = Trim(txtUser.Text)
			.Password = Trim(txtPassword.Text)
			' SelectedItem is a row of the table built in Load, so its Nr value casts back to the
			' enum. Picking "Demo", for example, stores ClientMode.Demo.
			.URLType = CType(CInt(CType(cboServer.SelectedItem, DataRowView)("Nr")), NormeNia.clsDosiCon.ClientMode)
			.WriteConnectionParameter()
		End With

		' DosiCon values go under the Options section and IRIS values under the IRIS section, each
		' as DataSource and Catalog.
		Dim oIni As New EvtaRex.IniFile(EvtaRex.Basics.Setting.IniFile)
		With oIni
			.IniWriteString("Options", "DataSource", Trim(txtServerDosiCon.Text))
			.IniWriteString("Options", "Catalog", Trim(txtDBDosiCon.Text))
			.IniWriteString("IRIS", "DataSource", Trim(txtServerIRIS.Text))
			.IniWriteString("IRIS", "Catalog", Trim(txtDBIRIS.Text))
		End With

		' Setting DialogResult closes the modal dialog and reports OK to the caller.
		DialogResult = System.Windows.Forms.DialogResult.OK

	End Sub

	Private Sub cboServer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboServer.SelectedIndexChanged


	End Sub

	Private Sub frmInit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		'-> Start-Position des Fenster:
		Me.Left = mFormParent.Left + 50
		Me.Top = mFormParent.Top + 50

		'-> Verbindungsparameter nachbelegen:
		txtUser.Text = mBRABEZA.User
		txtPassword.Text = mBRABEZA.Password
		txtServerDosiCon.Text = mBRABEZA.Conn.DataSource
		txtDBDosiCon.Text = mBRABEZA.Conn.Database
		' IRIS values come from the main form's settings, not from the connection object.
		txtServerIRIS.Text = My.Forms.frmMain.cIRISSetting.DBServer
		txtDBIRIS.Text = My.Forms.frmMain.cIRISSetting.DBName

		'-> Tabelle erstellen, die die vorhandenen Urls beinhaltet:
		'-> Variablen deklarieren:
		Dim oData As DataTable
		Dim oColumn As DataColumn

		oData = New DataTable
		oColumn = New DataColumn
		oColumn.DataType = System.Type.GetType("System.String")
		oColumn.ColumnName = "Name"
		oData.Columns.Add(oColumn)

		oColumn = New DataColumn
		oColumn.DataType = GetType(Integer)
		oColumn.ColumnName = "Nr"
		oData.Columns.Add(oColumn)

		' Nr holds each mode as an Integer so the CInt values below can select a row.
		oData.Rows.Add("Produktiv", NormeNia.clsDosiCon.ClientMode.Prod)
		oData.Rows.Add("Demo", NormeNia.clsDosiCon.ClientMode.Demo)
		oData.Rows.Add("Test", NormeNia.clsDosiCon.ClientMode.Test)

		With cboServer
			.DataSource = oData
			.DisplayMember = "Name"
			.ValueMember = "Nr"
			.SelectedValue = CInt(mBRABEZA.URLType)
			' Outside dev mode the stored mode is overridden with Prod and the box is locked, so
			' Save then always writes Prod.
			If Not EvtaRex.Basics.Setting.DevMode Then
				.SelectedValue = CInt(NormeNia.clsDosiCon.ClientMode.Prod)
				.Enabled = False
			End If
		End With

	End Sub

End Class
