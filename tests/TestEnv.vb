' What the tests share: the stand-ins (SQL Server, dosimetry service) started once on free ports,
' catalogs made from the shipped scripts, frmMain built behind the licence check, and answers
' for the message boxes that the code shows on its way.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports EvtaRex

Public Module TestEnv
    Public ReadOnly Bin As String = Path.GetDirectoryName(GetType(TestEnv).Assembly.Location)
    Public ReadOnly Root As String = If(Environment.GetEnvironmentVariable("DALLAZO_ROOT"), Path.GetFullPath(Path.Combine(Bin, "..", "..")))
    Public ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "dallazo-tests-" & Process.GetCurrentProcess().Id)
    Public Const User As String = "demo"
    Public Const Password As String = "demo"
    Private mSqlPort, mSvcPort As Integer
    Private ReadOnly mProcs As New List(Of Process)
    Private mCatalogs As Integer

    Public ReadOnly Property SqlPort As Integer
        Get
            If mSqlPort = 0 Then
                Directory.CreateDirectory(Data)
                mSqlPort = Start(Path.Combine(Bin, "SqlServer.exe"), Data)
            End If
            Return mSqlPort
        End Get
    End Property

    Public ReadOnly Property SvcPort As Integer
        Get
            If mSvcPort = 0 Then
                Directory.CreateDirectory(Data)
                Dim sFile As String = Path.Combine(Data, "DosiCon.xml")
                File.Copy(Path.Combine(Root, "stubs", "DosiConService", "DosiCon.xml"), sFile, True)
                mSvcPort = Start(Path.Combine(Bin, "DosiConService.exe"), sFile)
            End If
            Return mSvcPort
        End Get
    End Property

    Public ReadOnly Property ServiceUrl As String
        Get
            Return "http://127.0.0.1:" & SvcPort & "/gksst/V14x/[1%]/GkSstServer?wsdl"
        End Get
    End Property

    Private Function Start(sExe As String, sArg As String) As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim lPort As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & sExe & """ " & lPort & " """ & sArg & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        mProcs.Add(p)
        If mProcs.Count = 1 Then AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                                     mProcs.ForEach(Sub(x) If Not x.HasExited Then x.Kill())
                                                                                     Try
                                                                                         Directory.Delete(Data, True)
                                                                                     Catch ex As IOException
                                                                                     End Try
                                                                                 End Sub
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", lPort)
                End Using
                Return lPort
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New Exception(sExe & " did not start")
    End Function

    ''' <summary>A new catalog on the SQL stand-in, made from a shipped script; returns its name.</summary>
    Public Function NewCatalog(sScript As String) As String
        Dim sName As String = Path.GetFileNameWithoutExtension(sScript) & Threading.Interlocked.Increment(mCatalogs)
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Bin, "SqlServer.exe") & """ --create """ & Data & """ " & sName & " """ & Path.Combine(Root, sScript) & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New Exception("catalog " & sName & " not created")
        Return sName
    End Function

    Public Function ConnectionString(sCatalog As String) As String
        Return New SqlConnectionStringBuilder With {.DataSource = "127.0.0.1," & SqlPort, .InitialCatalog = sCatalog, .UserID = "appuser", .Password = "x", .MultipleActiveResultSets = True}.ConnectionString
    End Function

    Public Function Open(sCatalog As String) As SqlConnection
        Dim cn As New SqlConnection(ConnectionString(sCatalog))
        cn.Open()
        Return cn
    End Function

    ''' <summary>Runs one statement with parameters given as name, value pairs.</summary>
    Public Function Exec(cn As SqlConnection, sSql As String, ParamArray args As Object()) As Object
        Using cmd As New SqlCommand(sSql, cn)
            For i As Integer = 0 To args.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A local database and an IRIS database of their own, the service's credentials stored as
    ''' frmInit stores them, and an INI pointing at both stand-ins, as Setting holds them after
    ''' AppStart's GetSettings (which only runs while AppPath is empty).
    ''' </summary>
    Public Sub NewSetup(Optional sPassword As String = Password)
        Dim sLocal As String = NewCatalog("NormeNia/src/DosiCon.sql")
        Dim sIRIS As String = NewCatalog("DALLAZO/src/IRIS.sql")
        Using cn As SqlConnection = Open(sLocal)
            Exec(cn, "insert into DosiConConnection (Username, Password, URLType) values (@u, @p, @t)", "@u", User, "@p", sPassword, "@t", 0)
        End Using
        Dim sDir As String = Path.Combine(Data, sLocal)
        Directory.CreateDirectory(sDir)
        With Basics.Setting
            .AppPath = sDir & "/"
            .AppData = .AppPath
            .IniFile = .AppPath & "DALLAZO.ini"
            .LicFile = .AppPath & "DALLAZO.lic"
            .LicProductID = 3
        End With
        File.WriteAllText(Basics.Setting.IniFile, File.ReadAllText(Path.Combine(Root, "DALLAZO", "src", "DALLAZO.ini")).
            Replace("127.0.0.1,14330", "127.0.0.1," & SqlPort).Replace("127.0.0.1:8088", "127.0.0.1:" & SvcPort).
            Replace("Catalog=DosiCon", "Catalog=" & sLocal).Replace("Catalog=IRIS", "Catalog=" & sIRIS))
    End Sub

    ''' <summary>frmMain after its AppStart (databases, service, grids), behind the licence check.</summary>
    Public Function NewMain(Optional sPassword As String = Password) As DALLAZO.frmMain
        NewSetup(sPassword)
        Dim f As New DALLAZO.frmMain
        ' Its handle, not Show: Shown would run the start with the licence check that ends an unlicensed run.
        f.CreateControl()
        Dim h As IntPtr = f.Handle
        Invoke(f, "AppStart")
        Return f
    End Function

    ''' <summary>Calls a member of the program's own, private or not, as the program does.</summary>
    Public Function Invoke(o As Object, sName As String, ParamArray args As Object()) As Object
        Dim m As MethodInfo = o.GetType().GetMethod(sName, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Try
            Return m.Invoke(o, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function Field(o As Object, sName As String) As Object
        Dim t As Type = o.GetType()
        Do
            Dim f As FieldInfo = t.GetField(sName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p As PropertyInfo = t.GetProperty(sName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        Loop
    End Function

    ''' <summary>
    ''' Runs the action while every modal window that opens (message box or dialog) is handed to
    ''' onDialog, which may fill it and must close it; the texts of the message boxes are returned.
    ''' </summary>
    Public Function WithDialogs(a As Action, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If known.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   known.Add(f)
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       seen.Add(String.Join(" ", AllTexts(f)))
                                       f.DialogResult = If(onDialog Is Nothing, DialogResult.OK, DialogResult.OK)
                                       If onDialog IsNot Nothing Then onDialog(f) Else f.Close()
                                   ElseIf onDialog IsNot Nothing Then
                                       onDialog(f)
                                   Else
                                       f.DialogResult = DialogResult.Cancel
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            a()
        Finally
            t.Stop()
        End Try
        Return seen
    End Function

    Private Iterator Function AllTexts(c As Control) As IEnumerable(Of String)
        If c.Text <> "" Then Yield c.Text
        For Each x As Control In c.Controls
            For Each s As String In AllTexts(x)
                Yield s
            Next
        Next
    End Function
End Module
