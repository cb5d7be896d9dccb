Public Class JALSANIXBasisForm
    Protected JALSANIX As Basics
    Private m_strMember As String
    Private m_frmParent As Windows.Forms.Form

    'The new Object JALSANIXBasisform
    Public Shared Function MyNew(ByRef frmInit As JALSANIXBasisForm, ByRef frmParent As Form, ByVal strMember As String) As Form
        frmInit.MemberString = strMember
        frmInit.MyParentForm = frmParent
        ' Manual keeps the position FormCenter sets.
        frmInit.StartPosition = FormStartPosition.Manual
        Return frmInit
    End Function

    'Verschieben der Form auf den Parent form
    Public Sub FormCenter()
        ' If MyParentForm is Nothing or ShowDialog throws, the error is passed on to the caller
        ' and no dialog appears.
        ' Integer division centres over the parent; e.g. parent Left 100, Width 800, own Width
        ' 400 gives Left 300.
        Me.Left = MyParentForm.Left + ((MyParentForm.Width \ 2) - Me.Width \ 2)
        Me.Top = MyParentForm.Top + ((MyParentForm.Height \ 2) - Me.Height \ 2)

        ShowDialog(MyParentForm)
    End Sub


    Friend Property MemberString() As String
        Get
            Return m_strMember
        End Get
        Set(value As String)
            m_strMember = value
        End Set
    End Property

    Friend Property MyParentForm() As Windows.Forms.Form
        Get
            Return m_frmParent
        End Get
        Set(value As Windows.Forms.Form)
            m_frmParent = value
        End Set
    End Property

End Class
