' Stands in for SQL Server: the storage under the stand-in, one SQLite file per catalog, bound
' straight to Debian's libsqlite3 (Mono maps "sqlite3" to libsqlite3.so.0 in /etc/mono/config).
Imports System.Runtime.InteropServices
Imports System.Text

Friend Class SqliteException
    Inherits Exception
    Public Sub New(msg As String)
        MyBase.New(msg)
    End Sub
End Class

''' <summary>A SQL function of the stand-in: gets its arguments as Nothing/Long/Double/String/Byte(), returns one of them.</summary>
Friend Delegate Function SqlFunction(args As Object()) As Object

Friend Class SqliteDb
    Private Const Lib3 As String = "sqlite3"
    Private Const SQLITE_OK As Integer = 0
    Private Const SQLITE_ROW As Integer = 100
    Private Const SQLITE_DONE As Integer = 101
    Private Const SQLITE_UTF8 As Integer = 1
    Private Shared ReadOnly Transient As New IntPtr(-1)

    <UnmanagedFunctionPointer(CallingConvention.Cdecl)>
    Private Delegate Sub NativeFunc(ctx As IntPtr, argc As Integer, argv As IntPtr)

    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_open_v2(fileName As Byte(), ByRef db As IntPtr, flags As Integer, vfs As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_close_v2(db As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_errmsg(db As IntPtr) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_busy_timeout(db As IntPtr, ms As Integer) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_prepare_v2(db As IntPtr, sql As Byte(), nBytes As Integer, ByRef stmt As IntPtr, ByRef tail As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_step(stmt As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_finalize(stmt As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_count(stmt As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_name(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_decltype(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_type(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_int64(stmt As IntPtr, i As Integer) As Long
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_double(stmt As IntPtr, i As Integer) As Double
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_text(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_blob(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_column_bytes(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_parameter_count(stmt As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_parameter_name(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_null(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_int64(stmt As IntPtr, i As Integer, v As Long) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_double(stmt As IntPtr, i As Integer, v As Double) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_text(stmt As IntPtr, i As Integer, v As Byte(), n As Integer, destructor As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_bind_blob(stmt As IntPtr, i As Integer, v As Byte(), n As Integer, destructor As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_changes(db As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_last_insert_rowid(db As IntPtr) As Long
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_create_function_v2(db As IntPtr, name As Byte(), nArg As Integer, eTextRep As Integer, pApp As IntPtr, xFunc As NativeFunc, xStep As IntPtr, xFinal As IntPtr, xDestroy As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_type(v As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_int64(v As IntPtr) As Long
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_double(v As IntPtr) As Double
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_text(v As IntPtr) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_blob(v As IntPtr) As IntPtr
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_bytes(v As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function sqlite3_value_subtype(v As IntPtr) As Integer
    End Function
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_null(ctx As IntPtr)
    End Sub
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_int64(ctx As IntPtr, v As Long)
    End Sub
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_double(ctx As IntPtr, v As Double)
    End Sub
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_text(ctx As IntPtr, v As Byte(), n As Integer, destructor As IntPtr)
    End Sub
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_blob(ctx As IntPtr, v As Byte(), n As Integer, destructor As IntPtr)
    End Sub
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_error(ctx As IntPtr, msg As Byte(), n As Integer)
    End Sub
    <DllImport(Lib3, CallingConvention:=CallingConvention.Cdecl)> Private Shared Sub sqlite3_result_subtype(ctx As IntPtr, t As Integer)
    End Sub

    Private m_Db As IntPtr
    ' Keeps the callbacks alive for as long as the database is open.
    Private ReadOnly m_Funcs As New List(Of NativeFunc)

    ''' <summary>Set by a function to tag its result (read back by the next function as ArgSubtype).</summary>
    <ThreadStatic> Public Shared ResultSubtype As Integer
    <ThreadStatic> Public Shared ArgSubtypes As Integer()
    ''' <summary>The T-SQL error that a function raised last (its number survives SQLite's error text).</summary>
    <ThreadStatic> Public Shared LastFunctionError As TsqlException

    Public Sub New(fileName As String)
        ' READWRITE | CREATE | FULLMUTEX
        Dim rc As Integer = sqlite3_open_v2(Utf8z(fileName), m_Db, &H2 Or &H4 Or &H10000, IntPtr.Zero)
        If rc <> SQLITE_OK Then Throw New SqliteException("cannot open " & fileName & ": " & ErrMsg())
        ' A locked file makes a statement wait up to 10 seconds and then fail with SQLite's
        ' "database is locked" error. SQL Server, with its default LOCK_TIMEOUT, waits for a lock
        ' without limit.
        sqlite3_busy_timeout(m_Db, 10000)
    End Sub

    Public Sub Close()
        If m_Db <> IntPtr.Zero Then sqlite3_close_v2(m_Db)
        m_Db = IntPtr.Zero
    End Sub

    Public ReadOnly Property Changes As Integer
        Get
            Return sqlite3_changes(m_Db)
        End Get
    End Property

    Public ReadOnly Property LastInsertRowId As Long
        Get
            Return sqlite3_last_insert_rowid(m_Db)
        End Get
    End Property

    Private Shared Function Utf8z(s As String) As Byte()
        Dim b As Byte() = Encoding.UTF8.GetBytes(s)
        ReDim Preserve b(b.Length)
        Return b
    End Function

    Private Shared Function PtrToString(p As IntPtr, Optional n As Integer = -1) As String
        If p = IntPtr.Zero Then Return Nothing
        If n < 0 Then
            n = 0
            While Marshal.ReadByte(p, n) <> 0
                n += 1
            End While
        End If
        Dim b(n - 1) As Byte
        If n > 0 Then Marshal.Copy(p, b, 0, n)
        Return Encoding.UTF8.GetString(b)
    End Function

    Private Function ErrMsg() As String
        Return PtrToString(sqlite3_errmsg(m_Db))
    End Function

    Public Sub RegisterFunction(name As String, nArg As Integer, f As SqlFunction)
        Dim cb As NativeFunc =
            Sub(ctx As IntPtr, argc As Integer, argv As IntPtr)
                Dim args(argc - 1) As Object
                Dim subs(argc - 1) As Integer
                For i As Integer = 0 To argc - 1
                    Dim v As IntPtr = Marshal.ReadIntPtr(argv, i * IntPtr.Size)
                    args(i) = ValueOf(v)
                    subs(i) = sqlite3_value_subtype(v)
                Next
                Try
                    ArgSubtypes = subs
                    ResultSubtype = 0
                    Dim r As Object = f(args)
                    SetResult(ctx, r)
                    If ResultSubtype <> 0 Then sqlite3_result_subtype(ctx, ResultSubtype)
                Catch ex As Exception
                    LastFunctionError = TryCast(ex, TsqlException)
                    Dim m As Byte() = Encoding.UTF8.GetBytes(ex.Message)
                    sqlite3_result_error(ctx, m, m.Length)
                End Try
            End Sub
        m_Funcs.Add(cb)
        ' 0x800 = SQLITE_DETERMINISTIC is not claimed: GetDate() changes.
        Dim rc As Integer = sqlite3_create_function_v2(m_Db, Utf8z(name), nArg, SQLITE_UTF8, IntPtr.Zero, cb, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero)
        If rc <> SQLITE_OK Then Throw New SqliteException(ErrMsg())
    End Sub

    Private Shared Function ValueOf(v As IntPtr) As Object
        Select Case sqlite3_value_type(v)
            Case 1 : Return sqlite3_value_int64(v)
            Case 2 : Return sqlite3_value_double(v)
            Case 3 : Return PtrToString(sqlite3_value_text(v), sqlite3_value_bytes(v))
            Case 4
                Dim n As Integer = sqlite3_value_bytes(v)
                Dim b(n - 1) As Byte
                If n > 0 Then Marshal.Copy(sqlite3_value_blob(v), b, 0, n)
                Return b
            Case Else : Return Nothing
        End Select
    End Function

    Private Shared Sub SetResult(ctx As IntPtr, r As Object)
        If r Is Nothing OrElse TypeOf r Is DBNull Then
            sqlite3_result_null(ctx)
        ElseIf TypeOf r Is Long OrElse TypeOf r Is Integer OrElse TypeOf r Is Short OrElse TypeOf r Is Byte Then
            sqlite3_result_int64(ctx, CLng(r))
        ElseIf TypeOf r Is Boolean Then
            sqlite3_result_int64(ctx, If(CBool(r), 1L, 0L))
        ElseIf TypeOf r Is Double OrElse TypeOf r Is Single OrElse TypeOf r Is Decimal Then
            ' Decimal results come back as Double, so digits beyond about 15 significant figures
            ' are rounded, where SQL Server keeps decimal values exact.
            sqlite3_result_double(ctx, CDbl(r))
        ElseIf TypeOf r Is Byte() Then
            Dim b As Byte() = DirectCast(r, Byte())
            If b.Length = 0 Then b = New Byte(0) {}
            sqlite3_result_blob(ctx, b, DirectCast(r, Byte()).Length, Transient)
        Else
            Dim b As Byte() = Utf8z(r.ToString())
            sqlite3_result_text(ctx, b, b.Length - 1, Transient)
        End If
    End Sub

    ''' <summary>Result of one statement: column names, declared types and rows (Nothing/Long/Double/String/Byte()).</summary>
    Public Class Result
        Public Names As New List(Of String)
        Public DeclTypes As New List(Of String)
        Public Rows As New List(Of Object())
        Public ReadOnly Property HasColumns As Boolean
            Get
                Return Names.Count > 0
            End Get
        End Property
    End Class

    ''' <summary>Runs one statement. Parameters named in it (@name) are looked up case-insensitively.</summary>
    Public Function Execute(sql As String, params As IDictionary(Of String, Object)) As Result
        Dim stmt As IntPtr, tail As IntPtr
        Dim b As Byte() = Encoding.UTF8.GetBytes(sql)
        Dim rc As Integer = sqlite3_prepare_v2(m_Db, b, b.Length, stmt, tail)
        If rc <> SQLITE_OK Then Throw New SqliteException(ErrMsg())
        Try
            Dim res As New Result
            For i As Integer = 1 To sqlite3_bind_parameter_count(stmt)
                Dim pname As String = PtrToString(sqlite3_bind_parameter_name(stmt, i))
                Dim v As Object = Nothing
                If pname Is Nothing OrElse params Is Nothing OrElse Not params.TryGetValue(pname, v) Then
                    Throw New TsqlException(137, 15, "Must declare the scalar variable """ & pname & """.")
                End If
                Bind(stmt, i, v)
            Next
            Dim n As Integer = sqlite3_column_count(stmt)
            For i As Integer = 0 To n - 1
                res.Names.Add(PtrToString(sqlite3_column_name(stmt, i)))
                res.DeclTypes.Add(PtrToString(sqlite3_column_decltype(stmt, i)))
            Next
            Do
                rc = sqlite3_step(stmt)
                If rc = SQLITE_DONE Then Exit Do
                If rc <> SQLITE_ROW Then Throw New SqliteException(ErrMsg())
                If n > 0 Then
                    Dim row(n - 1) As Object
                    For i As Integer = 0 To n - 1
                        row(i) = ColumnValue(stmt, i)
                    Next
                    res.Rows.Add(row)
                End If
            Loop
            Return res
        Finally
            sqlite3_finalize(stmt)
        End Try
    End Function

    Private Shared Function ColumnValue(stmt As IntPtr, i As Integer) As Object
        Select Case sqlite3_column_type(stmt, i)
            Case 1 : Return sqlite3_column_int64(stmt, i)
            Case 2 : Return sqlite3_column_double(stmt, i)
            Case 3 : Return PtrToString(sqlite3_column_text(stmt, i), sqlite3_column_bytes(stmt, i))
            Case 4
                Dim n As Integer = sqlite3_column_bytes(stmt, i)
                Dim b(n - 1) As Byte
                If n > 0 Then Marshal.Copy(sqlite3_column_blob(stmt, i), b, 0, n)
                Return b
            Case Else : Return Nothing
        End Select
    End Function

    Private Shared Sub Bind(stmt As IntPtr, i As Integer, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            sqlite3_bind_null(stmt, i)
        ElseIf TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
            sqlite3_bind_int64(stmt, i, CLng(v))
        ElseIf TypeOf v Is Boolean Then
            sqlite3_bind_int64(stmt, i, If(CBool(v), 1L, 0L))
        ElseIf TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
            ' Decimal parameters are bound as Double, so a value with more than about 15
            ' significant digits is rounded before it is stored or compared, unlike SQL Server's
            ' exact decimal.
            sqlite3_bind_double(stmt, i, CDbl(v))
        ElseIf TypeOf v Is Date Then
            ' A Date parameter reaches SQLite as text, so it is stored and compared by SQLite's
            ' rules for text rather than as a datetime value as in SQL Server.
            Dim b As Byte() = Utf8z(TsqlValues.DateText(CDate(v)))
            sqlite3_bind_text(stmt, i, b, b.Length - 1, Transient)
        ElseIf TypeOf v Is Byte() Then
            Dim b As Byte() = DirectCast(v, Byte())
            If b.Length = 0 Then b = New Byte(0) {}
            sqlite3_bind_blob(stmt, i, b, DirectCast(v, Byte()).Length, Transient)
        Else
            Dim b As Byte() = Utf8z(v.ToString())
            sqlite3_bind_text(stmt, i, b, b.Length - 1, Transient)
        End If
    End Sub
End Class
