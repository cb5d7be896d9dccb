Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.Misc
Imports System.Configuration
Public Class frmAbout
    Private m_CopyRight As Integer
    Private m_AppName As String
    Private m_Version As String
    Private oLicense As New clsLicense
    Public Property AppName() As String
        Get
            Return m_AppName
        End Get
        Set(ByVal Value As String)
            m_AppName = Value
        End Set
    End Property
    Public Property CopyRight() As Integer
        Get
            Return m_CopyRight
        End Get
        Set(ByVal Value As Integer)
            m_CopyRight = Value
        End Set
    End Property
    Public Property Version() As String
        Get
            Return m_Version
        End Get
        Set(ByVal Value As String)
            m_Version = Value
        End Set
    End Property
    Private Sub cmdOkClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Close()
    End Sub

    Private Sub frmInfoLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblAppName.Text = m_AppName
        ' Replace swaps every "X" in the label's designer text; the text is overwritten, so the
        ' substitution happens once per form instance.
        lblVersion.Text = Replace(lblVersion.Text, "X", m_Version)
        lblCopyright.Text = Replace(lblCopyright.Text, "C", m_CopyRight.ToString)
        lblCopyright.Text = Replace(lblCopyright.Text, "Y", Now.Year.ToString)
        Dim sCustomer As String
        With oLicense
            ' The key and the licence type both come from the licence file named in the settings.
            .ReadLicense(Basics.Setting.LicFile)

            ' Clientkey is read only after ReadLicense has run.
            sCustomer = .Clientkey

            ' "[K]" and "[A]" are placeholders in the designer text of the licence label.
            lblLicense.Text = Replace(lblLicense.Text, "[K]", sCustomer)
            lblLicense.Text = Replace(lblLicense.Text, "[A]", .Art)
        End With
    End Sub

  
End Class
