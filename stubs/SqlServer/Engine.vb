' Stands in for SQL Server: catalogs (one SQLite file each), sessions and the execution of T-SQL
' batches: statement by statement, translated for SQLite, with results typed as SQL Server types.
Imports System.IO
Imports System.Text.RegularExpressions

Friend Class Catalog
    Public Name As String
    Public Db As SqliteDb
    Public ReadOnly HasIdentity As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
End Class

Friend Class Session
    Public Spid As Integer
    Public Catalog As Catalog
    Public LoginCatalog As Catalog
    Public ScopeIdentity As Object
    Public Login As String = ""
    Public Host As String = ""
    Public App As String = ""
    Public LastBatch As Date = Now
End Class

Friend Enum SqlType
    Int
    BigInt
    Bit
    Float
    DateTime
    [Decimal]
    NVarChar
    VarBinary
End Enum

Friend Class ColumnMeta
    Public Name As String
    Public Type As SqlType
    ''' <summary>Characters (NVarChar) or bytes (VarBinary); -1 = max.</summary>
    Public MaxLen As Integer = 1
    Public Precision As Byte = 18
    Public Scale As Byte = 0

    Public Sub New(name As String, type As SqlType, Optional maxLen As Integer = 1)
        Me.Name = name
        Me.Type = type
        Me.MaxLen = maxLen
    End Sub
End Class

''' <summary>What one statement gives back: a result set, a row count, or an error.</summary>
Friend Class StmtResult
    Public Columns As List(Of ColumnMeta)
    Public Rows As List(Of Object())
    Public Count As Long = -1
    Public CurCmd As UShort
    Public [Error] As TsqlException

    Public Const CmdSelect As UShort = &HC1
    Public Const CmdInsert As UShort = &HC3
    Public Const CmdDelete As UShort = &HC4
    Public Const CmdUpdate As UShort = &HC5
End Class

Friend Class Engine
    Public Shared Folder As String
    Public Shared ReadOnly Lock As New Object
    Private Shared ReadOnly Catalogs As New Dictionary(Of String, Catalog)(StringComparer.OrdinalIgnoreCase)
    Public Shared ReadOnly Sessions As New List(Of Session)
    Private Shared ReadOnly SystemDbs As String() = {"master", "tempdb", "model", "msdb"}
    <ThreadStatic> Public Shared Current As Session
    Public Shared Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"

    '--------------------------------------------------------------------------------- catalogs
    Private Shared Function UserCatalogFiles() As List(Of String)
        Dim r As New List(Of String)
        If Directory.Exists(Folder) Then
            For Each f As String In Directory.GetFiles(Folder, "*.db")
                Dim n As String = Path.GetFileNameWithoutExtension(f)
                If Array.IndexOf(SystemDbs, n.ToLowerInvariant()) < 0 Then r.Add(f)
            Next
        End If
        r.Sort(StringComparer.OrdinalIgnoreCase)
        Return r
    End Function

    ''' <summary>The catalog of that name (any case), or Nothing when there is none.</summary>
    Public Shared Function FindCatalog(name As String) As Catalog
        SyncLock Lock
            Dim c As Catalog = Nothing
            If Catalogs.TryGetValue(name, c) Then Return c
            Dim file As String = Nothing
            If Array.IndexOf(SystemDbs, name.ToLowerInvariant()) >= 0 Then
                ' The system catalogs are SQLite in-memory databases here, so anything created in
                ' master, model, msdb or tempdb is lost when the process ends; SQL Server keeps
                ' master, model and msdb on disk.
                file = ":memory:"
                name = name.ToLowerInvariant()
            Else
                For Each f As String In UserCatalogFiles()
                    If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then file = f
                Next
                If file Is Nothing Then Return Nothing
                name = Path.GetFileNameWithoutExtension(file)
            End If
            Return Open(name, file)
        End SyncLock
    End Function

    Public Shared Function CreateCatalog(name As String) As Catalog
        SyncLock Lock
            If FindCatalog(name) IsNot Nothing Then Throw New TsqlException(1801, 16, "Database '" & name & "' already exists. Choose a different database name.")
            Directory.CreateDirectory(Folder)
            Return Open(name, Path.Combine(Folder, name & ".db"))
        End SyncLock
    End Function

    Private Shared Function Open(name As String, file As String) As Catalog
        Dim c As New Catalog With {.Name = name, .Db = New SqliteDb(file)}
        RegisterFunctions(c.Db)
        c.Db.Execute("create table if not exists _tsql_constraints (name text primary key collate nocase, tbl text collate nocase)", Nothing)
        Catalogs(name) = c
        Return c
    End Function

    ''' <summary>master..sysdatabases as a subquery: the system catalogs, then the files of the folder.</summary>
    Private Shared Function DatabasesQuery() As String
        Dim parts As New List(Of String)
        Dim id As Integer = 1
        For Each s As String In SystemDbs
            ' The system catalogs get a fixed creation date, mode 0, status 0, level 90 and a
            ' made-up file name rather than the server's own values.
            parts.Add("select '" & s & "' as name, " & id & " as dbid, '2003-04-08 09:13:36.390' as crdate, 0 as mode, 0 as status, 90 as cmptlevel, '" & s & ".mdf' as filename")
            id += 1
        Next
        For Each f As String In UserCatalogFiles()
            parts.Add("select " & Translator.QuoteString(Path.GetFileNameWithoutExtension(f)) & ", " & id & ", '" & TsqlValues.DateText(File.GetCreationTime(f)) & "', 0, 0, 90, " & Translator.QuoteString(f))
            id += 1
        Next
        Return "(" & String.Join(" union all ", parts) & ")"
    End Function

    '--------------------------------------------------------------------------------- SQL functions
    Private Shared Sub RegisterFunctions(db As SqliteDb)
        db.RegisterFunction("tsql_add", 2, Function(a) TsqlValues.Add(a(0), a(1)))
        db.RegisterFunction("tsql_convert", 3, Function(a) TsqlValues.ConvertTo(CStr(a(0)), a(1), a(2), SqliteDb.ArgSubtypes(1)))
        db.RegisterFunction("tsql_getdate", 0, Function(a) TsqlValues.DateText(Now))
        db.RegisterFunction("tsql_getutcdate", 0, Function(a) TsqlValues.DateText(Date.UtcNow))
        db.RegisterFunction("tsql_identity", 0, Function(a) If(Current Is Nothing, Nothing, Current.ScopeIdentity))
        db.RegisterFunction("tsql_spid", 0, Function(a) If(Current Is Nothing, 0L, CLng(Current.Spid)))
        db.RegisterFunction("tsql_dateadd", 3, Function(a) TsqlValues.DateAdd(a(0), a(1), a(2)))
        db.RegisterFunction("tsql_datediff", 3, Function(a) TsqlValues.DateDiff(a(0), a(1), a(2)))
        db.RegisterFunction("tsql_datepart", 2, Function(a) TsqlValues.DatePart(a(0), a(1)))
        ' DATENAME gives the number of the part as text here, so a month comes back as "3" rather
        ' than the month name that SQL Server returns.
        db.RegisterFunction("tsql_datename", 2, Function(a) If(a(1) Is Nothing, Nothing, CObj(TsqlValues.NumText(TsqlValues.DatePart(a(0), a(1))))))
        db.RegisterFunction("tsql_year", 1, Function(a) TsqlValues.DatePart("yy", a(0)))
        db.RegisterFunction("tsql_month", 1, Function(a) TsqlValues.DatePart("mm", a(0)))
        db.RegisterFunction("tsql_day", 1, Function(a) TsqlValues.DatePart("dd", a(0)))
        db.RegisterFunction("tsql_len", 1, Function(a) If(a(0) Is Nothing, Nothing, CObj(CLng(TsqlValues.TextOf(a(0)).TrimEnd(" "c).Length))))
        db.RegisterFunction("tsql_left", 2, Function(a) If(a(0) Is Nothing OrElse a(1) Is Nothing, Nothing, CObj(Microsoft.VisualBasic.Left(TsqlValues.TextOf(a(0)), CInt(TsqlValues.ToLong(a(1), "int"))))))
        db.RegisterFunction("tsql_right", 2, Function(a) If(a(0) Is Nothing OrElse a(1) Is Nothing, Nothing, CObj(Microsoft.VisualBasic.Right(TsqlValues.TextOf(a(0)), CInt(TsqlValues.ToLong(a(1), "int"))))))
        db.RegisterFunction("tsql_charindex", -1, AddressOf CharIndex)
        db.RegisterFunction("tsql_xml", 1, Function(a) TsqlValues.XmlText(a(0)))
        db.RegisterFunction("tsql_newid", 0, Function(a) Guid.NewGuid().ToString().ToUpperInvariant())
        db.RegisterFunction("tsql_floor", 1, Function(a) If(a(0) Is Nothing, Nothing, If(TypeOf a(0) Is Long, a(0), CObj(Math.Floor(CDbl(TsqlValues.ToDouble(a(0))))))))
        db.RegisterFunction("tsql_ceiling", 1, Function(a) If(a(0) Is Nothing, Nothing, If(TypeOf a(0) Is Long, a(0), CObj(Math.Ceiling(CDbl(TsqlValues.ToDouble(a(0))))))))
        db.RegisterFunction("tsql_space", 1, Function(a) If(a(0) Is Nothing, Nothing, CObj(New String(" "c, CInt(TsqlValues.ToLong(a(0), "int"))))))
        db.RegisterFunction("tsql_replicate", 2, Function(a) If(a(0) Is Nothing OrElse a(1) Is Nothing, Nothing, CObj(String.Concat(Enumerable.Repeat(TsqlValues.TextOf(a(0)), CInt(TsqlValues.ToLong(a(1), "int")))))))
        ' Only text that Double.TryParse accepts counts as numeric, so ISNUMERIC('$') is 0 here
        ' while SQL Server gives 1; every non-null value that is not text counts as numeric.
        db.RegisterFunction("tsql_isnumeric", 1, Function(a) If(a(0) Is Nothing, 0L, If(TypeOf a(0) Is String, If(Double.TryParse(CStr(a(0)), Globalization.NumberStyles.Float, TsqlValues.Inv, Nothing), 1L, 0L), 1L)))
        ' A number wider than the length is returned whole, where SQL Server's STR returns
        ' asterisks: STR(123456, 3) gives '***' there and '123456' here.
        db.RegisterFunction("tsql_str", -1, Function(a) If(a(0) Is Nothing, Nothing, CObj(CDbl(TsqlValues.ToDouble(a(0))).ToString("F" & If(a.Length > 2, CStr(a(2)), "0"), TsqlValues.Inv).PadLeft(If(a.Length > 1, CInt(TsqlValues.ToLong(a(1), "int")), 10)))))
        db.RegisterFunction("tsql_object_id", -1, Function(a) ObjectId(db, a(0)))
        db.RegisterFunction("tsql_coltype", 1, Function(a) ColumnInfo(a(0), 0))
        db.RegisterFunction("tsql_collen", 1, Function(a) ColumnInfo(a(0), 1))
        db.RegisterFunction("tsql_coloctet", 1, Function(a) ColumnInfo(a(0), 2))
        db.RegisterFunction("tsql_colprec", 1, Function(a) ColumnInfo(a(0), 3))
        db.RegisterFunction("tsql_colscale", 1, Function(a) ColumnInfo(a(0), 4))
        db.RegisterFunction("tsql_colradix", 1, Function(a) ColumnInfo(a(0), 5))
        db.RegisterFunction("tsql_coldtprec", 1, Function(a) ColumnInfo(a(0), 6))
    End Sub

    Private Shared Function CharIndex(a As Object()) As Object
        If a(0) Is Nothing OrElse a(1) Is Nothing Then Return Nothing
        Dim start As Integer = If(a.Length > 2 AndAlso a(2) IsNot Nothing, Math.Max(1, CInt(TsqlValues.ToLong(a(2), "int"))), 1)
        Dim s As String = TsqlValues.TextOf(a(1))
        If start > s.Length Then Return 0L
        Return CLng(s.IndexOf(TsqlValues.TextOf(a(0)), start - 1, StringComparison.OrdinalIgnoreCase) + 1)
    End Function

    ''' <summary>
    ''' The object type argument is never read, so OBJECT_ID matches a table, view, index or trigger
    ''' of that name alike; the id is the row's rowid in sqlite_master, not a SQL Server object id.
    ''' </summary>
    Private Shared Function ObjectId(db As SqliteDb, name As Object) As Object
        If name Is Nothing Then Return Nothing
        Dim n As String = CStr(name)
        n = n.Substring(n.LastIndexOf("."c) + 1).Trim("["c, "]"c)
        Dim r As SqliteDb.Result = db.Execute("select rowid from sqlite_master where name = @n collate nocase", New Dictionary(Of String, Object) From {{"@n", n}})
        If r.Rows.Count = 0 Then Return Nothing
        Return r.Rows(0)(0)
    End Function

    ''' <summary>INFORMATION_SCHEMA.COLUMNS facts from a declared type: 0 DATA_TYPE, 1 length, 2 octets, 3 precision, 4 scale, 5 radix, 6 datetime precision.</summary>
    Private Shared Function ColumnInfo(decl As Object, what As Integer) As Object
        Dim m As ColumnMeta = FromDecl("", If(decl Is Nothing, "", CStr(decl)))
        Dim args As Integer() = Nothing
        Dim baseName As String = TsqlValues.ParseType(If(decl Is Nothing, "", CStr(decl)), args)
        If baseName = "integer" Then baseName = "int"
        If m Is Nothing Then m = New ColumnMeta("", SqlType.NVarChar, -1)
        Select Case what
            Case 0 : Return baseName
            Case 1, 2
                If m.Type <> SqlType.NVarChar AndAlso m.Type <> SqlType.VarBinary Then Return Nothing
                If m.MaxLen < 0 Then Return -1L
                Return CLng(If(what = 2 AndAlso baseName.StartsWith("n"), m.MaxLen * 2, m.MaxLen))
            Case 3
                Select Case m.Type
                    Case SqlType.Int : Return If(baseName = "smallint", 5L, If(baseName = "tinyint", 3L, 10L))
                    Case SqlType.BigInt : Return 19L
                    Case SqlType.Float : Return 53L
                    Case SqlType.Decimal : Return CLng(m.Precision)
                End Select
                Return Nothing
            Case 4
                If m.Type = SqlType.Int OrElse m.Type = SqlType.BigInt Then Return 0L
                If m.Type = SqlType.Decimal Then Return CLng(m.Scale)
                Return Nothing
            Case 5
                If m.Type = SqlType.Float Then Return 2L
                If m.Type = SqlType.Int OrElse m.Type = SqlType.BigInt OrElse m.Type = SqlType.Decimal Then Return 10L
                Return Nothing
            Case Else
                ' Every date and time type reports precision 3 here; in SQL Server date and
                ' smalldatetime report 0 and datetime2 by default 7.
                If m.Type = SqlType.DateTime Then Return 3L
                Return Nothing
        End Select
    End Function

    '--------------------------------------------------------------------------------- types
    ''' <summary>The SQL Server type of a declared column type, or Nothing when there is none.</summary>
    Public Shared Function FromDecl(name As String, decl As String) As ColumnMeta
        If String.IsNullOrEmpty(decl) Then Return Nothing
        Dim args As Integer() = Nothing
        Dim t As String = TsqlValues.ParseType(decl, args)
        If t.Contains(" ") Then t = t.Substring(0, t.IndexOf(" "c))
        Select Case t
            Case "bigint" : Return New ColumnMeta(name, SqlType.BigInt)
            ' smallint and tinyint columns are reported to the client as int, where SQL Server
            ' reports their own types.
            Case "int", "integer", "smallint", "tinyint" : Return New ColumnMeta(name, SqlType.Int)
            Case "bit", "boolean" : Return New ColumnMeta(name, SqlType.Bit)
            ' date, smalldatetime and datetime2 are all reported as datetime here.
            Case "datetime", "smalldatetime", "date", "datetime2" : Return New ColumnMeta(name, SqlType.DateTime)
            Case "float", "real", "double" : Return New ColumnMeta(name, SqlType.Float)
            Case "decimal", "numeric", "money", "smallmoney"
                Dim m As New ColumnMeta(name, SqlType.Decimal)
                If t.EndsWith("money") Then
                    m.Precision = 19
                    m.Scale = 4
                Else
                    m.Precision = CByte(If(args.Length > 0 AndAlso args(0) > 0, Math.Min(args(0), 28), 18))
                    m.Scale = CByte(If(args.Length > 1, Math.Min(args(1), m.Precision), 0))
                End If
                Return m
            Case "char", "nchar", "varchar", "nvarchar", "sysname", "uniqueidentifier", "time"
                ' Without a length, char and varchar get 30, as SQL Server gives them in CAST and
                ' CONVERT; in a column or variable declaration SQL Server gives 1.
                Return New ColumnMeta(name, SqlType.NVarChar, If(args.Length > 0, args(0), If(t = "sysname", 128, If(t = "uniqueidentifier", 36, 30))))
            Case "text", "ntext", "xml", "clob"
                Return New ColumnMeta(name, SqlType.NVarChar, -1)
            Case "binary", "varbinary", "image", "blob", "timestamp", "rowversion"
                Return New ColumnMeta(name, SqlType.VarBinary, If(args.Length > 0, args(0), -1))
        End Select
        Return Nothing
    End Function

    ''' <summary>Types the columns of a SQLite result: by declared type, else by the values.</summary>
    Public Shared Function BuildColumns(res As SqliteDb.Result, sql As String) As List(Of ColumnMeta)
        Dim cols As New List(Of ColumnMeta)
        For i As Integer = 0 To res.Names.Count - 1
            ' An expression without an alias has no name in SQL Server (SQLite names it by its text).
            Dim name As String = res.Names(i)
            If Not Regex.IsMatch(name, "^[A-Za-z_#@][\w@#$]*$") AndAlso Not sql.Contains(Translator.QuoteName(name)) Then name = ""
            Dim m As ColumnMeta = FromDecl(name, res.DeclTypes(i))
            If m Is Nothing Then m = Infer(name, res.Rows, i)
            Select Case m.Type
                Case SqlType.Int
                    For Each row As Object() In res.Rows
                        If TypeOf row(i) Is Long AndAlso (CLng(row(i)) > Integer.MaxValue OrElse CLng(row(i)) < Integer.MinValue) Then m.Type = SqlType.BigInt
                    Next
                Case SqlType.NVarChar
                    If m.MaxLen >= 0 Then
                        For Each row As Object() In res.Rows
                            If row(i) IsNot Nothing Then m.MaxLen = Math.Max(m.MaxLen, TsqlValues.TextOf(If(TypeOf row(i) Is Byte(), "", row(i))).Length)
                        Next
                        If m.MaxLen > 4000 Then m.MaxLen = -1
                        If m.MaxLen = 0 Then m.MaxLen = 1
                    End If
                Case SqlType.VarBinary
                    If m.MaxLen > 8000 OrElse m.MaxLen = 0 Then m.MaxLen = -1
            End Select
            cols.Add(m)
        Next
        Return cols
    End Function

    Private Shared Function Infer(name As String, rows As List(Of Object()), i As Integer) As ColumnMeta
        Dim hasLong As Boolean, hasDouble As Boolean, hasText As Boolean, hasBlob As Boolean, allDates As Boolean = True
        For Each row As Object() In rows
            Dim v As Object = row(i)
            If v Is Nothing Then Continue For
            If TypeOf v Is Long Then
                hasLong = True
            ElseIf TypeOf v Is Double Then
                hasDouble = True
            ElseIf TypeOf v Is String Then
                hasText = True
                If Not TsqlValues.IsDateText(CStr(v)) Then allDates = False
            Else
                hasBlob = True
            End If
        Next
        If hasBlob Then Return New ColumnMeta(name, SqlType.VarBinary, -1)
        If hasText AndAlso allDates AndAlso Not hasLong AndAlso Not hasDouble Then Return New ColumnMeta(name, SqlType.DateTime)
        If hasText Then Return New ColumnMeta(name, SqlType.NVarChar, 1)
        If hasDouble Then Return New ColumnMeta(name, SqlType.Float)
        If hasLong Then Return New ColumnMeta(name, SqlType.Int)
        Return New ColumnMeta(name, SqlType.Int)
    End Function

    '--------------------------------------------------------------------------------- batches
    ''' <summary>Runs a T-SQL batch for a session; statements after an error are not run.</summary>
    Public Shared Function ExecuteBatch(s As Session, sql As String, params As IDictionary(Of String, Object)) As List(Of StmtResult)
        Dim results As New List(Of StmtResult)
        ' One lock covers every session and catalog, so batches from all connections run one at a
        ' time.
        SyncLock Lock
            Current = s
            s.ScopeIdentity = Nothing
            s.LastBatch = Now
            If Trace Then Console.Error.WriteLine("[" & s.Spid & " " & s.Catalog.Name & "] " & sql)
            ' Any error ends the batch here, including those after which SQL Server goes on with
            ' the next statement, such as a duplicate key (2627) or a NULL into a NOT NULL column
            ' (515).
            Try
                For Each st As List(Of Node) In Translator.SplitStatements(Translator.Nest(Translator.Tokenize(sql)))
                    ExecStatement(s, st, params, results)
                Next
            Catch ex As TsqlException
                results.Add(New StmtResult With {.Error = ex})
            Catch ex As SqliteException
                results.Add(New StmtResult With {.Error = MapError(ex)})
            Catch ex As Exception
                results.Add(New StmtResult With {.Error = New TsqlException(50000, 16, ex.Message)})
            Finally
                Current = Nothing
            End Try
            If Trace Then
                For Each r As StmtResult In results
                    If r.Error IsNot Nothing Then Console.Error.WriteLine("  error " & r.Error.Number & ": " & r.Error.Message)
                Next
            End If
        End SyncLock
        Return results
    End Function

    Private Shared Function MapError(ex As SqliteException) As TsqlException
        Dim m As String = ex.Message
        If SqliteDb.LastFunctionError IsNot Nothing AndAlso SqliteDb.LastFunctionError.Message = m Then Return SqliteDb.LastFunctionError
        Dim g As Match = Regex.Match(m, "^no such table: (?:main\.)?(.*)$")
        If g.Success Then Return New TsqlException(208, 16, "Invalid object name '" & g.Groups(1).Value & "'.")
        g = Regex.Match(m, "^no such column: (.*)$")
        If g.Success Then Return New TsqlException(207, 16, "Invalid column name '" & g.Groups(1).Value.Substring(g.Groups(1).Value.LastIndexOf("."c) + 1) & "'.")
        g = Regex.Match(m, "^(?:UNIQUE|PRIMARY KEY) constraint failed: (.*)$")
        ' Primary keys are reported as UNIQUE KEY here, without a constraint name, and the
        ' parentheses hold SQLite's table.column list rather than the duplicate value that SQL
        ' Server shows.
        If g.Success Then Return New TsqlException(2627, 14, "Violation of UNIQUE KEY constraint. Cannot insert duplicate key (" & g.Groups(1).Value & ").")
        g = Regex.Match(m, "^NOT NULL constraint failed: (\w+)\.(\w+)$")
        If g.Success Then Return New TsqlException(515, 16, "Cannot insert the value NULL into column '" & g.Groups(2).Value & "', table '" & g.Groups(1).Value & "'; column does not allow nulls. INSERT fails.")
        g = Regex.Match(m, "^table (.*) already exists$")
        If g.Success Then Return New TsqlException(2714, 16, "There is already an object named '" & g.Groups(1).Value.Trim(""""c) & "' in the database.")
        If m.StartsWith("duplicate column name") Then Return New TsqlException(2705, 16, "Column names in each table must be unique. " & m)
        If m.Contains("syntax error") Then Return New TsqlException(102, 15, "Incorrect syntax: " & m)
        Return New TsqlException(50000, 16, m)
    End Function

    Private Shared Function Run(s As Session, sql As String, params As IDictionary(Of String, Object), curCmd As UShort, results As List(Of StmtResult)) As SqliteDb.Result
        If Trace Then Console.Error.WriteLine("  -> " & sql)
        Dim res As SqliteDb.Result = s.Catalog.Db.Execute(sql, params)
        If res.HasColumns Then
            results.Add(New StmtResult With {.Columns = BuildColumns(res, sql), .Rows = res.Rows, .Count = res.Rows.Count, .CurCmd = StmtResult.CmdSelect})
        ElseIf curCmd = StmtResult.CmdInsert OrElse curCmd = StmtResult.CmdUpdate OrElse curCmd = StmtResult.CmdDelete Then
            results.Add(New StmtResult With {.Count = s.Catalog.Db.Changes, .CurCmd = curCmd})
        ElseIf results IsNot Nothing Then
            results.Add(New StmtResult With {.CurCmd = curCmd})
        End If
        Return res
    End Function

    Private Shared Function NewTranslator(s As Session) As Translator
        Return New Translator With {.CatalogName = s.Catalog.Name, .Databases = AddressOf DatabasesQuery}
    End Function

    ''' <summary>A table name at items(i) (dbo. and [..] allowed); i moves past it.</summary>
    Private Shared Function ReadName(items As List(Of Node), ByRef i As Integer) As String
        Dim name As String = Nothing
        While i < items.Count AndAlso items(i).IsName
            name = items(i).Text
            i += 1
            If i < items.Count AndAlso items(i).IsOp(".") Then
                i += 1
                While i < items.Count AndAlso items(i).IsOp(".")
                    i += 1
                End While
            Else
                Exit While
            End If
        End While
        If name Is Nothing Then Throw New TsqlException(102, 15, "Incorrect syntax near '" & If(i < items.Count, Translator.Render(items(i)), "") & "'.")
        Return name
    End Function

    Private Shared Sub ExecStatement(s As Session, st As List(Of Node), params As IDictionary(Of String, Object), results As List(Of StmtResult))
        Dim first As Node = st(0)
        Dim tr As Translator = NewTranslator(s)
        If first.Kind = TK.Group OrElse first.IsWord("select", "with") Then
            Run(s, Translator.Render(tr.Xlate(st)), params, StmtResult.CmdSelect, results)
        ElseIf first.IsWord("insert") Then
            If st.Count > 1 AndAlso Not st(1).IsWord("into") Then st.Insert(1, New Node(TK.Word, "into"))
            Dim i As Integer = 2
            Dim table As String = ReadName(st, i)
            Run(s, Translator.Render(tr.Xlate(st)), params, StmtResult.CmdInsert, results)
            If s.Catalog.Db.Changes > 0 AndAlso TableHasIdentity(s.Catalog, table) Then s.ScopeIdentity = s.Catalog.Db.LastInsertRowId
        ElseIf first.IsWord("update") Then
            Run(s, UpdateFrom(tr.Xlate(st)), params, StmtResult.CmdUpdate, results)
        ElseIf first.IsWord("delete") Then
            If st.Count > 1 AndAlso Not st(1).IsWord("from") Then st.Insert(1, New Node(TK.Word, "from"))
            Run(s, DeleteFrom(tr.Xlate(st)), params, StmtResult.CmdDelete, results)
        ElseIf first.IsWord("truncate") Then
            Dim i As Integer = 2
            Run(s, "delete from " & Translator.QuoteName(ReadName(st, i)), Nothing, StmtResult.CmdDelete, Nothing)
            results.Add(New StmtResult)
        ElseIf first.IsWord("create") Then
            ExecCreate(s, st, tr, results)
        ElseIf first.IsWord("alter") AndAlso st.Count > 2 AndAlso st(1).IsWord("table") Then
            AlterTable(s, st, tr, results)
        ElseIf first.IsWord("drop") Then
            ExecDrop(s, st, tr, results)
        ElseIf first.IsWord("exec", "execute") Then
            ExecProcedure(s, st, results)
        ElseIf first.IsWord("set", "print") Then
            ' SET options and PRINT have no effect: the session does not change and no message is
            ' sent, so SET NOCOUNT ON still leaves row counts in the results.
            results.Add(New StmtResult)
        ElseIf first.IsWord("begin") AndAlso st.Count > 1 AndAlso st(1).IsWord("tran", "transaction") Then
            ' This maps to SQLite's BEGIN, which fails inside an open transaction, whereas SQL
            ' Server allows nested BEGIN TRAN and counts them in @@TRANCOUNT.
            Run(s, "begin", Nothing, 0, results)
        ElseIf first.IsWord("commit", "rollback") Then
            Run(s, If(first.IsWord("commit"), "commit", "rollback"), Nothing, 0, results)
        ElseIf first.IsWord("use") AndAlso st.Count > 1 Then
            Dim c As Catalog = FindCatalog(st(1).Text)
            If c Is Nothing Then Throw New TsqlException(911, 16, "Database '" & st(1).Text & "' does not exist. Make sure that the name is entered correctly.")
            s.Catalog = c
            results.Add(New StmtResult)
        Else
            Run(s, Translator.Render(tr.Xlate(st)), params, 0, results)
        End If
    End Sub

    ''' <summary>Finds, in a FROM list, the alias under which the target of UPDATE/DELETE … FROM is joined.</summary>
    Private Shared Function FindTarget(fromItems As List(Of Node), target As String, ByRef table As String, ByRef aliasName As String) As Boolean
        For k As Integer = 0 To fromItems.Count - 1
            Dim n As Node = fromItems(k)
            If Not n.IsName OrElse (k > 0 AndAlso fromItems(k - 1).IsOp(".")) OrElse (k + 1 < fromItems.Count AndAlso fromItems(k + 1).IsOp(".")) Then Continue For
            If Translator.Keywords.Contains(n.Text) AndAlso n.Kind = TK.Word Then Continue For
            Dim j As Integer = k + 1
            If j < fromItems.Count AndAlso fromItems(j).IsWord("as") Then j += 1
            Dim al As String = Nothing
            If j < fromItems.Count AndAlso fromItems(j).IsName AndAlso Not (fromItems(j).Kind = TK.Word AndAlso Translator.Keywords.Contains(fromItems(j).Text)) Then al = fromItems(j).Text
            If String.Equals(n.Text, target, StringComparison.OrdinalIgnoreCase) Then
                table = n.Text
                aliasName = If(al, n.Text)
                Return True
            End If
            If al IsNot Nothing AndAlso String.Equals(al, target, StringComparison.OrdinalIgnoreCase) Then
                table = n.Text
                aliasName = al
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>UPDATE t SET … FROM t x JOIN … WHERE … becomes correlated subqueries over the same FROM.</summary>
    Private Shared Function UpdateFrom(x As List(Of Node)) As String
        Dim setIdx As Integer = x.FindIndex(Function(n) n.IsWord("set"))
        Dim fromIdx As Integer = x.FindIndex(Function(n) n.IsWord("from"))
        If setIdx < 0 OrElse fromIdx < setIdx Then Return Translator.Render(x)
        Dim whereIdx As Integer = x.FindIndex(fromIdx, Function(n) n.IsWord("where"))
        Dim i As Integer = 1
        Dim target As String = ReadName(x, i)
        Dim fromItems As List(Of Node) = x.GetRange(fromIdx + 1, If(whereIdx < 0, x.Count, whereIdx) - fromIdx - 1)
        Dim table As String = Nothing, aliasName As String = Nothing
        If Not FindTarget(fromItems, target, table, aliasName) Then Return Translator.Render(x)
        Dim cond As String = If(whereIdx < 0, "1", "(" & Translator.Render(x.GetRange(whereIdx + 1, x.Count - whereIdx - 1)) & ")")
        Dim fromText As String = Translator.Render(fromItems)
        Dim sets As New List(Of String)
        For Each a As List(Of Node) In Translator.SplitArgs(x.GetRange(setIdx + 1, fromIdx - setIdx - 1))
            Dim eq As Integer = a.FindIndex(Function(n) n.IsOp("="))
            Dim col As String = a(eq - 1).Text
            sets.Add(Translator.QuoteName(col) & " = (select " & Translator.Render(a.GetRange(eq + 1, a.Count - eq - 1)) & " from " & fromText &
                     " where " & Translator.QuoteName(aliasName) & ".rowid = tsql_u.rowid and " & cond & ")")
        Next
        Return "update " & Translator.QuoteName(table) & " as tsql_u set " & String.Join(", ", sets) &
               " where tsql_u.rowid in (select " & Translator.QuoteName(aliasName) & ".rowid from " & fromText & " where " & cond & ")"
    End Function

    ''' <summary>DELETE [FROM] t FROM t x JOIN … WHERE … becomes a delete by rowid.</summary>
    Private Shared Function DeleteFrom(x As List(Of Node)) As String
        Dim fromIdx As Integer = x.FindIndex(2, Function(n) n.IsWord("from"))
        If fromIdx < 0 Then Return Translator.Render(x)
        Dim i As Integer = 2
        Dim target As String = ReadName(x, i)
        Dim whereIdx As Integer = x.FindIndex(fromIdx, Function(n) n.IsWord("where"))
        Dim fromItems As List(Of Node) = x.GetRange(fromIdx + 1, If(whereIdx < 0, x.Count, whereIdx) - fromIdx - 1)
        Dim table As String = Nothing, aliasName As String = Nothing
        If Not FindTarget(fromItems, target, table, aliasName) Then Return Translator.Render(x)
        Dim cond As String = If(whereIdx < 0, "1", "(" & Translator.Render(x.GetRange(whereIdx + 1, x.Count - whereIdx - 1)) & ")")
        Return "delete from " & Translator.QuoteName(table) & " where rowid in (select " & Translator.QuoteName(aliasName) & ".rowid from " & Translator.Render(fromItems) & " where " & cond & ")"
    End Function

    Private Shared Function TableHasIdentity(c As Catalog, table As String) As Boolean
        Dim b As Boolean
        If c.HasIdentity.TryGetValue(table, b) Then Return b
        ' A column declared integer with PRIMARY KEY but no IDENTITY counts too: SQLite makes it a
        ' rowid alias that fills itself in when no value is given, where SQL Server would reject
        ' the NULL.
        Dim r As SqliteDb.Result = c.Db.Execute("select count(*) from pragma_table_info(@t) where pk = 1 and upper(type) = 'INTEGER'", New Dictionary(Of String, Object) From {{"@t", table}})
        b = CLng(r.Rows(0)(0)) > 0
        c.HasIdentity(table) = b
        Return b
    End Function

    '--------------------------------------------------------------------------------- DDL
    Private Shared Sub AddConstraint(s As Session, name As String, table As String)
        s.Catalog.Db.Execute("insert or replace into _tsql_constraints (name, tbl) values (@n, @t)", New Dictionary(Of String, Object) From {{"@n", name}, {"@t", table}})
    End Sub

    Private Shared ReadOnly ColumnOptionWords As String() = {"constraint", "not", "null", "primary", "unique", "references", "check", "identity", "collate", "default", "rowguidcol", "sparse", "clustered", "nonclustered", "foreign", "on", "with"}

    ''' <summary>A T-SQL column definition as SQLite's: identity becomes INTEGER PRIMARY KEY AUTOINCREMENT,
    ''' character types compare without case as SQL Server's default collation does.</summary>
    Private Shared Function ColumnDef(s As Session, table As String, d As List(Of Node), tr As Translator, ByRef identity As Boolean, ByRef seed As Long, ByRef hasDefault As Boolean, ByRef notNull As Boolean) As String
        Dim name As String = d(0).Text
        Dim j As Integer = 1
        Dim typeItems As New List(Of Node)
        While j < d.Count AndAlso (typeItems.Count = 0 OrElse d(j).Kind = TK.Group) AndAlso Not (d(j).Kind = TK.Word AndAlso Array.IndexOf(ColumnOptionWords, d(j).Text.ToLowerInvariant()) >= 0)
            typeItems.Add(d(j))
            j += 1
        End While
        Dim typeText As String = Translator.TypeText(typeItems)
        Dim collate As String = Nothing, dflt As String = Nothing, pk As Boolean, unique As Boolean
        identity = False
        seed = 1
        notNull = False
        While j < d.Count
            Dim n As Node = d(j)
            j += 1
            If n.IsWord("identity") Then
                identity = True
                If j < d.Count AndAlso d(j).Kind = TK.Group Then
                    Dim a As List(Of List(Of Node)) = Translator.SplitArgs(d(j).Items)
                    ' Only the seed is read; an increment such as IDENTITY(1, 2) is ignored, and
                    ' each new value is one above the highest used.
                    If a.Count > 0 AndAlso a(0).Count > 0 Then Long.TryParse(Translator.Render(a(0)).Replace(" ", ""), seed)
                    j += 1
                End If
            ElseIf n.IsWord("not") AndAlso j < d.Count AndAlso d(j).IsWord("null") Then
                notNull = True
                j += 1
            ElseIf n.IsWord("primary") Then
                pk = True
                If j < d.Count AndAlso d(j).IsWord("key") Then j += 1
            ElseIf n.IsWord("unique") Then
                unique = True
            ElseIf n.IsWord("constraint") AndAlso j < d.Count Then
                AddConstraint(s, d(j).Text, table)
                j += 1
            ElseIf n.IsWord("collate") AndAlso j < d.Count Then
                collate = d(j).Text
                j += 1
            ElseIf n.IsWord("default") Then
                Dim e As New List(Of Node)
                While j < d.Count AndAlso Not (d(j).Kind = TK.Word AndAlso Array.IndexOf(ColumnOptionWords, d(j).Text.ToLowerInvariant()) >= 0)
                    e.Add(d(j))
                    j += 1
                End While
                dflt = Translator.Render(tr.Xlate(e))
            ElseIf n.IsWord("references") Then
                While j < d.Count AndAlso Not (d(j).Kind = TK.Word AndAlso Array.IndexOf(ColumnOptionWords, d(j).Text.ToLowerInvariant()) >= 0 AndAlso Not d(j).IsWord("on"))
                    j += 1
                End While
                While j + 1 < d.Count AndAlso d(j).IsWord("on")
                    j += 2
                    While j < d.Count AndAlso d(j).IsWord("cascade", "no", "action", "set", "null", "default")
                        j += 1
                    End While
                End While
            ElseIf n.IsWord("check") Then
                If j < d.Count AndAlso d(j).Kind = TK.Group Then j += 1
            End If
        End While
        hasDefault = dflt IsNot Nothing
        ' An IDENTITY column becomes the SQLite primary key, so its values must be unique and it
        ' is reported as int even when declared bigint; in SQL Server an identity column is not a
        ' key unless declared one.
        If identity Then Return Translator.QuoteName(name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        ' The type is passed on as written; SQLite enforces neither length nor type, so a value
        ' too long for varchar(10) is stored whole instead of failing with error 8152 as in SQL
        ' Server.
        Dim sb As New Text.StringBuilder(Translator.QuoteName(name) & " " & typeText)
        Dim m As ColumnMeta = FromDecl("", typeText)
        ' SQLite's NOCASE folds only the ASCII letters A to Z, so accented and other non-ASCII
        ' letters still compare by case, unlike SQL Server's case-insensitive collations.
        If m IsNot Nothing AndAlso m.Type = SqlType.NVarChar AndAlso (collate Is Nothing OrElse collate.ToUpperInvariant().Contains("_CI")) Then sb.Append(" COLLATE NOCASE")
        If notNull Then sb.Append(" NOT NULL")
        If dflt IsNot Nothing Then sb.Append(" DEFAULT (" & dflt & ")")
        If pk Then sb.Append(" PRIMARY KEY")
        If unique Then sb.Append(" UNIQUE")
        Return sb.ToString()
    End Function

    Private Shared Sub ExecCreate(s As Session, st As List(Of Node), tr As Translator, results As List(Of StmtResult))
        If st.Count < 3 Then Throw New TsqlException(102, 15, "Incorrect syntax near 'create'.")
        If st(1).IsWord("table") Then
            Dim i As Integer = 2
            Dim table As String = ReadName(st, i)
            If i >= st.Count OrElse st(i).Kind <> TK.Group Then Throw New TsqlException(102, 15, "Incorrect syntax near '" & table & "'.")
            Dim defs As New List(Of String)
            Dim identityCol As String = Nothing, seed As Long = 1
            Dim tableConstraints As New List(Of List(Of Node))
            For Each d As List(Of Node) In Translator.SplitArgs(st(i).Items)
                If d.Count = 0 Then Continue For
                If d(0).IsWord("constraint", "primary", "unique", "foreign", "check", "index") Then
                    tableConstraints.Add(d)
                Else
                    Dim ident As Boolean, sd As Long, hd As Boolean, nn As Boolean
                    defs.Add(ColumnDef(s, table, d, tr, ident, sd, hd, nn))
                    If ident Then
                        identityCol = d(0).Text
                        seed = sd
                    End If
                End If
            Next
            For Each d As List(Of Node) In tableConstraints
                Dim k As Integer = 0
                If d(0).IsWord("constraint") AndAlso d.Count > 1 Then
                    AddConstraint(s, d(1).Text, table)
                    k = 2
                End If
                If k >= d.Count Then Continue For
                Dim cols As Node = d.Find(Function(n) n.Kind = TK.Group)
                ' Only PRIMARY KEY and UNIQUE table constraints reach SQLite; FOREIGN KEY, CHECK
                ' and INDEX entries are dropped.
                If d(k).IsWord("primary", "unique") AndAlso cols IsNot Nothing Then
                    Dim names As New List(Of String)
                    For Each a As List(Of Node) In Translator.SplitArgs(cols.Items)
                        If a.Count > 0 Then names.Add(Translator.QuoteName(a(0).Text))
                    Next
                    If d(k).IsWord("primary") AndAlso identityCol IsNot Nothing Then
                        If names.Count = 1 AndAlso String.Equals(names(0), Translator.QuoteName(identityCol), StringComparison.OrdinalIgnoreCase) Then Continue For
                        defs.Add("UNIQUE (" & String.Join(", ", names) & ")")
                    Else
                        defs.Add(If(d(k).IsWord("primary"), "PRIMARY KEY (", "UNIQUE (") & String.Join(", ", names) & ")")
                    End If
                End If
            Next
            Run(s, "create table " & Translator.QuoteName(table) & " (" & String.Join(", ", defs) & ")", Nothing, 0, results)
            If identityCol IsNot Nothing AndAlso seed <> 1 Then
                s.Catalog.Db.Execute("insert into sqlite_sequence (name, seq) values (@t, @s)", New Dictionary(Of String, Object) From {{"@t", table}, {"@s", seed - 1}})
            End If
            s.Catalog.HasIdentity.Remove(table)
        ElseIf st(1).IsWord("database") Then
            CreateCatalog(st(2).Text)
            results.Add(New StmtResult)
        ElseIf st(1).IsWord("view") Then
            Run(s, Translator.Render(tr.Xlate(st)), Nothing, 0, results)
        ElseIf st.Exists(Function(n) n.IsWord("index")) Then
            Dim x As New List(Of Node)
            For Each n As Node In st
                If n.IsWord("clustered", "nonclustered") Then Continue For
                x.Add(n)
                ' Everything after the column list is dropped, so INCLUDE columns, a filter WHERE
                ' and WITH options are lost, and a filtered unique index becomes unique over all
                ' rows.
                If n.Kind = TK.Group AndAlso x.Exists(Function(m) m.IsWord("on")) Then Exit For
            Next
            Run(s, Translator.Render(tr.Xlate(x)), Nothing, 0, results)
        Else
            Throw New TsqlException(343, 15, "Unknown object type '" & st(1).Text & "' used in a CREATE, DROP, or ALTER statement.")
        End If
    End Sub

    Private Shared Sub ExecDrop(s As Session, st As List(Of Node), tr As Translator, results As List(Of StmtResult))
        If st.Count > 2 AndAlso st(1).IsWord("table") Then
            Dim i As Integer = 2
            Dim ifExists As Boolean = st(2).IsWord("if") AndAlso st.Count > 3 AndAlso st(3).IsWord("exists")
            If ifExists Then i = 4
            While i < st.Count
                Dim table As String = ReadName(st, i)
                Run(s, "drop table " & If(ifExists, "if exists ", "") & Translator.QuoteName(table), Nothing, 0, results)
                s.Catalog.Db.Execute("delete from _tsql_constraints where tbl = @t", New Dictionary(Of String, Object) From {{"@t", table}})
                s.Catalog.HasIdentity.Remove(table)
                If i < st.Count AndAlso st(i).IsOp(",") Then i += 1 Else Exit While
            End While
        ElseIf st.Count > 2 AndAlso st(1).IsWord("index") Then
            Dim i As Integer = 2
            Dim name As String = ReadName(st, i)
            Run(s, "drop index " & Translator.QuoteName(name), Nothing, 0, results)
        Else
            Run(s, Translator.Render(tr.Xlate(st)), Nothing, 0, results)
        End If
    End Sub

    Private Shared Sub AlterTable(s As Session, st As List(Of Node), tr As Translator, results As List(Of StmtResult))
        Dim i As Integer = 2
        Dim table As String = ReadName(st, i)
        s.Catalog.HasIdentity.Remove(table)
        If i < st.Count AndAlso st(i).IsWord("with") Then i += 2
        If i >= st.Count Then Throw New TsqlException(102, 15, "Incorrect syntax near '" & table & "'.")
        Dim action As Node = st(i)
        Dim rest As List(Of Node) = st.GetRange(i + 1, st.Count - i - 1)
        If action.IsWord("add") Then
            For Each d As List(Of Node) In Translator.SplitArgs(rest)
                If d.Count = 0 Then Continue For
                If d(0).IsWord("constraint") Then
                    If d.Count > 1 Then AddConstraint(s, d(1).Text, table)
                    Continue For
                End If
                If d(0).IsWord("primary", "unique", "foreign", "check") Then Continue For
                Dim ident As Boolean, seed As Long, hasDefault As Boolean, notNull As Boolean
                Dim def As String = ColumnDef(s, table, d, tr, ident, seed, hasDefault, notNull)
                ' SQLite adds a NOT NULL column only with a default; SQL Server does the same on a filled table.
                If notNull AndAlso Not hasDefault Then def = def.Replace(" NOT NULL", "")
                Run(s, "alter table " & Translator.QuoteName(table) & " add column " & def, Nothing, 0, results)
            Next
        ElseIf action.IsWord("alter") AndAlso rest.Count > 2 AndAlso rest(0).IsWord("column") Then
            Dim col As String = rest(1).Text
            Dim typeItems As New List(Of Node)
            For k As Integer = 2 To rest.Count - 1
                ' Only the type is rewritten: NULL, NOT NULL and COLLATE after it are ignored, and
                ' stored values are not converted, whereas SQL Server converts them and applies
                ' the new nullability.
                If rest(k).IsWord("null", "not", "collate") Then Exit For
                typeItems.Add(rest(k))
            Next
            PatchColumnType(s, table, col, Translator.TypeText(typeItems))
            results.Add(New StmtResult)
        ElseIf action.IsWord("drop") Then
            Dim isColumn As Boolean = rest.Count > 0 AndAlso rest(0).IsWord("column")
            If rest.Count > 0 AndAlso rest(0).IsWord("column", "constraint") Then rest.RemoveAt(0)
            Dim ifExists As Boolean = rest.Count > 1 AndAlso rest(0).IsWord("if") AndAlso rest(1).IsWord("exists")
            If ifExists Then rest.RemoveRange(0, 2)
            For Each d As List(Of Node) In Translator.SplitArgs(rest)
                If d.Count = 0 Then Continue For
                If isColumn Then
                    Run(s, "alter table " & Translator.QuoteName(table) & " drop column " & Translator.QuoteName(d(0).Text), Nothing, 0, results)
                    Continue For
                End If
                Dim r As SqliteDb.Result = s.Catalog.Db.Execute("select name from _tsql_constraints where name = @n and tbl = @t", New Dictionary(Of String, Object) From {{"@n", d(0).Text}, {"@t", table}})
                If r.Rows.Count = 0 Then
                    If ifExists Then Continue For
                    results.Add(New StmtResult With {.Error = New TsqlException(3728, 16, "'" & d(0).Text & "' is not a constraint.")})
                    Throw New TsqlException(3727, 16, "Could not drop constraint. See previous errors.")
                End If
                ' Only the recorded name is removed; a UNIQUE or PRIMARY KEY clause stays in the
                ' table's SQL and SQLite keeps enforcing it.
                s.Catalog.Db.Execute("delete from _tsql_constraints where name = @n", New Dictionary(Of String, Object) From {{"@n", d(0).Text}})
            Next
            results.Add(New StmtResult)
        ElseIf action.IsWord("check", "nocheck") Then
            results.Add(New StmtResult)
        Else
            Throw New TsqlException(102, 15, "Incorrect syntax near '" & Translator.Render(action) & "'.")
        End If
    End Sub

    ''' <summary>ALTER COLUMN: SQLite keeps no types to change, so the declared type in the stored
    ''' CREATE TABLE text is rewritten (the writable_schema way that SQLite's documentation gives).</summary>
    Private Shared Sub PatchColumnType(s As Session, table As String, col As String, newType As String)
        Dim db As SqliteDb = s.Catalog.Db
        Dim p As New Dictionary(Of String, Object) From {{"@t", table}}
        Dim r As SqliteDb.Result = db.Execute("select sql, name from sqlite_master where type = 'table' and name = @t collate nocase", p)
        If r.Rows.Count = 0 Then Throw New TsqlException(4902, 16, "Cannot find the object """ & table & """ because it does not exist or you do not have permissions.")
        Dim sql As String = CStr(r.Rows(0)(0))
        Dim rx As New Regex("(" & Regex.Escape(Translator.QuoteName(col)) & "\s+)([A-Za-z_]+(?:\s*\([^)]*\))?)", RegexOptions.IgnoreCase)
        If Not rx.IsMatch(sql) Then Throw New TsqlException(4924, 16, "ALTER TABLE ALTER COLUMN failed because column '" & col & "' does not exist in table '" & table & "'.")
        sql = rx.Replace(sql, "${1}" & newType, 1)
        Dim v As Long = CLng(db.Execute("pragma schema_version", Nothing).Rows(0)(0))
        db.Execute("pragma writable_schema = on", Nothing)
        Try
            db.Execute("update sqlite_master set sql = @s where type = 'table' and name = @t", New Dictionary(Of String, Object) From {{"@s", sql}, {"@t", CStr(r.Rows(0)(1))}})
            db.Execute("pragma schema_version = " & (v + 1).ToString(), Nothing)
        Finally
            db.Execute("pragma writable_schema = off", Nothing)
        End Try
    End Sub

    '--------------------------------------------------------------------------------- procedures
    Private Shared Sub ExecProcedure(s As Session, st As List(Of Node), results As List(Of StmtResult))
        Dim i As Integer = 1
        If i < st.Count AndAlso st(i).Kind = TK.Var AndAlso i + 1 < st.Count AndAlso st(i + 1).IsOp("=") Then i += 2
        Dim name As String = ReadName(st, i)
        Dim args As List(Of List(Of Node)) = Translator.SplitArgs(st.GetRange(i, st.Count - i))
        Select Case name.ToLowerInvariant()
            Case "sp_helpdb"
                Dim cols As New List(Of ColumnMeta) From {
                    New ColumnMeta("name", SqlType.NVarChar, 128), New ColumnMeta("db_size", SqlType.NVarChar, 13), New ColumnMeta("owner", SqlType.NVarChar, 128),
                    New ColumnMeta("dbid", SqlType.Int), New ColumnMeta("created", SqlType.NVarChar, 11), New ColumnMeta("status", SqlType.NVarChar, 600),
                    New ColumnMeta("compatibility_level", SqlType.Int)}
                Dim rows As New List(Of Object())
                Dim id As Integer = 1
                For Each n As String In SystemDbs
                    rows.Add(New Object() {n, "      2.00 MB", "sa", CLng(id), "Apr  8 2003", "Status=ONLINE", 90L})
                    id += 1
                Next
                For Each f As String In UserCatalogFiles()
                    rows.Add(New Object() {Path.GetFileNameWithoutExtension(f), (New FileInfo(f).Length / 1048576.0).ToString("0.00", TsqlValues.Inv).PadLeft(10) & " MB", "sa", CLng(id),
                             TsqlValues.FormatDate(File.GetCreationTime(f), 0).Substring(0, 11), "Status=ONLINE", 90L})
                    id += 1
                Next
                If args.Count > 0 AndAlso args(0).Count > 0 Then rows.RemoveAll(Function(r) Not String.Equals(CStr(r(0)), args(0)(0).Text, StringComparison.OrdinalIgnoreCase))
                results.Add(New StmtResult With {.Columns = cols, .Rows = rows, .Count = rows.Count, .CurCmd = StmtResult.CmdSelect})
            ' sp_who gets the same columns as sp_who2 here; SQL Server's sp_who returns its own
            ' set (ecid, blk, cmd and others).
            Case "sp_who2", "sp_who"
                Dim cols As New List(Of ColumnMeta)
                For Each c As String In {"SPID", "Status", "Login", "HostName", "BlkBy", "DBName", "Command", "CPUTime", "DiskIO", "LastBatch", "ProgramName", "SPID"}
                    cols.Add(New ColumnMeta(c, SqlType.NVarChar, 128))
                Next
                cols.Add(New ColumnMeta("REQUESTID", SqlType.Int))
                Dim rows As New List(Of Object())
                SyncLock Sessions
                    For Each x As Session In Sessions
                        rows.Add(New Object() {x.Spid.ToString().PadRight(5), If(x Is s, "RUNNABLE", "sleeping"), x.Login, x.Host, "  .", x.Catalog.Name,
                                 If(x Is s, "SELECT INTO", "AWAITING COMMAND"), "0", "0", x.LastBatch.ToString("MM/dd HH:mm:ss", TsqlValues.Inv), x.App, x.Spid.ToString().PadRight(5), 0L})
                    Next
                End SyncLock
                results.Add(New StmtResult With {.Columns = cols, .Rows = rows, .Count = rows.Count, .CurCmd = StmtResult.CmdSelect})
            Case "sp_executesql"
                If args.Count = 0 OrElse args(0).Count <> 1 OrElse args(0)(0).Kind <> TK.Str Then Throw New TsqlException(214, 16, "Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'.")
                Dim p As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For k As Integer = 2 To args.Count - 1
                    Dim a As List(Of Node) = args(k)
                    If a.Count >= 3 AndAlso a(0).Kind = TK.Var AndAlso a(1).IsOp("=") Then
                        Dim v As SqliteDb.Result = s.Catalog.Db.Execute("select " & Translator.Render(NewTranslator(s).Xlate(a.GetRange(2, a.Count - 2))), Nothing)
                        p(a(0).Text) = v.Rows(0)(0)
                    End If
                Next
                ' The inner statements share the caller's session, so a USE inside changes its
                ' catalog after the call, where SQL Server restores it; OUTPUT parameters are not
                ' returned and the parameter declaration list is not read.
                For Each inner As List(Of Node) In Translator.SplitStatements(Translator.Nest(Translator.Tokenize(args(0)(0).Text)))
                    ExecStatement(s, inner, p, results)
                Next
            Case "sp_rename"
                If args.Count < 2 Then Throw New TsqlException(201, 16, "Procedure or function 'sp_rename' expects parameter '@newname', which was not supplied.")
                Dim oldName As String = args(0)(0).Text, newName As String = args(1)(0).Text
                ' A dotted name is always taken as table.column, so 'dbo.t' renames column t of a
                ' table dbo here, whereas SQL Server renames table t.
                If oldName.Contains(".") Then
                    Dim parts As String() = oldName.Split("."c)
                    Run(s, "alter table " & Translator.QuoteName(parts(parts.Length - 2).Trim("["c, "]"c)) & " rename column " & Translator.QuoteName(parts(parts.Length - 1).Trim("["c, "]"c)) & " to " & Translator.QuoteName(newName), Nothing, 0, results)
                Else
                    Run(s, "alter table " & Translator.QuoteName(oldName.Trim("["c, "]"c)) & " rename to " & Translator.QuoteName(newName), Nothing, 0, results)
                End If
                s.Catalog.HasIdentity.Clear()
            Case Else
                Throw New TsqlException(2812, 16, "Could not find stored procedure '" & name & "'.")
        End Select
    End Sub
End Class
