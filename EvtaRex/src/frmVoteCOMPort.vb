''' <summary>
''' Lets the user choose a serial port from the Plug and Play devices that WMI reports, and returns
''' the chosen number through PortNr. Callers set PortNr before showing the form. On Shown, the list
''' is filled first and then searched for that number, so the order matters. Selecting an entry
''' parses the number from its "(COMx)" suffix into m_PortNr and relabels the button; OK or Cancel
''' then closes the dialog.
''' </summary>
Public Class frmVoteCOMPort

    ''' <summary>
    ''' Zero means no port is chosen; both parsing paths fall back to it.
    ''' </summary>
    Private m_PortNr As Integer = 0

    Public Property PortNr As Integer
        Get
            Return m_PortNr
        End Get
        Set(value As Integer)
            m_PortNr = value
        End Set
    End Property

    Private Sub FindCOMPort()
        Dim portNo As Integer = 0
        Dim portStr As String = "0"
        Dim portName As String
        ' An empty list leaves m_PortNr and the button caption unchanged.
        If lstCOMPorts.Items.Count < 1 Then
            Exit Sub
        Else
            For Each portName In lstCOMPorts.Items
                ' Die Portnummer aus "(COMx)" extrahieren:
                portStr = portName.Substring(portName.LastIndexOf("(COM")).Replace("(COM", String.Empty) _
                                                     .Replace(")", String.Empty)
                ' For example, "USB SERIAL PORT (COM3)" is cut to "(COM3)" and stripped to "3",
                ' giving portNo 3; an entry whose suffix is not a number is skipped.
                If IsNumeric(portStr) Then
                    portNo = CInt(portStr)
                    If portNo = m_PortNr Then
                        ' Setting SelectedItem raises SelectedIndexChanged, which parses the
                        ' number again and updates the caption.
                        lstCOMPorts.SelectedItem = portName
                        Exit Sub
                    End If
                End If
            Next
        End If
        ' Es ist kein passender Port in der Liste gefunden:
        m_PortNr = 0
        ' This is reached only when no entry matched, so the requested number is reset to zero
        ' before the caption shows it.
        btnUsePort.Text = "&COM-Port " & m_PortNr.ToString & " verwenden"
    End Sub

    Private Function GetPortNo() As Integer
        Dim portNo As Integer = 0
        Dim portStr As String = "0"
        If lstCOMPorts.Items.Count < 1 Then
            GetPortNo = 0
        Else
            ' Die Portnummer aus "(COMx)" extrahieren:
            portStr = lstCOMPorts.SelectedItem.ToString
            portStr = portStr.Substring(portStr.LastIndexOf("(COM")).Replace("(COM", String.Empty) _
                                                     .Replace(")", String.Empty)
            ' A suffix that is not a number yields port 0.
            If Not IsNumeric(portStr) Then portStr = "0"
            GetPortNo = CInt(portStr)
        End If
    End Function

    Private Sub ListCOMPorts()

        ' Liste der Keys in der Listbox eintragen
        ' http://wutils.com/wmi/root/cimv2/win32_pnpentity/
        lstCOMPorts.Items.Clear()
        lstCOMPorts.Sorted = True
        Dim queryCollection As System.Management.ManagementObjectCollection = Nothing
        Dim search As System.Management.ManagementObjectSearcher = Nothing
        Dim item As System.Management.ManagementObject
        Dim sDeviceName As String
        Dim sMessage As String

        Try
            ' Alle COM-Schnittstellen abfragen:
            search = New System.Management.ManagementObjectSearcher("select * from Win32_PnPEntity")
            queryCollection = search.Get()
            For Each item In queryCollection
                If Not IsNothing(item.Properties("name").Value) Then
                    ' Names are upper-cased so that the "(COM" filter and the later parsing match
                    ' regardless of how the device spells them.
                    sDeviceName = item.Properties("name").Value.ToString.ToUpper
                    ' Einträge ohne coms aussortieren:
                    If sDeviceName.Contains("(COM") Then lstCOMPorts.Items.Add(sDeviceName)
                End If
            Next item
        Catch ex As Exception
            ' A failed query leaves the list empty or partly filled, so FindCOMPort may find no
            ' match.
            sMessage = "Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & ex.Message

            MessageBoxEx.Show(sMessage, "COM-Schnittstellen ermitteln")

        Finally
            ' The Finally block releases both WMI objects even after an error.
            If queryCollection IsNot Nothing Then queryCollection.Dispose()
            If search IsNot Nothing Then search.Dispose()
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnUsePort_Click(sender As Object, e As EventArgs) Handles btnUsePort.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmVoteCOMPort_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The list must be filled before FindCOMPort searches it.
        Call ListCOMPorts()
        Call FindCOMPort()
    End Sub

    Private Sub lstCOMPorts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCOMPorts.SelectedIndexChanged
        m_PortNr = GetPortNo()
        btnUsePort.Text = "&COM-Port " & m_PortNr.ToString & " verwenden"
    End Sub

End Class
