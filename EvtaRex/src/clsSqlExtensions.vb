Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Shared state allows only one QuickOpen at a time. A second call replaces InnerConn and
''' bConnected.
''' </summary>
Public NotInheritable Class clsSqlExtensions
    Private Shared InnerConn As SqlClient.SqlConnection
    Private Shared bConnected As Boolean

    Public Shared Sub ThreadOpenInnerConn()
        Try
            InnerConn.Open()
            bConnected = True
        Catch ex As Exception
            bConnected = False
        End Try
    End Sub

    ''' <summary>
    ''' lTimeOut is in seconds. On failure or timeout this throws "Server Unavailable".
    ''' </summary>
    Public Shared Sub QuickOpen(ByRef OuterConn As SqlClient.SqlConnection, ByVal lTimeOut As Integer)
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        InnerConn = OuterConn
        bConnected = False
        ' this will start the connection up on a background thread
        ' so we don't hang the app's execution
        Dim ConnectionThread As New Thread(AddressOf ThreadOpenInnerConn)
        ' this will set a time out to our attempt to connect to SQL
        Dim StartTime As DateTime = DateTime.Now
        ' A background thread does not keep the process alive if Open is still hanging at exit.
        ConnectionThread.IsBackground = True
        ' here we start connecting... note that we are still running 
        ' on the UI thread here, so the UI will not block on us.
        ConnectionThread.Start()
        ' here we start checking to see if we are connected or not...
        ' again, this is running on the UI thread
        While (StartTime.AddSeconds(lTimeOut) > DateTime.Now)
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            If (ConnectionThread.Join(1)) Then
                Exit While
            End If
        End While
        If (Not bConnected) Then
            Throw New Exception("Server Unavailable")
        End If
        Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub
End Class
