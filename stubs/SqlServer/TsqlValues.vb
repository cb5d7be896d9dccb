' Stands in for SQL Server: T-SQL's values and built-in functions (convert styles, dates, `+`)
' over SQLite values. Dates are kept as text 'yyyy-MM-dd HH:mm:ss.fff'.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>An error as SQL Server reports it (number, severity class, text).</summary>
Friend Class TsqlException
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte
    Public Sub New(number As Integer, severity As Byte, msg As String)
        MyBase.New(msg)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class

Friend Module TsqlValues
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly Months As String() = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
    Private ReadOnly CanonicalDate As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$")
    Private ReadOnly Base1900 As New Date(1900, 1, 1)
    ' A decimal result carries this subtype plus its scale, so that a later conversion to text
    ' writes its fixed decimals (convert(decimal(10,3), x) → '0.050').
    Public Const DecimalSubtype As Integer = 100

    Private ReadOnly DateFormats As String() = {
        "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd H:mm:ss", "yyyy-MM-dd H:mm", "yyyy-MM-dd",
        "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd H:mm:ss.FFF", "yyyyMMdd H:mm:ss", "yyyyMMdd H:mm", "yyyyMMdd",
        "yyyy/MM/dd H:mm:ss", "yyyy/MM/dd", "yyyy.MM.dd", "d.M.yyyy H:mm:ss", "d.M.yyyy H:mm", "d.M.yyyy", "d.M.yy", "M/d/yyyy H:mm:ss", "M/d/yyyy",
        "MMM d yyyy h:mmtt", "MMM d yyyy h:mm:ss:ffftt", "MMM d yyyy", "d MMM yyyy", "d MMM yyyy H:mm:ss:fff", "H:mm:ss", "H:mm"}

    Public Function DateText(d As Date) As String
        ' Dates are kept to whole milliseconds here, unlike SQL Server: its datetime rounds to
        ' steps of .000, .003 and .007 seconds, and its datetime2 keeps up to seven fractional
        ' digits.
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function IsDateText(s As String) As Boolean
        Return s IsNot Nothing AndAlso s.Length = 23 AndAlso CanonicalDate.IsMatch(s)
    End Function

    ''' <summary>A date literal as the code writes them ('yyyyMMdd hh:mm:ss', 'yyyy-MM-dd'), else Nothing.</summary>
    Public Function DateLiteral(s As String) As String
        If Not Regex.IsMatch(s, "^(\d{8}|\d{4}-\d{2}-\d{2})( \d{1,2}:\d{2}(:\d{2}(\.\d{1,7})?)?)?$") Then Return Nothing
        Dim d As Date
        If TryDate(s, d) Then Return DateText(d)
        Return Nothing
    End Function

    Public Function TryDate(v As Object, ByRef d As Date, Optional style As Integer = -1) As Boolean
        If v Is Nothing Then Return False
        If TypeOf v Is Long OrElse TypeOf v Is Double Then
            Try
                d = Base1900.AddDays(CDbl(v))
                Return True
            Catch
                Return False
            End Try
        End If
        Dim s As String = Regex.Replace(v.ToString().Trim(), "\s+", " ")
        If s = "" Then
            d = Base1900
            Return True
        End If
        Select Case style
            Case 3, 103, 4, 104, 5, 105
                If Date.TryParseExact(s, {"d/M/yyyy", "d.M.yyyy", "d-M-yyyy", "d/M/yy", "d.M.yy", "d-M-yy", "d.M.yyyy H:mm:ss", "d/M/yyyy H:mm:ss"}, Inv, DateTimeStyles.None, d) Then Return True
            Case 1, 101, 10, 110
                If Date.TryParseExact(s, {"M/d/yyyy", "M-d-yyyy", "M/d/yy", "M-d-yy"}, Inv, DateTimeStyles.None, d) Then Return True
        End Select
        If Date.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
        Return Date.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    Public Function ToDate(v As Object, Optional style As Integer = -1) As Date
        Dim d As Date
        If TryDate(v, d, style) Then Return d
        Throw New TsqlException(241, 16, "Conversion failed when converting date and/or time from character string.")
    End Function

    Public Function FormatDate(d As Date, style As Integer) As String
        Dim yy As String = d.ToString("yy", Inv), yyyy As String = d.ToString("yyyy", Inv)
        Dim mm As String = d.ToString("MM", Inv), dd As String = d.ToString("dd", Inv)
        Dim mon As String = Months(d.Month - 1)
        Dim h12 As Integer = d.Hour Mod 12
        If h12 = 0 Then h12 = 12
        Dim ampm As String = If(d.Hour < 12, "AM", "PM")
        Select Case style
            Case 1 : Return mm & "/" & dd & "/" & yy
            Case 101 : Return mm & "/" & dd & "/" & yyyy
            Case 2 : Return yy & "." & mm & "." & dd
            Case 102 : Return yyyy & "." & mm & "." & dd
            Case 3 : Return dd & "/" & mm & "/" & yy
            Case 103 : Return dd & "/" & mm & "/" & yyyy
            Case 4 : Return dd & "." & mm & "." & yy
            Case 104 : Return dd & "." & mm & "." & yyyy
            Case 5 : Return dd & "-" & mm & "-" & yy
            Case 105 : Return dd & "-" & mm & "-" & yyyy
            Case 6 : Return dd & " " & mon & " " & yy
            Case 106 : Return dd & " " & mon & " " & yyyy
            Case 7 : Return mon & " " & dd & ", " & yy
            Case 107 : Return mon & " " & dd & ", " & yyyy
            Case 8, 108 : Return d.ToString("HH:mm:ss", Inv)
            Case 9, 109 : Return mon & " " & d.Day.ToString().PadLeft(2) & " " & yyyy & " " & h12.ToString().PadLeft(2) & d.ToString(":mm:ss:fff", Inv) & ampm
            Case 10 : Return mm & "-" & dd & "-" & yy
            Case 110 : Return mm & "-" & dd & "-" & yyyy
            Case 11 : Return yy & "/" & mm & "/" & dd
            Case 111 : Return yyyy & "/" & mm & "/" & dd
            Case 12 : Return yy & mm & dd
            Case 112 : Return yyyy & mm & dd
            Case 13, 113 : Return dd & " " & mon & " " & yyyy & d.ToString(" HH:mm:ss:fff", Inv)
            Case 14, 114 : Return d.ToString("HH:mm:ss:fff", Inv)
            Case 20, 120 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 21, 121 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 126 : Return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv)
            ' Any style not listed falls back to the style 0 layout here, whereas SQL Server
            ' rejects a style number it does not support with an error.
            Case Else : Return mon & " " & d.Day.ToString().PadLeft(2) & " " & yyyy & " " & h12.ToString().PadLeft(2) & d.ToString(":mm", Inv) & ampm
        End Select
    End Function

    Public Function NumText(v As Object, Optional subtype As Integer = 0) As String
        If TypeOf v Is Double Then
            If subtype >= DecimalSubtype Then Return CDbl(v).ToString("F" & (subtype - DecimalSubtype).ToString(), Inv)
            Dim x As Double = CDbl(v)
            If x = Math.Floor(x) AndAlso Math.Abs(x) < 1000000.0 Then Return x.ToString("0", Inv)
            Return x.ToString("G6", Inv).Replace("E+0", "e+00").Replace("E-0", "e-00")
        End If
        Return Convert.ToString(v, Inv)
    End Function

    Private Function ConvError(v As Object, target As String) As TsqlException
        Return New TsqlException(245, 16, "Conversion failed when converting the nvarchar value '" & Convert.ToString(v, Inv) & "' to data type " & target & ".")
    End Function

    Public Function ToLong(v As Object, target As String) As Object
        If v Is Nothing Then Return Nothing
        If TypeOf v Is Long Then Return v
        If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
        If TypeOf v Is Byte() Then Return Nothing
        Dim s As String = v.ToString().Trim()
        If s = "" Then Return 0L
        Dim l As Long
        If Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, l) Then Return l
        Throw ConvError(v, target)
    End Function

    Public Function ToDouble(v As Object) As Object
        If v Is Nothing Then Return Nothing
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return CDbl(v)
        Dim s As String = v.ToString().Trim()
        ' An empty string gives 0.0 for every numeric target in this stub; SQL Server does this
        ' for float, but for decimal and numeric it raises a conversion error.
        If s = "" Then Return 0.0
        Dim x As Double
        If Double.TryParse(s, NumberStyles.Float, Inv, x) Then Return x
        Throw New TsqlException(8114, 16, "Error converting data type nvarchar to numeric.")
    End Function

    ''' <summary>Splits "decimal(10,3)" into "decimal" and its arguments (-1 for max).</summary>
    Public Function ParseType(typeName As String, ByRef args As Integer()) As String
        Dim t As String = typeName.Trim().ToLowerInvariant()
        Dim p As Integer = t.IndexOf("("c)
        If p < 0 Then
            args = New Integer() {}
            Return t.Trim("["c, "]"c, " "c)
        End If
        Dim inner As String() = t.Substring(p + 1).TrimEnd(")"c, " "c).Split(","c)
        ReDim args(inner.Length - 1)
        For i As Integer = 0 To inner.Length - 1
            If inner(i).Trim() = "max" Then args(i) = -1 Else Integer.TryParse(inner(i).Trim(), args(i))
        Next
        Return t.Substring(0, p).Trim().Trim("["c, "]"c)
    End Function

    ''' <summary>convert(type, v, style) and cast(v as type).</summary>
    Public Function ConvertTo(typeName As String, v As Object, styleObj As Object, subtype As Integer) As Object
        Dim args As Integer() = Nothing
        Dim t As String = ParseType(typeName, args)
        Dim style As Integer = If(styleObj Is Nothing, -1, CInt(ToLong(styleObj, "int")))
        If v Is Nothing Then Return Nothing
        Select Case t
            Case "int", "integer", "smallint", "tinyint", "bigint"
                ' Days since 1900-01-01 are floored here, so any time of day stays on the same
                ' day; SQL Server rounds a datetime when converting it to int, so a value at or
                ' after noon counts as the next day.
                If TypeOf v Is String AndAlso IsDateText(CStr(v)) Then Return CLng(Math.Floor((ToDate(v) - Base1900).TotalDays))
                Return ToLong(v, t)
            Case "bit"
                If TypeOf v Is String Then
                    If String.Equals(CStr(v), "true", StringComparison.OrdinalIgnoreCase) Then Return 1L
                    If String.Equals(CStr(v), "false", StringComparison.OrdinalIgnoreCase) Then Return 0L
                End If
                Return If(CDbl(ToDouble(v)) <> 0, 1L, 0L)
            Case "float", "real", "double"
                Return ToDouble(v)
            Case "decimal", "numeric", "money", "smallmoney"
                Dim scale As Integer = If(args.Length > 1, args(1), If(t.EndsWith("money"), 4, 0))
                SqliteDb.ResultSubtype = DecimalSubtype + scale
                ' The decimal result is a rounded Double here, not an exact decimal as in SQL
                ' Server, so digits beyond about 15 significant places are not kept.
                Return Math.Round(CDbl(ToDouble(v)), scale, MidpointRounding.AwayFromZero)
            Case "datetime", "smalldatetime", "datetime2", "date"
                Dim d As Date = ToDate(v, style)
                If t = "date" Then d = d.Date
                ' Seconds are dropped here, while SQL Server rounds a smalldatetime to the nearest
                ' minute, so 10:00:45 becomes 10:00 here but 10:01 there.
                If t = "smalldatetime" Then d = New Date(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0)
                Return DateText(d)
            Case "char", "nchar", "varchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier"
                Dim s As String
                If TypeOf v Is String Then
                    s = CStr(v)
                    Dim d As Date
                    If (IsDateText(s) OrElse style >= 0) AndAlso t <> "uniqueidentifier" AndAlso TryDate(s, d) Then s = FormatDate(d, Math.Max(style, 0))
                ElseIf TypeOf v Is Byte() Then
                    s = System.Text.Encoding.Unicode.GetString(DirectCast(v, Byte()))
                Else
                    s = NumText(v, subtype)
                End If
                Dim n As Integer = If(args.Length > 0, args(0), If(t = "text" OrElse t = "ntext", -1, 30))
                If n > 0 AndAlso s.Length > n Then s = s.Substring(0, n)
                If n > 0 AndAlso (t = "char" OrElse t = "nchar") Then s = s.PadRight(n)
                Return s
            Case Else
                Return v
        End Select
    End Function

    ''' <summary>T-SQL `+`: joins two strings, adds numbers, adds days to a date; NULL wins.</summary>
    Public Function Add(a As Object, b As Object) As Object
        If a Is Nothing OrElse b Is Nothing Then Return Nothing
        Dim aText As Boolean = TypeOf a Is String, bText As Boolean = TypeOf b Is String
        If aText AndAlso bText Then Return CStr(a) & CStr(b)
        If aText AndAlso IsDateText(CStr(a)) Then Return DateText(ToDate(a).AddDays(CDbl(ToDouble(b))))
        If bText AndAlso IsDateText(CStr(b)) Then Return DateText(ToDate(b).AddDays(CDbl(ToDouble(a))))
        ' A string operand that contains a dot becomes a Double here, so '1.5' + 1 gives 2.5; SQL
        ' Server converts the string to int because int has the higher type precedence, and that
        ' conversion fails.
        If aText Then a = If(CStr(a).Contains(".") OrElse TypeOf b Is Double, ToDouble(a), ToLong(a, "int"))
        If bText Then b = If(CStr(b).Contains(".") OrElse TypeOf a Is Double, ToDouble(b), ToLong(b, "int"))
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
        Return CDbl(ToDouble(a)) + CDbl(ToDouble(b))
    End Function

    Private Function PartName(part As Object) As String
        Dim p As String = Convert.ToString(part, Inv).Trim().ToLowerInvariant()
        Select Case p
            Case "year", "yy", "yyyy" : Return "yy"
            Case "quarter", "qq", "q" : Return "qq"
            Case "month", "mm", "m" : Return "mm"
            Case "dayofyear", "dy", "y" : Return "dy"
            Case "day", "dd", "d" : Return "dd"
            Case "week", "wk", "ww" : Return "wk"
            Case "weekday", "dw", "w" : Return "dw"
            Case "hour", "hh" : Return "hh"
            Case "minute", "mi", "n" : Return "mi"
            Case "second", "ss", "s" : Return "ss"
            Case "millisecond", "ms" : Return "ms"
        End Select
        Throw New TsqlException(155, 15, "'" & p & "' is not a recognized datepart option.")
    End Function

    Public Function DateAdd(part As Object, n As Object, v As Object) As Object
        If n Is Nothing OrElse v Is Nothing Then Return Nothing
        Dim d As Date = ToDate(v)
        Dim k As Integer = CInt(ToLong(n, "int"))
        Select Case PartName(part)
            Case "yy" : d = d.AddYears(k)
            Case "qq" : d = d.AddMonths(3 * k)
            Case "mm" : d = d.AddMonths(k)
            Case "dy", "dd", "dw" : d = d.AddDays(k)
            Case "wk" : d = d.AddDays(7 * k)
            Case "hh" : d = d.AddHours(k)
            Case "mi" : d = d.AddMinutes(k)
            Case "ss" : d = d.AddSeconds(k)
            Case "ms" : d = d.AddMilliseconds(k)
        End Select
        Return DateText(d)
    End Function

    Public Function DateDiff(part As Object, a As Object, b As Object) As Object
        If a Is Nothing OrElse b Is Nothing Then Return Nothing
        Dim x As Date = ToDate(a), y As Date = ToDate(b)
        Select Case PartName(part)
            Case "yy" : Return CLng(y.Year - x.Year)
            Case "qq" : Return CLng((y.Year - x.Year) * 4 + (y.Month - 1) \ 3 - (x.Month - 1) \ 3)
            Case "mm" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            Case "dy", "dd", "dw" : Return CLng((y.Date - x.Date).TotalDays)
            Case "wk" : Return CLng((y.Date.AddDays(-CInt(y.DayOfWeek)) - x.Date.AddDays(-CInt(x.DayOfWeek))).TotalDays / 7)
            Case "hh" : Return CLng(Math.Floor((Trunc(y, TimeSpan.TicksPerHour) - Trunc(x, TimeSpan.TicksPerHour)).TotalHours + 0.5))
            Case "mi" : Return CLng(Math.Floor((Trunc(y, TimeSpan.TicksPerMinute) - Trunc(x, TimeSpan.TicksPerMinute)).TotalMinutes + 0.5))
            Case "ss" : Return CLng(Math.Floor((Trunc(y, TimeSpan.TicksPerSecond) - Trunc(x, TimeSpan.TicksPerSecond)).TotalSeconds + 0.5))
            Case Else : Return CLng((y - x).TotalMilliseconds)
        End Select
    End Function

    Private Function Trunc(d As Date, unit As Long) As Date
        Return New Date(d.Ticks - d.Ticks Mod unit)
    End Function

    Public Function DatePart(part As Object, v As Object) As Object
        If v Is Nothing Then Return Nothing
        Dim d As Date = ToDate(v)
        Select Case PartName(part)
            Case "yy" : Return CLng(d.Year)
            Case "qq" : Return CLng((d.Month - 1) \ 3 + 1)
            Case "mm" : Return CLng(d.Month)
            Case "dy" : Return CLng(d.DayOfYear)
            Case "dd" : Return CLng(d.Day)
            Case "wk" : Return CLng((d.DayOfYear + CInt(New Date(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            ' Sunday is always day 1 and January 1 always starts week 1 here, as under SQL
            ' Server's default DATEFIRST of 7; this stub ignores SET DATEFIRST, which in SQL
            ' Server changes both results.
            Case "dw" : Return CLng(CInt(d.DayOfWeek) + 1)
            Case "hh" : Return CLng(d.Hour)
            Case "mi" : Return CLng(d.Minute)
            Case "ss" : Return CLng(d.Second)
            Case Else : Return CLng(d.Millisecond)
        End Select
    End Function

    Public Function TextOf(v As Object) As String
        If v Is Nothing Then Return Nothing
        If TypeOf v Is String Then Return CStr(v)
        Return NumText(v)
    End Function

    Public Function XmlText(v As Object) As Object
        If v Is Nothing Then Return Nothing
        Return TextOf(v).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace(vbCr, "&#x0D;")
    End Function
End Module
