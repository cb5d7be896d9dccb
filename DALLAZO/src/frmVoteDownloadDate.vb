''' <summary>
''' Asks the user which date to use and returns the choice in DateVoted. The caller must set
''' DateLast and DateOther before the form is shown, because the Shown handler appends both to the
''' option captions. On OK, DateVoted becomes DateLast when optLastSync is checked and DateOther
''' otherwise. Cancel closes without touching DateVoted, so it keeps whatever value it held before.
''' </summary>
Public Class frmVoteDownloadDate

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property DateVoted As Date
        Get
            Return mDate
        End Get
        Set(value As Date)
            mDate = value
        End Set
    End Property


    Public Property DateLast As Date
        Get
            Return mDateLast
        End Get
        Set(value As Date)
            mDateLast = value
        End Set
    End Property

    Public Property DateOther As Date
        Get
            Return mDateOther
        End Get
        Set(value As Date)
            mDateOther = value
        End Set
    End Property

    Private mDate As Date
    Private mDateLast As Date
    Private mDateOther As Date

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If optLastSync.Checked Then
            mDate = mDateLast
        Else
            mDate = mDateOther
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmVoteDownloadDate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        optLastSync.Text &= " " & mDateLast.ToShortDateString
        optDateOther.Text &= mDateOther.ToShortDateString
    End Sub
End Class
