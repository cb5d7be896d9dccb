' Stands in for System.Management (WMI) of the .NET Framework, whose Mono build throws
' NotImplementedException: the members that the helper library's frmVoteCOMPort and
' clsThermoFisher call. It answers "select * from Win32_PnPEntity" with the machine's serial ports:
' each /sys/class/tty entry ttyS*, ttyUSB* or ttyACM* that has a device and a /dev node (a ttyS*
' only when its UART type is not 0, i.e. the port is present). Name and Caption are
' "<name> (COM<n>)", with <name> the USB product string where the port is on USB, else
' "Communications Port" (ttyS), "USB Serial Port" (ttyUSB) or "USB Serial Device" (ttyACM);
' ttyS<k> is COM<k+1>, ttyUSB<k> COM<k+33>, ttyACM<k> COM<k+65>.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private m_Query As String

        Public Sub New(queryString As String)
            m_Query = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim m As Match = Regex.Match(m_Query, "^\s*select\s+\*\s+from\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If Not m.Success OrElse LCase(m.Groups(1).Value) <> "win32_pnpentity" Then
                Throw New NotSupportedException("Only ""select * from Win32_PnPEntity"" is answered here: " & m_Query)
            End If
            Dim items As New List(Of ManagementBaseObject)
            If Not Directory.Exists("/sys/class/tty") Then Return New ManagementObjectCollection(items)
            For Each sDir As String In Directory.GetDirectories("/sys/class/tty")
                Dim sTty As String = Path.GetFileName(sDir)
                Dim mt As Match = Regex.Match(sTty, "^tty(S|USB|ACM)(\d+)$")
                If Not mt.Success OrElse Not Directory.Exists(sDir & "/device") OrElse Not File.Exists("/dev/" & sTty) Then Continue For
                Dim lNr As Integer = CInt(mt.Groups(2).Value)
                Dim sName As String
                Select Case mt.Groups(1).Value
                    Case "S"
                        If File.Exists(sDir & "/type") AndAlso File.ReadAllText(sDir & "/type").Trim = "0" Then Continue For
                        sName = "Communications Port"
                        lNr += 1
                    Case "USB"
                        sName = UsbProduct(sTty, "USB Serial Port")
                        lNr += 33
                    Case Else
                        sName = UsbProduct(sTty, "USB Serial Device")
                        lNr += 65
                End Select
                sName &= " (COM" & lNr.ToString & ")"
                Dim props As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {{"Name", sName}, {"Caption", sName}}
                items.Add(New ManagementObject(props))
            Next
            Return New ManagementObjectCollection(items)
        End Function

        ''' <summary>
        ''' The product string of the USB device whose interface holds the tty (usb-serial:
        ''' <dev>/<dev>:<if>/ttyUSB<k>, cdc-acm: <dev>/<dev>:<if>/tty/ttyACM<k>), or sDefault.
        ''' </summary>
        Private Shared Function UsbProduct(sTty As String, sDefault As String) As String
            If Not Directory.Exists("/sys/bus/usb/devices") Then Return sDefault
            For Each sDev As String In Directory.GetDirectories("/sys/bus/usb/devices")
                If Not File.Exists(sDev & "/product") Then Continue For
                For Each sIf As String In Directory.GetDirectories(sDev, Path.GetFileName(sDev) & ":*")
                    If Directory.Exists(sIf & "/" & sTty) OrElse Directory.Exists(sIf & "/tty/" & sTty) Then
                        Dim sProduct As String = File.ReadAllText(sDev & "/product").Trim
                        If sProduct <> "" Then Return sProduct
                    End If
                Next
            Next
            Return sDefault
        End Function

        ''' <summary>
        ''' Nothing is held between calls, so there is nothing to release.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private m_Items As List(Of ManagementBaseObject)

        Friend Sub New(items As List(Of ManagementBaseObject))
            m_Items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator
        End Function

        ''' <summary>
        ''' Nothing is held between calls, so there is nothing to release.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementBaseObject
        Private m_Properties As PropertyDataCollection

        Friend Sub New(props As Dictionary(Of String, Object))
            m_Properties = New PropertyDataCollection(props)
        End Sub

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return m_Properties
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Friend Sub New(props As Dictionary(Of String, Object))
            MyBase.New(props)
        End Sub
    End Class

    Public Class PropertyDataCollection
        Private m_Props As Dictionary(Of String, Object)

        Friend Sub New(props As Dictionary(Of String, Object))
            m_Props = props
        End Sub

        ''' <summary>
        ''' The name is matched without regard to case, as WMI does.
        ''' </summary>
        Default Public ReadOnly Property Item(propertyName As String) As PropertyData
            Get
                If Not m_Props.ContainsKey(propertyName) Then Throw New ArgumentException("Not found: " & propertyName)
                Return New PropertyData(m_Props(propertyName))
            End Get
        End Property
    End Class

    Public Class PropertyData
        Private m_Value As Object

        Friend Sub New(oValue As Object)
            m_Value = oValue
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return m_Value
            End Get
        End Property
    End Class

End Namespace
