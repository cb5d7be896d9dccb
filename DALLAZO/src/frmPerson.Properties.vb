' Validates the person form's input and exposes a connection and identifying keys as properties.
' Each property simply reads or writes its backing field. CheckData runs every check in turn and
' tidies some controls: it shifts the nuclide selections forward and forces the dosimeter choice
' when monitoring is answered with the second option. It keeps only one message, shows it in
' lblError and beeps if it is not empty.
Imports EvtaRex
Imports EvtaRex.Basics
Imports EvtaRex.DLL
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Public Class frmPerson
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' The setter stores the connection as given. It does not open or check it.
    ''' </summary>
    Public Property cnIRIS As SqlClient.SqlConnection
        Get
            Return mcnIRIS
        End Get
        Set(value As SqlClient.SqlConnection)
            mcnIRIS = value
        End Set
    End Property

    Public Property CompanyKey As Long
        Get
            Return mCompanyKey
        End Get
        Set(value As Long)
            mCompanyKey = value
        End Set
    End Property

    Public Property EmployeeKey As Long
        Get
            Return mEmployeeKey
        End Get
        Set(value As Long)
            mEmployeeKey = value
        End Set
    End Property

    Public Property IRISPNr As Long
        Get
            Return _irisPersonNumber
        End Get
        Set(value As Long)
            _irisPersonNumber = value
        End Set
    End Property

    Public Property MANr As String
        Get
            Return _maNumber
        End Get
        Set(value As String)
            _maNumber = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Each failing check overwrites mError, so only the last failing check in code order is
    ''' reported. A missing nationality therefore hides every earlier problem.
    ''' </summary>
    Private Sub CheckData()
        Dim mError = ""

        If optReactor.CheckedIndex < 0 Then
            mError = "Geben Sie die Reaktor-Strahlungsart (Ja/Nein) an."
        Else

        End If

        If optOpenNuc.CheckedIndex < 0 Then
            mError = "Geben Sie an, ob Umgang mit offenen Stoffen besteht."
        Else
            ' CheckedIndex 0 means open substances are handled. At least one of the three nuclide
            ' combos must then hold a value other than -1.
            If optOpenNuc.CheckedIndex = 0 Then
                If cmbNuc1.Value = -1 Then
                    If cmbNuc2.Value = -1 Then
                        If cmbNuc3.Value = -1 Then
                            mError = "Geben Sie mindestens ein Nuklid zu den offenen Stoffen an."
                        End If
                    End If
                End If
                ' Moves the selections into the lowest empty slots. For example, -1,4,7 becomes
                ' 4,-1,7 here, then 4,7,-1 at the next block. Likewise, -1,-1,5 becomes 5,-1,-1.
                If cmbNuc1.Value = -1 Then
                    If cmbNuc2.Value > -1 Then
                        cmbNuc1.Value = cmbNuc2.Value
                        cmbNuc2.Value = -1
                    Else
                        If cmbNuc3.Value > -1 Then
                            cmbNuc1.Value = cmbNuc3.Value
                            cmbNuc3.Value = -1
                        End If
                    End If
                End If
                If cmbNuc2.Value = -1 Then
                    If cmbNuc3.Value > -1 Then
                        cmbNuc2.Value = cmbNuc3.Value
                        cmbNuc3.Value = -1
                    End If
                End If
            End If
        End If

        If optMonitored.CheckedIndex < 0 Then
            mError = "Geben Sie an, ob die Person aktuell überwacht wird."
        Else
            If cmbJob.Value = -1 Then
                mError = "Geben Sie die Tätigkeitskategorie an."
            End If
            ' Forcing index 1 here means the dosimeter check below cannot fail when monitored is
            ' index 1.
            If optMonitored.CheckedIndex = 1 Then
                optDosimeter.CheckedIndex = 1
            End If
            If optDosimeter.CheckedIndex < 0 Then
                mError = "Geben Sie an, wer die Dosimeterzuteilung durchführt."
            End If
        End If

        If IsNothing(dteGeboren.Value) Then
            mError = "Geben Sie ein Geburtsdatum ein."
        Else
            Dim mAge = CalcAge(dteGeboren.Value)
            ' Ages from 16 to 100 inclusive are accepted.
            If mAge < 16 Or mAge > 100 Then
                mError = "Geburtsdatum muss zwischen 16 und 100 Jahren liegen."
            End If
        End If

        If optGeschlecht.CheckedIndex < 0 Then
            mError = "Geben Sie das Geschlecht an."
        End If

        If Len(Trim(txtGeburtsort.Text)) = 0 Then
            mError = "Geben Sie den Geburtsort ein."
        End If

        If Len(Trim(txtGeburtsname.Text)) = 0 Then
            mError = "Geben Sie den Geburtsnamen ein."
        End If

        If Len(Trim(txtVorname.Text)) = 0 Then
            mError = "Geben Sie den Vornamen ein."
        End If

        If Len(Trim(txtName.Text)) = 0 Then
            mError = "Geben Sie den Nachnamen ein."
        End If

        If IsNothing(cmbCompany.SelectedRow) Then
            mError = "Wählen Sie einen Betrieb."
        End If

        If cmbNation.Value = -1 Then
            mError = "Wählen Sie eine Nationalität."
        End If

        ' An empty message clears any earlier error text, and no beep sounds.
        lblError.Text = mError
        If Len(mError) > 0 Then Beep()

    End Sub

End Class
