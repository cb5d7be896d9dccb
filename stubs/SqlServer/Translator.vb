' Stands in for SQL Server: reads T-SQL into tokens and parenthesised groups and rewrites the
' constructs that SQLite lacks (top n, convert/cast, IsNull, `+`, dbo./[names], FOR XML PATH(''),
' INFORMATION_SCHEMA, master..sysdatabases …) into SQLite SQL and the stand-in's tsql_* functions.
Imports System.Text

Friend Enum TK
    Word
    Quoted
    Str
    Num
    Var
    Op
    Raw
    Group
    CaseBlock
End Enum

Friend Class Node
    Public Kind As TK
    Public Text As String
    Public Items As List(Of Node)

    Public Sub New(kind As TK, text As String, Optional items As List(Of Node) = Nothing)
        Me.Kind = kind
        Me.Text = text
        Me.Items = items
    End Sub

    Public Function IsWord(ParamArray words As String()) As Boolean
        If Kind <> TK.Word Then Return False
        For Each w As String In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function

    ''' <summary>A name: a word or a [quoted] identifier.</summary>
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.Quoted
        End Get
    End Property

    Public Function NameIs(s As String) As Boolean
        Return IsName AndAlso String.Equals(Text, s, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Ends an operand: a name, literal, group or rewritten piece.</summary>
    Public ReadOnly Property EndsOperand As Boolean
        Get
            Select Case Kind
                Case TK.Word : Return Not Translator.Keywords.Contains(Text)
                Case TK.Op : Return False
                Case Else : Return True
            End Select
        End Get
    End Property
End Class

Friend Class Translator
    Public Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "select", "from", "where", "and", "or", "not", "as", "on", "join", "inner", "left", "right", "outer", "full", "cross",
        "group", "by", "order", "having", "union", "all", "distinct", "when", "then", "else", "between", "like", "in", "is",
        "set", "values", "into", "insert", "update", "delete", "asc", "desc", "limit", "exists", "escape", "top", "with", "collate",
        "case", "end", "except", "intersect"}

    ''' <summary>Things of the catalog that translation needs (catalog name, list of catalogs).</summary>
    Public CatalogName As String = "master"
    ''' <summary>
    ''' SQL Server's database list has a row for each database on the server, but here the default
    ''' function gives one fixed row for master, and both sysdatabases and sys.databases are
    ''' replaced by whatever this function returns.
    ''' </summary>
    Public Databases As Func(Of String) = Function() "(select 'master' as name, 1 as dbid, '2000-01-01 00:00:00.000' as crdate)"

    '--------------------------------------------------------------------------------- tokens
    Public Shared Function Tokenize(sql As String) As List(Of Node)
        Dim r As New List(Of Node)
        Dim i As Integer = 0, n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf
                    i += 1
                End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e As Integer = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                ' An N prefix is dropped, so N'…' and '…' become the same Str token, whereas SQL
                ' Server types the first as nvarchar and the second as varchar.
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            sb.Append("'"c)
                            i += 2
                        Else
                            Exit While
                        End If
                    Else
                        sb.Append(sql(i))
                        i += 1
                    End If
                End While
                If i >= n Then Throw New TsqlException(105, 15, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                i += 1
                r.Add(New Node(TK.Str, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close As Char = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then
                            sb.Append(close)
                            i += 2
                        Else
                            Exit While
                        End If
                    Else
                        sb.Append(sql(i))
                        i += 1
                    End If
                End While
                i += 1
                r.Add(New Node(TK.Quoted, sb.ToString()))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim s As Integer = i
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i))
                        i += 1
                    End While
                Else
                    While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                        i += 1
                    End While
                    If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse ((sql(i + 1) = "+"c OrElse sql(i + 1) = "-"c) AndAlso i + 2 < n AndAlso Char.IsDigit(sql(i + 2)))) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(sql(i))
                            i += 1
                        End While
                    End If
                End If
                r.Add(New Node(TK.Num, sql.Substring(s, i - s)))
            ElseIf c = "@"c Then
                Dim s As Integer = i
                i += 1
                If i < n AndAlso sql(i) = "@"c Then i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c)
                    i += 1
                End While
                r.Add(New Node(TK.Var, sql.Substring(s, i - s)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim s As Integer = i
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c OrElse sql(i) = "@"c)
                    i += 1
                End While
                r.Add(New Node(TK.Word, sql.Substring(s, i - s)))
            Else
                Dim two As String = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
                    r.Add(New Node(TK.Op, two))
                    i += 2
                Else
                    r.Add(New Node(TK.Op, c.ToString()))
                    i += 1
                End If
            End If
        End While
        Return r
    End Function

    ''' <summary>Nests the tokens by parentheses and CASE … END.</summary>
    Public Shared Function Nest(tokens As List(Of Node)) As List(Of Node)
        Dim pos As Integer = 0
        Dim r As List(Of Node) = NestUntil(tokens, pos, False)
        If pos < tokens.Count Then Throw New TsqlException(102, 15, "Incorrect syntax near ')'.")
        Return r
    End Function

    Private Shared Function NestUntil(tokens As List(Of Node), ByRef pos As Integer, inGroup As Boolean) As List(Of Node)
        Dim r As New List(Of Node)
        While pos < tokens.Count
            Dim t As Node = tokens(pos)
            If t.IsOp(")") Then
                If inGroup Then Return GroupCases(r)
                Throw New TsqlException(102, 15, "Incorrect syntax near ')'.")
            End If
            pos += 1
            If t.IsOp("(") Then
                Dim g As List(Of Node) = NestUntil(tokens, pos, True)
                If pos >= tokens.Count Then Throw New TsqlException(102, 15, "Incorrect syntax near '('.")
                pos += 1
                r.Add(New Node(TK.Group, Nothing, g))
            Else
                r.Add(t)
            End If
        End While
        If inGroup Then Return r
        Return GroupCases(r)
    End Function

    Private Shared Function GroupCases(items As List(Of Node)) As List(Of Node)
        Dim r As New List(Of Node)
        Dim i As Integer = 0
        While i < items.Count
            If items(i).IsWord("case") Then
                Dim depth As Integer = 0, j As Integer = i
                While j < items.Count
                    If items(j).IsWord("case") Then depth += 1
                    If items(j).IsWord("end") Then
                        depth -= 1
                        If depth = 0 Then Exit While
                    End If
                    j += 1
                End While
                If j >= items.Count Then Throw New TsqlException(156, 15, "Incorrect syntax near the keyword 'case'.")
                r.Add(New Node(TK.CaseBlock, Nothing, GroupCases(items.GetRange(i + 1, j - i - 1))))
                i = j + 1
            Else
                r.Add(items(i))
                i += 1
            End If
        End While
        Return r
    End Function

    ''' <summary>Splits a batch into statements: at depth-0 semicolons, and where a keyword begins a
    ''' new statement (T-SQL needs no semicolons between them).</summary>
    Public Shared Function SplitStatements(items As List(Of Node)) As List(Of List(Of Node))
        Dim r As New List(Of List(Of Node))
        Dim cur As New List(Of Node)
        For i As Integer = 0 To items.Count - 1
            Dim n As Node = items(i)
            If n.IsOp(";") Then
                If cur.Count > 0 Then r.Add(cur)
                cur = New List(Of Node)
                Continue For
            End If
            If cur.Count > 0 AndAlso StartsStatement(cur, items, i) Then
                r.Add(cur)
                cur = New List(Of Node)
            End If
            cur.Add(n)
        Next
        If cur.Count > 0 Then r.Add(cur)
        Return r
    End Function

    Private Shared Function StartsStatement(cur As List(Of Node), items As List(Of Node), i As Integer) As Boolean
        Dim n As Node = items(i)
        If n.Kind <> TK.Word Then Return False
        Dim prev As Node = cur(cur.Count - 1)
        Dim nx As Node = If(i + 1 < items.Count, items(i + 1), Nothing)
        Dim head As Node = cur(0)
        Select Case n.Text.ToLowerInvariant()
            Case "insert", "exec", "execute", "declare", "print", "use", "truncate", "if", "commit", "rollback", "go"
                Return Not prev.IsWord("instead", "of", "grant")
            Case "begin"
                Return nx IsNot Nothing AndAlso nx.IsWord("tran", "transaction")
            Case "create"
                Return True
            Case "alter", "drop"
                Return nx IsNot Nothing AndAlso nx.IsWord("table", "view", "index", "database", "procedure", "proc", "function", "trigger")
            Case "delete", "update"
                Return Not prev.IsWord("on", "for")
            Case "select"
                If prev.IsWord("union", "all", "except", "intersect", "as") Then Return False
                If head.IsWord("insert") AndAlso Not cur.Exists(Function(x) x.IsWord("values", "select")) Then Return False
                If head.IsWord("with") AndAlso Not cur.Exists(Function(x) x.IsWord("select")) Then Return False
                Return True
            Case "set"
                If prev.IsWord("delete", "update") Then Return False
                If head.IsWord("update") AndAlso Not cur.Exists(Function(x) x.IsWord("set")) Then Return False
                Return True
            Case "with"
                Return nx IsNot Nothing AndAlso nx.IsName AndAlso i + 2 < items.Count AndAlso (items(i + 2).IsWord("as") OrElse items(i + 2).Kind = TK.Group)
        End Select
        Return False
    End Function

    Public Shared Function SplitArgs(items As List(Of Node)) As List(Of List(Of Node))
        Dim r As New List(Of List(Of Node))
        Dim cur As New List(Of Node)
        For Each n As Node In items
            If n.IsOp(",") Then
                r.Add(cur)
                cur = New List(Of Node)
            Else
                cur.Add(n)
            End If
        Next
        If cur.Count > 0 OrElse r.Count > 0 Then r.Add(cur)
        Return r
    End Function

    '--------------------------------------------------------------------------------- rendering
    Public Shared Function Render(items As IEnumerable(Of Node)) As String
        Dim sb As New StringBuilder
        For Each n As Node In items
            If sb.Length > 0 Then sb.Append(" "c)
            sb.Append(Render(n))
        Next
        Return sb.ToString()
    End Function

    Public Shared Function Render(n As Node) As String
        Select Case n.Kind
            Case TK.Quoted : Return QuoteName(n.Text)
            Case TK.Str : Return QuoteString(n.Text)
            Case TK.Group : Return "(" & Render(n.Items) & ")"
            Case TK.CaseBlock : Return "case " & Render(n.Items) & " end"
            Case TK.Word
                If n.Text.StartsWith("#") Then Return QuoteName(n.Text)
                Return n.Text
            Case Else : Return n.Text
        End Select
    End Function

    Public Shared Function QuoteName(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

    Public Shared Function QuoteString(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>The T-SQL text of a type as written: "nvarchar(50)", "decimal(18,6)".</summary>
    Public Shared Function TypeText(items As List(Of Node)) As String
        Dim sb As New StringBuilder
        For Each n As Node In items
            If n.Kind = TK.Group Then
                sb.Append("(")
                For Each a As Node In n.Items
                    sb.Append(a.Text)
                Next
                sb.Append(")")
            Else
                If sb.Length > 0 Then sb.Append(" ")
                sb.Append(n.Text)
            End If
        Next
        Return sb.ToString().ToLowerInvariant()
    End Function

    '--------------------------------------------------------------------------------- expressions
    Private Shared ReadOnly SameFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "upper", "lower", "ltrim", "rtrim", "replace", "abs", "round", "coalesce", "count", "sum", "min", "max", "avg", "nullif"}

    ''' <summary>Rewrites one statement or expression sequence (and what it holds) for SQLite.</summary>
    Public Function Xlate(items As List(Of Node)) As List(Of Node)
        Dim r As New List(Of Node)
        Dim topExpr As String = Nothing
        Dim forXml As Boolean = False
        Dim i As Integer = 0
        While i < items.Count
            Dim n As Node = items(i)
            Dim nx As Node = If(i + 1 < items.Count, items(i + 1), Nothing)
            ' db..object and db.dbo.object: the catalog part goes
            If n.IsName AndAlso nx IsNot Nothing AndAlso nx.IsOp(".") AndAlso i + 3 < items.Count AndAlso items(i + 2).IsOp(".") Then
                If items(i + 3).NameIs("sysdatabases") Then
                    r.Add(New Node(TK.Raw, Databases()))
                    i += 4
                Else
                    i += 3
                End If
                Continue While
            End If
            If n.IsName AndAlso nx IsNot Nothing AndAlso nx.IsOp(".") AndAlso i + 3 < items.Count AndAlso items(i + 2).NameIs("dbo") AndAlso items(i + 3).IsOp(".") Then
                i += 2
                Continue While
            End If
            If (n.NameIs("dbo") OrElse n.NameIs("sys")) AndAlso nx IsNot Nothing AndAlso nx.IsOp(".") AndAlso i + 2 < items.Count AndAlso items(i + 2).IsName Then
                If n.NameIs("sys") AndAlso items(i + 2).NameIs("databases") Then
                    r.Add(New Node(TK.Raw, Databases()))
                    i += 3
                    Continue While
                End If
                If n.NameIs("dbo") Then
                    i += 2
                    Continue While
                End If
            End If
            If n.NameIs("INFORMATION_SCHEMA") AndAlso nx IsNot Nothing AndAlso nx.IsOp(".") AndAlso i + 2 < items.Count Then
                If items(i + 2).NameIs("TABLES") Then
                    r.Add(New Node(TK.Raw, "(" & TablesView() & ")"))
                    i += 3
                    Continue While
                ElseIf items(i + 2).NameIs("COLUMNS") Then
                    r.Add(New Node(TK.Raw, "(" & ColumnsView() & ")"))
                    i += 3
                    Continue While
                End If
            End If
            If n.NameIs("sysdatabases") AndAlso (r.Count = 0 OrElse Not r(r.Count - 1).IsOp(".")) Then
                r.Add(New Node(TK.Raw, Databases()))
                i += 1
                Continue While
            End If
            If n.Kind = TK.Word AndAlso nx IsNot Nothing AndAlso nx.Kind = TK.Group AndAlso (r.Count = 0 OrElse Not r(r.Count - 1).IsOp(".")) Then
                Dim f As Node = FunctionCall(n.Text, nx.Items)
                If f IsNot Nothing Then
                    r.Add(f)
                    i += 2
                    Continue While
                End If
            End If
            If n.IsWord("top") AndAlso nx IsNot Nothing AndAlso (nx.Kind = TK.Num OrElse nx.Kind = TK.Group OrElse nx.Kind = TK.Var) Then
                topExpr = If(nx.Kind = TK.Group, "(" & Render(Xlate(nx.Items)) & ")", nx.Text)
                i += 2
                ' PERCENT is skipped and the number is kept as a row count, so TOP 10 PERCENT
                ' becomes limit 10, while SQL Server returns that percentage of the result rows.
                If i < items.Count AndAlso items(i).IsWord("percent") Then i += 1
                Continue While
            End If
            ' Everything after FOR XML is dropped, so PATH('row'), ROOT or TYPE have no effect
            ' here, while SQL Server uses them to name the row and root elements and to choose the
            ' result type. Rows are always joined with an empty separator.
            If n.IsWord("for") AndAlso nx IsNot Nothing AndAlso nx.IsWord("xml") Then
                forXml = True
                Exit While
            End If
            Select Case n.Kind
                Case TK.Var
                    Select Case n.Text.ToLowerInvariant()
                        Case "@@identity" : r.Add(New Node(TK.Raw, "tsql_identity()"))
                        Case "@@rowcount" : r.Add(New Node(TK.Raw, "changes()"))
                        ' Both always become 0, while SQL Server gives the last statement's error
                        ' number and the count of open transactions.
                        Case "@@error", "@@trancount" : r.Add(New Node(TK.Raw, "0"))
                        Case "@@spid" : r.Add(New Node(TK.Raw, "tsql_spid()"))
                        Case "@@version" : r.Add(New Node(TK.Str, "Microsoft SQL Server 2005 - 9.00.5000.00 (stand-in over SQLite)"))
                        Case "@@servername" : r.Add(New Node(TK.Str, Environment.MachineName))
                        Case Else : r.Add(n)
                    End Select
                Case TK.Str
                    Dim d As String = TsqlValues.DateLiteral(n.Text)
                    r.Add(If(d Is Nothing, n, New Node(TK.Str, d)))
                Case TK.Group
                    r.Add(New Node(TK.Group, Nothing, Xlate(n.Items)))
                Case TK.CaseBlock
                    r.Add(New Node(TK.CaseBlock, Nothing, Xlate(n.Items)))
                Case Else
                    r.Add(n)
            End Select
            i += 1
        End While
        r = RewritePlus(r)
        If topExpr IsNot Nothing Then
            Dim u As Integer = r.FindIndex(Function(x) x.IsWord("union", "except", "intersect"))
            Dim lim As New Node(TK.Raw, "limit " & topExpr)
            If u < 0 Then r.Add(lim) Else r.Insert(u, lim)
        End If
        If forXml Then
            Dim k As Integer = r.FindIndex(Function(x) x.Kind = TK.Quoted AndAlso x.Text = "text()")
            If k >= 0 Then
                r(k) = New Node(TK.Word, "tsql_v")
            Else
                Dim f As Integer = r.FindIndex(Function(x) x.IsWord("from"))
                If f < 0 Then r.Add(New Node(TK.Raw, "as tsql_v")) Else r.Insert(f, New Node(TK.Raw, "as tsql_v"))
            End If
            r.Insert(0, New Node(TK.Raw, "select group_concat(tsql_xml(tsql_v), '') from ("))
            r.Add(New Node(TK.Raw, ")"))
        End If
        Return r
    End Function

    Private Function Arg(items As List(Of Node)) As String
        Return Render(Xlate(items))
    End Function

    Private Function FunctionCall(name As String, args As List(Of Node)) As Node
        Dim a As List(Of List(Of Node)) = SplitArgs(args)
        Dim lname As String = name.ToLowerInvariant()
        Select Case lname
            Case "convert"
                If a.Count < 2 Then Return Nothing
                Return New Node(TK.Raw, "tsql_convert(" & QuoteString(TypeText(a(0))) & ", " & Arg(a(1)) & ", " & If(a.Count > 2, Arg(a(2)), "NULL") & ")")
            Case "cast"
                Dim k As Integer = args.FindLastIndex(Function(x) x.IsWord("as"))
                If k < 0 Then Return Nothing
                Return New Node(TK.Raw, "tsql_convert(" & QuoteString(TypeText(args.GetRange(k + 1, args.Count - k - 1))) & ", " & Arg(args.GetRange(0, k)) & ", NULL)")
            Case "dateadd", "datediff", "datepart", "datename"
                Dim s As New StringBuilder("tsql_" & lname & "(")
                For j As Integer = 0 To a.Count - 1
                    If j > 0 Then s.Append(", ")
                    If j = 0 AndAlso a(0).Count = 1 AndAlso a(0)(0).IsName Then s.Append(QuoteString(a(0)(0).Text)) Else s.Append(Arg(a(j)))
                Next
                Return New Node(TK.Raw, s.Append(")").ToString())
        End Select
        Dim mapped As String = Nothing
        Select Case lname
            ' SQLite's ifnull returns the replacement with its own type, whereas SQL Server's
            ' ISNULL converts the replacement to the type of the first argument.
            Case "isnull" : mapped = "ifnull"
            Case "getdate", "current_timestamp", "sysdatetime" : mapped = "tsql_getdate"
            Case "getutcdate", "sysutcdatetime" : mapped = "tsql_getutcdate"
            Case "len" : mapped = "tsql_len"
            ' SQLite's length counts characters for text, while DATALENGTH counts bytes, which is
            ' two per character for nvarchar in SQL Server.
            Case "datalength" : mapped = "length"
            Case "substring" : mapped = "substr"
            Case "charindex" : mapped = "tsql_charindex"
            Case "left" : mapped = "tsql_left"
            Case "right" : mapped = "tsql_right"
            Case "year" : mapped = "tsql_year"
            Case "month" : mapped = "tsql_month"
            Case "day" : mapped = "tsql_day"
            ' Any argument is dropped and both give the same value, while in SQL Server
            ' IDENT_CURRENT returns the last identity for the named table in any session, and
            ' SCOPE_IDENTITY is limited to the current scope.
            Case "scope_identity", "ident_current" : Return New Node(TK.Raw, "tsql_identity()")
            ' The database id argument is ignored and the name in CatalogName is always returned,
            ' while SQL Server's DB_NAME(id) returns the name of the database with that id.
            Case "db_name" : Return New Node(TK.Raw, QuoteString(CatalogName))
            Case "newid" : mapped = "tsql_newid"
            Case "floor" : mapped = "tsql_floor"
            Case "ceiling" : mapped = "tsql_ceiling"
            Case "space" : mapped = "tsql_space"
            Case "replicate" : mapped = "tsql_replicate"
            Case "isnumeric" : mapped = "tsql_isnumeric"
            Case "object_id" : mapped = "tsql_object_id"
            Case "str" : mapped = "tsql_str"
            Case Else
                If SameFunctions.Contains(lname) Then mapped = lname
        End Select
        If mapped Is Nothing Then Return Nothing
        Dim sb As New StringBuilder(mapped & "(")
        For j As Integer = 0 To a.Count - 1
            If j > 0 Then sb.Append(", ")
            sb.Append(Arg(a(j)))
        Next
        Return New Node(TK.Raw, sb.Append(")").ToString())
    End Function

    ''' <summary>`a + b` becomes tsql_add(a, b): it joins strings and adds numbers, as T-SQL does by type.</summary>
    Private Shared Function RewritePlus(items As List(Of Node)) As List(Of Node)
        If Not items.Exists(Function(x) x.IsOp("+")) Then Return items
        Dim r As New List(Of Node)
        Dim run As New List(Of Node)
        For Each n As Node In items
            If IsBoundary(n) Then
                r.AddRange(RewriteRun(run))
                run = New List(Of Node)
                r.Add(n)
            Else
                run.Add(n)
            End If
        Next
        r.AddRange(RewriteRun(run))
        Return r
    End Function

    Private Shared Function IsBoundary(n As Node) As Boolean
        If n.Kind = TK.Op Then Return n.Text = "," OrElse n.Text = "=" OrElse n.Text = "<" OrElse n.Text = ">" OrElse n.Text = "<=" OrElse n.Text = ">=" OrElse n.Text = "<>" OrElse n.Text = "!=" OrElse n.Text = "!<" OrElse n.Text = "!>" OrElse n.Text = ";"
        Return n.Kind = TK.Word AndAlso Keywords.Contains(n.Text)
    End Function

    Private Shared Function RewriteRun(run As List(Of Node)) As List(Of Node)
        Dim operands As New List(Of List(Of Node))
        Dim ops As New List(Of String)
        Dim cur As New List(Of Node)
        Dim hasPlus As Boolean = False
        For Each n As Node In run
            If (n.IsOp("+") OrElse n.IsOp("-")) AndAlso cur.Count > 0 AndAlso cur(cur.Count - 1).EndsOperand Then
                If n.Text = "+" Then hasPlus = True
                operands.Add(cur)
                ops.Add(n.Text)
                cur = New List(Of Node)
            Else
                cur.Add(n)
            End If
        Next
        operands.Add(cur)
        If Not hasPlus Then Return run
        ' An alias written without AS after the last operand stays outside.
        Dim aliasNode As Node = Nothing
        Dim last As List(Of Node) = operands(operands.Count - 1)
        If last.Count >= 2 AndAlso last(last.Count - 1).IsName AndAlso last(last.Count - 2).EndsOperand Then
            aliasNode = last(last.Count - 1)
            last.RemoveAt(last.Count - 1)
        End If
        Dim expr As String = Render(operands(0))
        For k As Integer = 0 To ops.Count - 1
            If ops(k) = "+" Then
                expr = "tsql_add(" & expr & ", " & Render(operands(k + 1)) & ")"
            Else
                expr = "(" & expr & " - " & Render(operands(k + 1)) & ")"
            End If
        Next
        Dim r As New List(Of Node) From {New Node(TK.Raw, expr)}
        If aliasNode IsNot Nothing Then r.Add(aliasNode)
        Return r
    End Function

    '--------------------------------------------------------------------------------- catalog views
    Private Function TablesView() As String
        ' TABLE_SCHEMA is always 'dbo' here and the rows come from sqlite_master, while SQL Server
        ' reports each table's real schema.
        Return "select " & QuoteString(CatalogName) & " collate nocase as TABLE_CATALOG, 'dbo' collate nocase as TABLE_SCHEMA, name collate nocase as TABLE_NAME, " &
               "(case type when 'view' then 'VIEW' else 'BASE TABLE' end) collate nocase as TABLE_TYPE from sqlite_master " &
               "where type in ('table', 'view') and name not like 'sqlite!_%' escape '!' and name not like '!_tsql%' escape '!'"
    End Function

    Private Function ColumnsView() As String
        Return "select " & QuoteString(CatalogName) & " collate nocase as TABLE_CATALOG, 'dbo' collate nocase as TABLE_SCHEMA, m.name collate nocase as TABLE_NAME, " &
               "p.name collate nocase as COLUMN_NAME, p.cid + 1 as ORDINAL_POSITION, " &
               "(case when p.dflt_value is null then null else '(' || p.dflt_value || ')' end) as COLUMN_DEFAULT, " &
               "(case when p.""notnull"" = 0 and p.pk = 0 then 'YES' else 'NO' end) as IS_NULLABLE, " &
               "tsql_coltype(p.type) as DATA_TYPE, tsql_collen(p.type) as CHARACTER_MAXIMUM_LENGTH, tsql_coloctet(p.type) as CHARACTER_OCTET_LENGTH, " &
               "tsql_colprec(p.type) as NUMERIC_PRECISION, tsql_colradix(p.type) as NUMERIC_PRECISION_RADIX, tsql_colscale(p.type) as NUMERIC_SCALE, " &
               "tsql_coldtprec(p.type) as DATETIME_PRECISION, null as CHARACTER_SET_CATALOG, null as CHARACTER_SET_SCHEMA, " &
               "(case when tsql_collen(p.type) is null then null else 'UNICODE' end) as CHARACTER_SET_NAME, null as COLLATION_CATALOG, null as COLLATION_SCHEMA, " &
               "(case when tsql_collen(p.type) is null then null else 'SQL_Latin1_General_CP1_CI_AS' end) as COLLATION_NAME, " &
               "null as DOMAIN_CATALOG, null as DOMAIN_SCHEMA, null as DOMAIN_NAME " &
               "from sqlite_master m join pragma_table_info(m.name) p " &
               "where m.type in ('table', 'view') and m.name not like 'sqlite!_%' escape '!' and m.name not like '!_tsql%' escape '!'"
    End Function
End Class
