' Sets up the main window: AppStart puts the assembly version into the caption and the protocol
' box, loads settings and the ini file, opens the database when a server and a database name are
' configured, and sets a default date range on the result filter. When DosiCon reports a database
' connection, AppStart also clears leftover rows from several tables. AddToText is the shared
' logging path: every status line goes into the read-only txtProtocol box. A missing ini file ends
' the program at once, so ReadIni only runs after the file has been found.
Imports System.Configuration
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.Path
Imports System.Globalization.CultureInfo
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports EvtaRex.Basics
Imports NormeNia
Imports NormeNia.clsDosiCon
Imports NormeNia.clsDosiCon.Response
Imports NormeNia.clsDosiCon.ReqInstruction
Imports NormeNia.clsDosiCon.Status
Imports EvtaRex.clsSettings.Type

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private bFormLoad As Boolean = True
    Private bConnected As Boolean
    Private bIRISConnected As Boolean
    Private lColMonitored As Integer = -1
    Private lLastCompanyAvailable As Long
    Private lLastCompanyResults As Long
    Public lMAUpDownDelay As Long

    ' Starts as an unopened connection so that DatabaseOpen can read its State before the first
    ' open.
    Public cnIRIS As New SqlConnection
    Private sURL As String
    Private sVersion As String

    Public cIRISSetting As EvtaRex.udtDefaults
    ''' <summary>
    ''' Declared WithEvents so Handles clauses can receive its events; AppStart reads its
    ''' DBConnected flag and runs its cleanup statements through its Conn.
    ''' </summary>
    Public WithEvents DosiCon As New clsDosiCon
    ''' <summary>
    ''' Filled with default values in AppStart: company and employee IDs of 0, the all-persons
    ''' display text, and the result date range.
    ''' </summary>
    Public cBRABEZAFilter As New clsDosiConFilter

    ''' <summary>
    ''' Built in AppStart from the dgvResults font, so it matches that grid's family and size and
    ''' differs only in the strikeout style.
    ''' </summary>
    Private oFontResultStrikeout As Font

    Private Event ProgressBar As ProgressBarEventHandler

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDownloadAvailableDosimeter As System.Windows.Forms.Button
    Friend WithEvents txtProtocol As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabEmployee As System.Windows.Forms.TabPage
    Friend WithEvents tabAvailable As System.Windows.Forms.TabPage
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents dgvAvailable As System.Windows.Forms.DataGridView
    Friend WithEvents btnDownloadEmployees As System.Windows.Forms.Button
    Friend WithEvents tabResult As System.Windows.Forms.TabPage
    Friend WithEvents btnDownloadResults As System.Windows.Forms.Button
    Friend WithEvents dgvResults As System.Windows.Forms.DataGridView
    Friend WithEvents dgvCompanys As System.Windows.Forms.DataGridView
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents lblDownloadEmployees As System.Windows.Forms.Label
    Friend WithEvents btnInitialize As System.Windows.Forms.Button
    Friend WithEvents lblDownloadAvailable As System.Windows.Forms.Label
    Friend WithEvents cmbCompanyAvailable As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDosimeterAvailable As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnUploadAssigned As System.Windows.Forms.Button
    Friend WithEvents dgvAssigned As System.Windows.Forms.DataGridView
    Friend WithEvents btnUnassign As System.Windows.Forms.Button
    Friend WithEvents btnAssign As System.Windows.Forms.Button
    Friend WithEvents lblDosimeterNr As System.Windows.Forms.Label
    Friend WithEvents cmbCompanyResults As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDownloadResults As System.Windows.Forms.Label
    Friend WithEvents sbrMain As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents tabCompany As System.Windows.Forms.TabPage
    Friend WithEvents dgvCompanyAddress As System.Windows.Forms.DataGridView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblUploadAssigned As System.Windows.Forms.Label
    Friend WithEvents btnLost As System.Windows.Forms.Button
    Friend WithEvents btnFilterResults As System.Windows.Forms.Button
    Friend WithEvents lblResultFilter As System.Windows.Forms.Label
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnAddressEdit As System.Windows.Forms.Button
    Friend WithEvents dgvEmployees As System.Windows.Forms.DataGridView
    Friend WithEvents btnPersonDelete As System.Windows.Forms.Button
    Friend WithEvents btnPersonEdit As System.Windows.Forms.Button
    Friend WithEvents btnPersonNew As System.Windows.Forms.Button
    Friend WithEvents btnIRISID As System.Windows.Forms.Button
    Friend WithEvents chkNotMonitored As System.Windows.Forms.CheckBox
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents btnPersonMonitored As System.Windows.Forms.Button
    Friend WithEvents chkAllTypes As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkAllBN As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblAssigned As System.Windows.Forms.Label
    Friend WithEvents btnDownloadAll As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Form-Events"

    ''' <summary>
    ''' Adds a line to the protocol box. If bAppend is True, the text goes onto the current last
    ''' line with no line break. An empty box takes the text as it is, so the box never starts with
    ''' a blank line.
    ''' </summary>
    Private Sub AddToText(ByVal addThis As String, Optional ByVal bAppend As Boolean = False)
        With Me.txtProtocol
            If .Text.Length = 0 Then
                .Text = addThis
            Else
                .Text += IIf(bAppend, "", vbNewLine) + addThis
            End If
            ' Puts the caret after the new text and scrolls to it, so the most recent entry stays
            ' visible as the box grows.
            .SelectionStart = .Text.Length
            .ScrollToCaret()
        End With
        ' Handles pending window messages so the box repaints right away, even when the caller
        ' goes on with a long task on the UI thread.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub AppStart()
        With System.Reflection.Assembly.GetExecutingAssembly().GetName()
            sVersion = .Version.Major.ToString() + "." +
                           .Version.Minor.ToString + "." + .Version.Build.ToString
        End With
        Me.Text = Me.Text + "   " + sVersion

        ' The first protocol line is the caption including the version, with outer spaces trimmed.
        Me.AddToText(Trim(Me.Text.ToString))

        Me.tabCompany.Tag = "Betriebe"
        Me.tabEmployee.Tag = "Personen"
        Me.tabAvailable.Tag = "Aktuell verfügbare Dosimeter"
        Me.tabResult.Tag = "Ergebnisse"

        Me.txtProtocol.ReadOnly = True
        Me.ShowHideLoad(False)

        Dim sQuest As String
        Dim lResult As Long

        ' Settings are initialised only while AppPath is still empty. The ini and licence paths
        ' are built by appending file names directly to AppPath, so AppPath has to end with a path
        ' separator.
        If Setting.AppPath = vbNullString Then
            GetSettings()
            With Setting
                .AppName = "DALLAZO"
                .AppData = Setting.AppPath
                .IniFile = Setting.AppPath + "DALLAZO.ini"
                .LicFile = Setting.AppPath + "DALLAZO.lic"
                .LicProductID = 3
            End With
        End If

        Me.btnDownloadAll.Enabled = False

        ' The connect and test buttons are shown only in developer mode.
        Me.btnConnect.Visible = Setting.DevMode
        Me.btnTest.Visible = Setting.DevMode

        ' Without the ini file the program logs the problem, shows a message and stops with End,
        ' which closes the application at once.
        If System.IO.File.Exists(Setting.IniFile) = False Then
            Me.AddToText("Initialisierungsdatei " + Setting.IniFile + " fehlt")
            MsgBox("Die Datei " + Setting.IniFile + " konnte nicht gefunden werden !",
                   vbExclamation, "Programmstart nicht möglich")
            End
        End If

        ReadIni()

        ' Both the server and the database name must be non-empty before a connection is tried.
        ' Otherwise the user is told where to enter them, and no connection is opened.
        If Len(Setting.DBServer) > 0 And Len(Setting.DBName) > 0 Then
            DatabaseOpen()
        Else
            Me.AddToText("Lokale DosiCon-Datenbank unbekannt")
            sQuest =
                "Betätigen Sie den Befehlsknopf Einstellungen und geben Sie" + vbNewLine +
                "dort Ihre DosiCon-Anmeldedaten und die Verbindung zu Ihrer" + vbNewLine +
                "lokalen DosiCon-Datenbank an."
            MsgBox(sQuest, vbInformation, "Fehlende Einstellungen")
        End If

        Me.oFontResultStrikeout = New Font(
            family:=Me.dgvResults.Font.FontFamily,
            emSize:=Me.dgvResults.Font.Size,
            style:=FontStyle.Strikeout)

        ' Start of the default result range: the first day of the current month, moved back two
        ' months. For example, on 15 May this gives 1 May, then 1 March.
        Dim dtSearch As Date = New Date(Today.Year, Today.Month, "1")
        dtSearch = DateAdd("M", -2, dtSearch)
        With Me.cBRABEZAFilter
            .CompanyID = 0
            .EmployeeID = 0
            .EmployeeName = "< Alle Personen >"
            .ResultStartDate = dtSearch
            ' The end of the range is GetLastMonthDate applied to the date one month before now.
            .ResultEndDate = GetLastMonthDate(DateAdd("M", -1, Now))
        End With

        ' The following cleanup runs only when DosiCon reports a database connection. It runs on
        ' every start, and the counts returned in lResult are not checked.
        If DosiCon.DBConnected Then

            Dim sCommand As String

            ' Deletes EmployeePersonDTO rows whose id does not appear in the persondata column of
            ' any EmployeeDTO row.
            sCommand = "delete from EmployeePersonDTO where id not in (select persondata from EmployeeDTO)"
            lResult = ExecuteQuery(DosiCon.Conn, sCommand, "")

            ' Removes the foreign key from EmployeeDTO to DosiConLogs.
            sCommand = "ALTER TABLE [dbo].[EmployeeDTO] DROP CONSTRAINT [FK_EmployeeDTO_DosiConLogs]"
            lResult = ExecuteQuery(DosiCon.Conn, sCommand, "")

            ' Empties the three create tables for employees, employee contexts and employee
            ' persons.
            lResult = ExecuteQuery(DosiCon.Conn, "delete from EmployeeCreateDTO", "")
            lResult = ExecuteQuery(DosiCon.Conn, "delete from EmployeeContextCreateDTO", "")
            lResult = ExecuteQuery(DosiCon.Conn, "delete from EmployeePersonCreateDTO", "")

        End If

    End Sub

#End Region


End Class
