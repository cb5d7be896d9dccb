' Lets the user type or paste a four-part license key, validates it through the license object,
' writes the license file and shows what kind of license results. The form reads the file on load,
' fills the key fields on first display, and sets DialogResult to OK after a successful
' registration. The key fields and the license label are kept in step by sharing one license
' instance, oLicense.
Option Explicit On

Public Class frmRegister
    Private Const sNotConnected As String = "nicht verfügbar"
    Private Const sNotFound As String = "nicht ermittelbar"
    Private Const sReady As String = "Bereit"
    Private bConnected As Boolean
    Private oLicense As New clsLicense
    ''' <summary>
    ''' Set by the caller before the form loads. When true, Load blanks the stored key, so Shown
    ''' leaves the fields empty and ShowArt blanks the label.
    ''' </summary>
    Public bClearOldKey As Boolean

    ''' <summary>
    ''' Moves focus to the next key field once the current one is full and the caret sits at its
    ''' end. txtKeyD is not handled here, so the last field keeps focus.
    ''' </summary>
    Private Sub CheckEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyC.TextChanged, txtKeyB.TextChanged, _
        txtKeyA.TextChanged
        Dim t As Infragistics.Win.UltraWinEditors.UltraTextEditor

        t = sender

        If t.Text.Length >= t.MaxLength Then
            If t.SelectionStart = t.MaxLength Then
                Select Case LCase(t.Name)
                    Case "txtkeya"
                        txtKeyB.Focus()
                    Case "txtkeyb"
                        txtKeyC.Focus()
                    Case "txtkeyc"
                        txtKeyD.Focus()
                End Select
            End If
        End If
    End Sub

    Private Function StripClientkeyDelimiter(ByVal sKey As String) As String
        Return clsCrypting.RemoveKeyDelimiter(sKey)
    End Function

    Private Sub Register()
        Dim lRC As Integer
        Dim sMsg As String
        Dim sKey As String

        ' The key is four trimmed parts joined by three hyphens, so four 5-character parts give
        ' 5*4+3 = 23; any shorter or longer part fails the length check.
        lRC = 0
        'Key zusammenstellen
        sKey = Trim(txtKeyA.Text) & "-" & _
               Trim(txtKeyB.Text) & "-" & _
               Trim(txtKeyC.Text) & "-" & _
               Trim(txtKeyD.Text)
        If Len(sKey) <> 23 Then
            MessageBoxEx.Show("Falsche Key-Länge.", "Registrieren nicht möglich")
            Exit Sub
        End If

        With oLicense
            .Clientkey = sKey
            .IPAddress = Basics.Setting.PCIPAdress
            .MACAddress = Basics.Setting.PCMACAdress
            .PCName = Basics.Setting.PCName

            ' The product check and the demo data are read only after AnalyseClientkey has parsed
            ' the key.
            .AnalyseClientkey(.Clientkey)
            If .IDProductMaster <> .IDProductClient Then
                MessageBoxEx.Show("Ungültiger Lizenzschlüssel.", "Registrierung nicht möglich")
                Exit Sub
            End If

            If .IsDemo Then
                If .Enddate < Date.Today Then
                    sMsg = "Die Gültigkeit des Demo-Lizenzschlüssels" & vbCrLf & _
                           "ist am " & Format(.Enddate, "dd.MM.yy") & " abgelaufen." & vbCrLf & _
                           "Bitte fordern Sie bei Bedarf einen neuen Schlüssel an."
                    MessageBoxEx.Show(sMsg, "Registrierung nicht möglich")
                    Exit Sub
                End If
            End If

            ' The first write stores the new key so it can be read back. The second write below
            ' adds the registration date and start date.
            lRC = .WriteLicense(Setting.LicFile)
            If lRC <> 0 Then MessageBoxEx.Show("Fehler beim Speichern der Lizenzdatei.", "Registrierung nicht möglich")

            .ReadLicense(Setting.LicFile)
            .AnalyseClientkey(.Clientkey)

            ShowArt()
            ' Dates are stored as integers through CDate2Int. StartDate is kept if already set, so
            ' re-registering does not restart a demo period.
            .RegisterDate = CDate2Int(Date.Today)

            If .StartDate = 0 Then .StartDate = CDate2Int(Date.Today)

            lRC = .WriteLicense(Setting.LicFile)
            If lRC = 0 Then
                .ReadLicense(Setting.LicFile)
                ShowArt()
                sMsg = "Die Registrierung wurde erfolgreich abgeschlossen." & _
                   vbCrLf & vbCrLf & _
                   "Vielen Dank, dass Sie " & Setting.AppName & " verwenden."
                MessageBoxEx.Show(sMsg, "Registrierung erfolgreich abgeschlossen")
                ' Setting DialogResult closes the modal form and reports success to the caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBoxEx.Show("Fehler beim Speichern der Lizenzdatei.", "Registrierung nicht möglich")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the license description from oLicense. In the demo case with a registration date but
    ''' no start date, it sets StartDate on the object without writing the file.
    ''' </summary>
    Private Sub ShowArt()
        Dim i As Integer
        Dim s As String

        i = 0
        lblArt.Text = ""
        With oLicense

            If .IsDemo Then
                lblArt.Text = .DemoDays.ToString & " Tage Demo-Version   "
                If .RegisterDate = 0 Then
                    lblArt.Text &= "nicht registriert"
                Else
                    If .StartDate = 0 Then
                        .StartDate = CDate2Int(Now)
                    End If
                    i = oLicense.GetDemoDaysLeft
                    If i < 0 Then
                        lblArt.Text &= "abgelaufen"
                    Else
                        ' Plural only above one: 3 gives "Tage", while 1 and 0 give "Tag".
                        lblArt.Text &= "Rest " & i.ToString & " Tag" & IIf(i > 1, "e", "").ToString
                    End If
                End If
            Else
                Select Case .Allowed
                    ' An Allowed value of 0 means a site license; any other value is shown as a
                    ' seat count.
                    Case 0
                        s = "Standortlizenz"
                    Case Else
                        s = .Allowed.ToString & " x Einzelplatzlizenz"
                End Select
                lblArt.Text = s
            End If
            ' Any key that is not 23 characters long clears the label, whatever was built above.
            If Len(.Clientkey) <> 23 Then
                lblArt.Text = ""
            End If
        End With
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Register()
    End Sub

    Private Sub frmRegister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' Reloads the object from the file so values changed in memory but not saved are dropped.
        oLicense.ReadLicense(Setting.LicFile)
    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = " " & Setting.AppName & " registrieren"

        oLicense.ReadLicense(Setting.LicFile)
        If oLicense.ErrorNo > 0 Then
            MessageBoxEx.Show(oLicense.ErrorMsg)
            ' Setting DialogResult during Load closes the modal form before it is shown.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        If bClearOldKey Then
            oLicense.Clientkey = ""
        End If

        lblLocal.Visible = False
    End Sub

    Private Sub frmRegister_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Refresh and DoEvents let the form paint before the wait cursor and field filling.
        Me.Refresh()
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        txtKeyA.Text = ""
        txtKeyB.Text = ""
        txtKeyC.Text = ""
        txtKeyD.Text = ""

        With oLicense
            ' Splits a stored 23-character key at positions 1, 7, 13 and 19, skipping the hyphens
            ' at 6, 12 and 18.
            If Len(.Clientkey) = 23 Then
                txtKeyA.Text = Mid(.Clientkey, 1, 5)
                txtKeyB.Text = Mid(.Clientkey, 7, 5)
                txtKeyC.Text = Mid(.Clientkey, 13, 5)
                txtKeyD.Text = Mid(.Clientkey, 19, 5)
            End If
        End With

        ShowArt()
        lblLocal.Visible = False
        btnRegister.Enabled = True
        tmrCheckKey.Enabled = True
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub tmrCheckKey_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckKey.Tick

    End Sub

    Private Sub txtKey_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtKeyA.KeyDown, txtKeyB.KeyDown, txtKeyC.KeyDown, txtKeyD.KeyDown

        Dim s As String
        ' Ctrl+V fills all four fields from the clipboard. Only line breaks are removed, so a
        ' 20-character key without hyphens is split; a pasted 23-character key with hyphens does
        ' not pass this check.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.V Then
            s = Trim(Clipboard.GetText)
            s = Replace(s, vbCrLf, "")
            If Len(s) = 20 Then
                txtKeyA.Text = Mid(s, 1, 5)
                txtKeyB.Text = Mid(s, 6, 5)
                txtKeyC.Text = Mid(s, 11, 5)
                txtKeyD.Text = Mid(s, 16, 5)
                ' The label is cleared because it no longer matches the pasted key.
                lblArt.Text = ""
            End If
        End If
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Centers the form on the primary screen's working area, excluding the taskbar.
        Me.Left = (Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        Me.Top = (Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
    End Sub

End Class
