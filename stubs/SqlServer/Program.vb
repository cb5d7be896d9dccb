' Stands in for SQL Server: a TDS server on 127.0.0.1 over SQLite files, one per catalog.
'   SqlServer.exe <port> <datafolder>                            serve <datafolder>/<catalog>.db
'   SqlServer.exe --create <datafolder> <catalog> <script.sql>   make <catalog>.db anew from a T-SQL script (GO between batches)
' With SQLSERVER_TRACE=1 it writes each batch, its SQLite translation and its errors to stderr.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Module Program
    Function Main(args As String()) As Integer
        If args.Length = 4 AndAlso args(0) = "--create" Then Return Create(args(1), args(2), args(3))
        Dim port As Integer
        If args.Length <> 2 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("usage: SqlServer.exe <port> <datafolder> | --create <datafolder> <catalog> <script.sql>")
            Return 2
        End If
        Engine.Folder = Path.GetFullPath(args(1))
        Directory.CreateDirectory(Engine.Folder)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", catalogs in " & Engine.Folder)
        Do
            Dim conn As New TdsConnection(listener.AcceptTcpClient())
            Dim t As New Threading.Thread(AddressOf conn.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Private Function Create(folder As String, catalog As String, script As String) As Integer
        Engine.Folder = Path.GetFullPath(folder)
        Directory.CreateDirectory(Engine.Folder)
        For Each f As String In Directory.GetFiles(Engine.Folder)
            Dim n As String = Path.GetFileName(f)
            If String.Equals(n, catalog & ".db", StringComparison.OrdinalIgnoreCase) OrElse n.StartsWith(catalog & ".db-", StringComparison.OrdinalIgnoreCase) Then File.Delete(f)
        Next
        Dim c As Catalog = Engine.CreateCatalog(catalog)
        Dim s As New Session With {.Spid = 1, .Catalog = c, .LoginCatalog = c}
        Dim errors As Integer = 0
        ' Only a line holding GO alone splits batches. Unlike sqlcmd, a count such as "GO 2" is
        ' not recognised, so that line stays inside the batch text.
        For Each batch As String In Regex.Split(File.ReadAllText(script), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If batch.Trim() = "" Then Continue For
            For Each r As StmtResult In Engine.ExecuteBatch(s, batch, Nothing)
                If r.Error IsNot Nothing Then
                    Console.Error.WriteLine("error " & r.Error.Number & ": " & r.Error.Message & vbLf & "  in: " & batch.Trim())
                    errors += 1
                End If
            Next
        Next
        c.Db.Close()
        Console.WriteLine("catalog " & catalog & " created in " & Engine.Folder & If(errors > 0, " with " & errors & " errors", ""))
        Return If(errors > 0, 1, 0)
    End Function
End Module
