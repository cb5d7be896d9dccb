''' <summary>
''' Licence of the program: the client key registered with frmRegister and kept in the licence
''' file named by Setting.LicFile. The key format is the maker's and is not held here, so
''' AnalyseClientkey accepts no key and CheckLizenz passes no licence.
''' </summary>
Public Class clsLicense
    Public Property Clientkey As String = ""
    Public Property IPAddress As String = ""
    Public Property MACAddress As String = ""
    Public Property PCName As String = ""
    ''' <summary>
    ''' The product the licence must name (Setting.LicProductID) and the product the key names.
    ''' </summary>
    Public Property IDProductMaster As Integer
    Public Property IDProductClient As Integer = -1
    Public Property IsDemo As Boolean
    Public Property Enddate As Date
    ''' <summary>
    ''' Dates as yyyyMMdd, 0 = unset.
    ''' </summary>
    Public Property StartDate As Integer
    Public Property RegisterDate As Integer
    Public Property DemoDays As Integer
    ''' <summary>
    ''' Number of single-seat licences, 0 = site licence.
    ''' </summary>
    Public Property Allowed As Integer
    Public Property Art As String = ""
    Public Property ErrorMsg As String = ""
    Public Property ErrorNo As Integer

    ''' <summary>
    ''' Reads what the key says about product, demo, end date and seats. No key is accepted: the
    ''' key names no product (IDProductClient -1) and ErrorNo/ErrorMsg say it is not valid.
    ''' </summary>
    Public Sub AnalyseClientkey(ByVal sKey As String)
        IDProductMaster = Setting.LicProductID
        IDProductClient = -1
        IsDemo = False
        DemoDays = 0
        Enddate = Date.MinValue
        ErrorNo = 1
        ErrorMsg = "Der Lizenzschlüssel '" & sKey & "' ist nicht gültig."
    End Sub

    ''' <summary>
    ''' False unless the licence file holds a key that AnalyseClientkey accepts; sInfo tells why.
    ''' </summary>
    Public Function CheckLizenz(ByRef sInfo As String) As Boolean
        ReadLicense(Setting.LicFile)
        If ErrorNo = 0 Then
            If Len(Clientkey) = 0 Then
                ErrorNo = 3
                ErrorMsg = "Es ist kein Lizenzschlüssel registriert."
            Else
                AnalyseClientkey(Clientkey)
            End If
        End If
        sInfo = ErrorMsg
        Return ErrorNo = 0
    End Function

    ''' <summary>
    ''' Days of a demo licence left from StartDate on; below 0 when it has run out.
    ''' </summary>
    Public Function GetDemoDaysLeft() As Integer
        Dim tStart As DateTime = Date.Today
        CIntToDate(StartDate, tStart)
        Return DemoDays - CInt(DateDiff(DateInterval.Day, tStart, Date.Today))
    End Function

    ''' <summary>
    ''' Reads key, dates and PC of the licence file. A missing file leaves no key and no error;
    ''' an unreadable one sets ErrorNo 2.
    ''' </summary>
    Public Sub ReadLicense(ByVal sFile As String)
        Dim sLine As String
        Dim i As Integer

        Clientkey = ""
        StartDate = 0
        RegisterDate = 0
        ErrorNo = 0
        ErrorMsg = ""
        If Not IO.File.Exists(sFile) Then Exit Sub
        Try
            For Each sLine In IO.File.ReadAllLines(sFile)
                i = InStr(sLine, "=")
                If i > 1 Then
                    Select Case Left(sLine, i - 1)
                        Case "Clientkey" : Clientkey = Mid(sLine, i + 1)
                        Case "StartDate" : StartDate = CInt(Mid(sLine, i + 1))
                        Case "RegisterDate" : RegisterDate = CInt(Mid(sLine, i + 1))
                        Case "PCName" : PCName = Mid(sLine, i + 1)
                        Case "IPAddress" : IPAddress = Mid(sLine, i + 1)
                        Case "MACAddress" : MACAddress = Mid(sLine, i + 1)
                    End Select
                End If
            Next
        Catch ex As Exception
            ErrorNo = 2
            ErrorMsg = "Die Lizenzdatei " & sFile & " kann nicht gelesen werden." & vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Shows frmRegister and reads the licence file it wrote.
    ''' </summary>
    Public Sub RegisterLicense(ByVal bClearOldKey As Boolean)
        Using frm As New frmRegister
            frm.bClearOldKey = bClearOldKey
            frm.ShowDialog()
        End Using
        ReadLicense(Setting.LicFile)
    End Sub

    ''' <summary>
    ''' Writes key, dates and PC to the licence file; 0 = ok, otherwise ErrorNo.
    ''' </summary>
    Public Function WriteLicense(ByVal sFile As String) As Integer
        ErrorNo = 0
        ErrorMsg = ""
        Try
            IO.File.WriteAllLines(sFile, New String() {"[License]", "Clientkey=" & Clientkey, _
                "StartDate=" & StartDate.ToString, "RegisterDate=" & RegisterDate.ToString, _
                "PCName=" & PCName, "IPAddress=" & IPAddress, "MACAddress=" & MACAddress})
        Catch ex As Exception
            ErrorNo = 4
            ErrorMsg = "Die Lizenzdatei " & sFile & " kann nicht geschrieben werden." & vbCrLf & ex.Message
        End Try
        Return ErrorNo
    End Function
End Class
