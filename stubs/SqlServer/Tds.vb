' Stands in for SQL Server: the TDS 7.2 protocol as Mono's System.Data.SqlClient speaks it —
' PRELOGIN (no encryption), LOGIN7, MARS over SMP framing (SYN/ACK/FIN/DATA), SQL batches and
' RPC sp_executesql with typed parameters, answered with COLMETADATA/ROW/DONE and ERROR tokens.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>Builds the token stream of one response.</summary>
Friend Class TokenWriter
    Private ReadOnly m_Stream As New MemoryStream
    Private ReadOnly w As BinaryWriter
    ' SQL_Latin1_General_CP1_CI_AS
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Base1900 As New Date(1900, 1, 1)
    Private Shared ReadOnly MinDate As New Date(1753, 1, 1)

    Public Sub New()
        w = New BinaryWriter(m_Stream)
    End Sub

    Public Function ToArray() As Byte()
        w.Flush()
        Return m_Stream.ToArray()
    End Function

    Private Shared Function BVarChar(s As String) As Byte()
        If s.Length > 255 Then s = s.Substring(0, 255)
        Dim b As Byte() = Encoding.Unicode.GetBytes(s)
        Dim r(b.Length) As Byte
        r(0) = CByte(s.Length)
        b.CopyTo(r, 1)
        Return r
    End Function

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        Dim nb As Byte() = BVarChar(newValue), ob As Byte() = BVarChar(oldValue)
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + nb.Length + ob.Length))
        w.Write(type)
        w.Write(nb)
        w.Write(ob)
    End Sub

    Public Sub EnvChangeBytes(type As Byte, newValue As Byte(), oldValue As Byte())
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + newValue.Length + oldValue.Length))
        w.Write(type)
        w.Write(CByte(newValue.Length))
        w.Write(newValue)
        w.Write(CByte(oldValue.Length))
        w.Write(oldValue)
    End Sub

    ''' <summary>ERROR (0xAA) or INFO (0xAB).</summary>
    Public Sub Message(token As Byte, number As Integer, state As Byte, severity As Byte, text As String, Optional proc As String = "")
        If text.Length > 4000 Then text = text.Substring(0, 4000)
        Dim body As New MemoryStream
        Dim b As New BinaryWriter(body)
        b.Write(number)
        b.Write(state)
        b.Write(severity)
        b.Write(CUShort(text.Length))
        b.Write(Encoding.Unicode.GetBytes(text))
        b.Write(BVarChar("SQLSTANDIN"))
        b.Write(BVarChar(proc))
        b.Write(1)
        b.Flush()
        w.Write(token)
        w.Write(CUShort(body.Length))
        w.Write(body.ToArray())
    End Sub

    ''' <summary>
    ''' Always answers as TDS 7.2 whatever version the LOGIN7 asked for, where SQL Server answers
    ''' with the highest version both sides support.
    ''' </summary>
    Public Sub LoginAck()
        Dim prog As Byte() = BVarChar("Microsoft SQL Server")
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + prog.Length + 4))
        w.Write(CByte(1))
        ' TDS 7.2 (SQL Server 2005), high byte first
        w.Write(New Byte() {&H72, &H9, &H0, &H2})
        w.Write(prog)
        ' 9.00.5000
        w.Write(New Byte() {9, 0, &H13, &H88})
    End Sub

    Public Sub Done(token As Byte, status As UShort, curCmd As UShort, count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(curCmd)
        w.Write(count)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        w.Write(CByte(&H79))
        w.Write(value)
    End Sub

    Public Sub ColMetadata(cols As List(Of ColumnMeta))
        w.Write(CByte(&H81))
        w.Write(CUShort(cols.Count))
        For Each c As ColumnMeta In cols
            w.Write(0)
            ' Flags 1 marks every column nullable. SQL Server reports each column's real
            ' nullability and other flags.
            w.Write(CUShort(1))
            Select Case c.Type
                Case SqlType.Int
                    w.Write(New Byte() {&H26, 4})
                Case SqlType.BigInt
                    w.Write(New Byte() {&H26, 8})
                Case SqlType.Bit
                    w.Write(New Byte() {&H68, 1})
                Case SqlType.Float
                    w.Write(New Byte() {&H6D, 8})
                Case SqlType.DateTime
                    w.Write(New Byte() {&H6F, 8})
                Case SqlType.Decimal
                    w.Write(New Byte() {&H6A, 17, c.Precision, c.Scale})
                Case SqlType.NVarChar
                    w.Write(CByte(&HE7))
                    w.Write(If(c.MaxLen < 0, &HFFFFUS, CUShort(Math.Min(c.MaxLen, 4000) * 2)))
                    w.Write(Collation)
                Case SqlType.VarBinary
                    w.Write(CByte(&HA5))
                    w.Write(If(c.MaxLen < 0, &HFFFFUS, CUShort(c.MaxLen)))
            End Select
            Dim name As String = If(c.Name, "")
            If name.Length > 128 Then name = name.Substring(0, 128)
            w.Write(BVarChar(name))
        Next
    End Sub

    Public Sub Row(cols As List(Of ColumnMeta), values As Object())
        w.Write(CByte(&HD1))
        For i As Integer = 0 To cols.Count - 1
            Value(cols(i), values(i))
        Next
    End Sub

    Private Sub Value(c As ColumnMeta, v As Object)
        Select Case c.Type
            Case SqlType.Int, SqlType.BigInt
                Dim l As Object = Nothing
                ' A value that cannot be converted is sent as NULL here and in the bit, float and
                ' decimal cases below. SQL Server raises a conversion error instead.
                Try
                    l = TsqlValues.ToLong(v, "int")
                Catch
                End Try
                If l Is Nothing Then
                    w.Write(CByte(0))
                ElseIf c.Type = SqlType.Int Then
                    w.Write(CByte(4))
                    ' A value outside the int range is clamped to the nearest bound, where SQL
                    ' Server fails with an arithmetic overflow.
                    w.Write(CInt(Math.Max(Math.Min(CLng(l), Integer.MaxValue), Integer.MinValue)))
                Else
                    w.Write(CByte(8))
                    w.Write(CLng(l))
                End If
            Case SqlType.Bit
                If v Is Nothing Then
                    w.Write(CByte(0))
                Else
                    Dim d As Object = Nothing
                    Try
                        d = TsqlValues.ConvertTo("bit", v, Nothing, 0)
                    Catch
                    End Try
                    w.Write(CByte(1))
                    w.Write(CByte(If(d IsNot Nothing AndAlso CLng(d) <> 0, 1, 0)))
                End If
            Case SqlType.Float
                Dim d As Object = Nothing
                Try
                    d = TsqlValues.ToDouble(v)
                Catch
                End Try
                If d Is Nothing Then
                    w.Write(CByte(0))
                Else
                    w.Write(CByte(8))
                    w.Write(CDbl(d))
                End If
            Case SqlType.DateTime
                Dim d As Date
                ' Dates before 1753 go out as NULL instead of raising the out-of-range error SQL
                ' Server gives for datetime.
                If v Is Nothing OrElse Not TsqlValues.TryDate(v, d) OrElse d < MinDate Then
                    w.Write(CByte(0))
                Else
                    Dim days As Integer = (d.Date - Base1900).Days
                    Dim ticks As Long = CLng(Math.Round((d - d.Date).Ticks / (TimeSpan.TicksPerSecond / 300.0)))
                    If ticks >= 25920000L Then
                        days += 1
                        ticks = 0
                    End If
                    w.Write(CByte(8))
                    w.Write(days)
                    w.Write(CUInt(ticks))
                End If
            Case SqlType.Decimal
                Dim x As Object = Nothing
                Try
                    ' Apart from string values, decimals pass through Double, so digits beyond
                    ' about 15 significant figures are lost that SQL Server would keep.
                    x = TsqlValues.ToDouble(v)
                Catch
                End Try
                If x Is Nothing Then
                    w.Write(CByte(0))
                Else
                    Dim dec As Decimal
                    Try
                        dec = If(TypeOf v Is String, Decimal.Parse(CStr(v), Globalization.NumberStyles.Float, TsqlValues.Inv), CDec(x))
                    Catch
                        dec = CDec(x)
                    End Try
                    dec = Decimal.Round(dec, c.Scale, MidpointRounding.AwayFromZero)
                    Dim m As Decimal = Decimal.Truncate(Math.Abs(dec) * CDec(Math.Pow(10, c.Scale)))
                    Dim bits As Integer() = Decimal.GetBits(m)
                    w.Write(CByte(17))
                    w.Write(CByte(If(dec < 0, 0, 1)))
                    w.Write(bits(0))
                    w.Write(bits(1))
                    w.Write(bits(2))
                    w.Write(0)
                End If
            Case SqlType.NVarChar
                Dim s As String = If(TypeOf v Is Byte(), Nothing, TsqlValues.TextOf(v))
                Dim b As Byte() = If(s Is Nothing, Nothing, Encoding.Unicode.GetBytes(s))
                If c.MaxLen < 0 Then
                    Plp(b)
                ElseIf b Is Nothing Then
                    w.Write(&HFFFFUS)
                Else
                    w.Write(CUShort(b.Length))
                    w.Write(b)
                End If
            Case SqlType.VarBinary
                Dim b As Byte() = TryCast(v, Byte())
                If b Is Nothing AndAlso v IsNot Nothing Then b = Encoding.UTF8.GetBytes(TsqlValues.TextOf(v))
                If c.MaxLen < 0 Then
                    Plp(b)
                ElseIf b Is Nothing Then
                    w.Write(&HFFFFUS)
                Else
                    w.Write(CUShort(b.Length))
                    w.Write(b)
                End If
        End Select
    End Sub

    Private Sub Plp(b As Byte())
        If b Is Nothing Then
            w.Write(ULong.MaxValue)
            Return
        End If
        w.Write(CULng(b.Length))
        If b.Length > 0 Then
            w.Write(b.Length)
            w.Write(b)
        End If
        w.Write(0)
    End Sub
End Class

''' <summary>One client connection: its packets, its MARS sessions and its requests.</summary>
Friend Class TdsConnection
    Private Shared s_NextSpid As Integer = 51
    Private ReadOnly m_Client As TcpClient
    Private ReadOnly m_Stream As NetworkStream
    Private ReadOnly m_WriteLock As New Object
    Private m_PacketSize As Integer = 4096
    Private ReadOnly m_Session As New Session
    Private m_LoggedIn As Boolean
    Private ReadOnly m_Direct As New Channel With {.Sid = -1}
    Private ReadOnly m_Channels As New Dictionary(Of Integer, Channel)

    ''' <summary>A stream of TDS messages: the plain connection, or one SMP session under MARS.</summary>
    Private Class Channel
        Public Sid As Integer
        Public Received As UInteger
        Public Sent As UInteger
        Public Buffer As New MemoryStream
        Public Type As Byte
        Public Status As Byte
    End Class

    Public Sub New(client As TcpClient)
        m_Client = client
        m_Client.NoDelay = True
        m_Stream = client.GetStream()
        m_Session.Spid = Threading.Interlocked.Increment(s_NextSpid)
    End Sub

    Public Sub Run()
        Try
            While True
                Dim first As Integer = m_Stream.ReadByte()
                If first < 0 Then Exit While
                If first = &H53 Then
                    ReadSmp()
                Else
                    Dim hdr As Byte() = ReadExact(7)
                    Dim len As Integer = (CInt(hdr(1)) << 8) Or hdr(2)
                    Dim packet(len - 1) As Byte
                    packet(0) = CByte(first)
                    Array.Copy(hdr, 0, packet, 1, 7)
                    Array.Copy(ReadExact(len - 8), 0, packet, 8, len - 8)
                    OnPacket(m_Direct, packet)
                End If
            End While
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("connection " & m_Session.Spid & ": " & ex.ToString())
        Finally
            SyncLock Engine.Sessions
                Engine.Sessions.Remove(m_Session)
            End SyncLock
            m_Client.Close()
        End Try
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim k As Integer = m_Stream.Read(b, got, n - got)
            If k <= 0 Then Throw New IOException("closed")
            got += k
        End While
        Return b
    End Function

    '--------------------------------------------------------------------------------- SMP (MARS)
    Private Sub ReadSmp()
        Dim h As Byte() = ReadExact(15)
        Dim flags As Byte = h(0)
        Dim sid As Integer = BitConverter.ToUInt16(h, 1)
        Dim length As Integer = BitConverter.ToInt32(h, 3)
        Dim payload As Byte() = ReadExact(length - 16)
        Dim ch As Channel = Nothing
        m_Channels.TryGetValue(sid, ch)
        ' Client ACKs and the window fields in SMP headers are never read, so replies are sent
        ' without waiting for the client's receive window, which SQL Server respects.
        Select Case flags
            Case 1 ' SYN
                ch = New Channel With {.Sid = sid}
                m_Channels(sid) = ch
            Case 4 ' FIN
                m_Channels.Remove(sid)
            Case 8 ' DATA
                If ch Is Nothing Then Return
                ch.Received += 1UI
                Dim pos As Integer = 0
                Dim lastEom As Boolean = False
                While pos + 8 <= payload.Length
                    Dim len As Integer = (CInt(payload(pos + 2)) << 8) Or payload(pos + 3)
                    Dim packet(len - 1) As Byte
                    Array.Copy(payload, pos, packet, 0, Math.Min(len, payload.Length - pos))
                    lastEom = (packet(1) And 1) <> 0
                    OnPacket(ch, packet)
                    pos += len
                End While
                ' Opens the window for the rest of a long request.
                If Not lastEom Then SendSmp(ch, 2, Nothing)
        End Select
    End Sub

    Private Sub SendSmp(ch As Channel, flags As Byte, data As Byte())
        Dim len As Integer = 16 + If(data Is Nothing, 0, data.Length)
        Dim h(15) As Byte
        h(0) = &H53
        h(1) = flags
        BitConverter.GetBytes(CUShort(ch.Sid)).CopyTo(h, 2)
        BitConverter.GetBytes(len).CopyTo(h, 4)
        If flags = 8 Then ch.Sent += 1UI
        BitConverter.GetBytes(ch.Sent).CopyTo(h, 8)
        BitConverter.GetBytes(ch.Received + 4UI).CopyTo(h, 12)
        SyncLock m_WriteLock
            m_Stream.Write(h, 0, 16)
            If data IsNot Nothing Then m_Stream.Write(data, 0, data.Length)
        End SyncLock
    End Sub

    '--------------------------------------------------------------------------------- TDS messages
    Private Sub OnPacket(ch As Channel, packet As Byte())
        If ch.Buffer.Length = 0 Then
            ch.Type = packet(0)
            ch.Status = packet(1)
        End If
        ch.Buffer.Write(packet, 8, packet.Length - 8)
        If (packet(1) And 1) = 0 Then Return
        Dim payload As Byte() = ch.Buffer.ToArray()
        ch.Buffer.SetLength(0)
        Dim tw As New TokenWriter
        Select Case ch.Type
            Case &H12
                Send(ch, PreLogin(payload))
                Return
            Case &H10
                Dim ok As Boolean = Login(payload, tw)
                Send(ch, tw.ToArray())
                If Not ok Then m_Client.Close()
                Return
        End Select
        If Not m_LoggedIn Then
            m_Client.Close()
            Return
        End If
        If (ch.Status And &H8) <> 0 Then
            ' RESETCONNECTION: a pooled connection starts again as it logged in.
            m_Session.Catalog = m_Session.LoginCatalog
            ' Only the catalog is reset. SQL Server's reset also drops temporary tables, rolls
            ' back open transactions and restores SET options.
            tw.EnvChangeBytes(18, New Byte() {}, New Byte() {})
        End If
        Select Case ch.Type
            Case &H1
                Dim off As Integer = SkipAllHeaders(payload)
                Dim sql As String = Encoding.Unicode.GetString(payload, off, payload.Length - off)
                WriteResults(tw, Engine.ExecuteBatch(m_Session, sql, Nothing), False)
            Case &H3
                Rpc(payload, tw)
            Case &H6
                ' The batch runs on this same reading thread, so an attention is read only after
                ' the batch has finished. It just gets its DONE with the attention flag, and
                ' nothing is cancelled as SQL Server would.
                tw.Done(&HFD, &H20, 0, 0)
            Case Else
                ' Bulk loads and transaction manager requests, among other types, end here with an
                ' error, where SQL Server carries them out.
                tw.Message(&HAA, 50000, 1, 16, "The SQL Server stand-in does not take TDS requests of type " & ch.Type & ".")
                tw.Done(&HFD, 2, 0, 0)
        End Select
        Send(ch, tw.ToArray())
    End Sub

    Private Shared Function SkipAllHeaders(payload As Byte()) As Integer
        If payload.Length >= 4 Then
            Dim total As Integer = BitConverter.ToInt32(payload, 0)
            If total >= 4 AndAlso total <= payload.Length AndAlso total < 1024 Then Return total
        End If
        Return 0
    End Function

    ''' <summary>Sends a tabular response, cut into packets of the agreed size.</summary>
    Private Sub Send(ch As Channel, data As Byte())
        Dim max As Integer = m_PacketSize - 8
        Dim pos As Integer = 0
        Dim id As Byte = 1
        Do
            Dim n As Integer = Math.Min(max, data.Length - pos)
            Dim last As Boolean = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = 4
            p(1) = CByte(If(last, 1, 0))
            p(2) = CByte((n + 8) >> 8)
            p(3) = CByte((n + 8) And &HFF)
            p(4) = CByte(m_Session.Spid >> 8)
            p(5) = CByte(m_Session.Spid And &HFF)
            p(6) = id
            Array.Copy(data, pos, p, 8, n)
            If ch.Sid < 0 Then
                SyncLock m_WriteLock
                    m_Stream.Write(p, 0, p.Length)
                End SyncLock
            Else
                SendSmp(ch, 8, p)
            End If
            pos += n
            id = CByte((id + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' The client's PRELOGIN options are not read, so every client gets the same reply.
    ''' </summary>
    Private Function PreLogin(payload As Byte()) As Byte()
        ' Options: VERSION 9.0.5000, ENCRYPTION not supported, INSTOPT, THREADID, MARS on.
        Dim opts As New List(Of Byte())
        Dim tokens As Byte() = {0, 1, 2, 3, 4}
        opts.Add(New Byte() {9, 0, &H13, &H88, 0, 0})
        opts.Add(New Byte() {2})
        opts.Add(New Byte() {0})
        opts.Add(New Byte() {})
        opts.Add(New Byte() {1})
        Dim r As New MemoryStream
        Dim off As Integer = tokens.Length * 5 + 1
        For i As Integer = 0 To tokens.Length - 1
            r.WriteByte(tokens(i))
            r.WriteByte(CByte(off >> 8))
            r.WriteByte(CByte(off And &HFF))
            r.WriteByte(CByte(opts(i).Length >> 8))
            r.WriteByte(CByte(opts(i).Length And &HFF))
            off += opts(i).Length
        Next
        r.WriteByte(&HFF)
        For Each o As Byte() In opts
            r.Write(o, 0, o.Length)
        Next
        Return r.ToArray()
    End Function

    Private Shared Function LoginString(p As Byte(), at As Integer) As String
        Dim off As Integer = BitConverter.ToUInt16(p, at), cch As Integer = BitConverter.ToUInt16(p, at + 2)
        If cch = 0 OrElse off + cch * 2 > p.Length Then Return ""
        Return Encoding.Unicode.GetString(p, off, cch * 2)
    End Function

    Private Function Login(p As Byte(), tw As TokenWriter) As Boolean
        ' Neither login name nor password is checked, and only an unknown database fails the
        ' login. SQL Server would also reject bad credentials with error 18456.
        Dim requested As Integer = BitConverter.ToInt32(p, 8)
        m_Session.Host = LoginString(p, 36)
        m_Session.Login = LoginString(p, 40)
        m_Session.App = LoginString(p, 48)
        Dim db As String = LoginString(p, 68)
        If db = "" Then db = "master"
        Dim c As Catalog = Engine.FindCatalog(db)
        If c Is Nothing Then
            tw.Message(&HAA, 4060, 1, 11, "Cannot open database """ & db & """ requested by the login. The login failed.")
            tw.Message(&HAA, 18456, 1, 14, "Login failed for user '" & m_Session.Login & "'.")
            tw.Done(&HFD, 2, 0, 0)
            Return False
        End If
        m_Session.Catalog = c
        m_Session.LoginCatalog = c
        tw.EnvChange(1, c.Name, "master")
        tw.Message(&HAB, 5701, 2, 0, "Changed database context to '" & c.Name & "'.")
        tw.EnvChangeBytes(7, TokenWriter.Collation, New Byte() {})
        tw.EnvChange(2, "us_english", "")
        tw.LoginAck()
        If requested >= 512 AndAlso requested <= 32767 Then m_PacketSize = requested
        tw.EnvChange(4, m_PacketSize.ToString(), "4096")
        tw.Done(&HFD, 0, 0, 0)
        m_LoggedIn = True
        SyncLock Engine.Sessions
            Engine.Sessions.Add(m_Session)
        End SyncLock
        Return True
    End Function

    '--------------------------------------------------------------------------------- RPC
    Private Sub Rpc(p As Byte(), tw As TokenWriter)
        Dim pos As Integer = SkipAllHeaders(p)
        Dim nameLen As Integer = BitConverter.ToUInt16(p, pos)
        pos += 2
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id As Integer = BitConverter.ToUInt16(p, pos)
            pos += 2
            proc = If(id = 10, "sp_executesql", "#" & id)
        Else
            proc = Encoding.Unicode.GetString(p, pos, nameLen * 2)
            pos += nameLen * 2
        End If
        pos += 2 ' option flags
        Dim positional As New List(Of Object)
        Dim named As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim notSupplied As String = Nothing
        Dim results As List(Of StmtResult)
        Try
            While pos < p.Length AndAlso p(pos) <> &HFF AndAlso p(pos) <> &H80
                Dim n As Integer = p(pos)
                Dim pname As String = Encoding.Unicode.GetString(p, pos + 1, n * 2)
                pos += 1 + n * 2 + 1
                ' Status 2: sent as "default", as the client does for a value of Nothing.
                If (p(pos - 1) And 2) <> 0 AndAlso notSupplied Is Nothing Then notSupplied = pname
                ' The by-reference flag in the status byte is ignored and no RETURNVALUE tokens
                ' are written, so output parameters get no value back as they would from SQL
                ' Server.
                Dim v As Object = ReadValue(p, pos)
                If pname = "" Then positional.Add(v) Else named(pname) = v
            End While
            If notSupplied IsNot Nothing Then
                Throw New TsqlException(8178, 16, "The parameterized query '(" & If(positional.Count > 1, CStr(positional(1)), "") & ")" &
                                        If(positional.Count > 0, CStr(positional(0)), "") & "' expects the parameter '" & notSupplied & "', which was not supplied.")
            End If
            If String.Equals(proc, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim stmt As Object = If(positional.Count > 0, positional(0), Nothing)
                If stmt Is Nothing AndAlso named.ContainsKey("@stmt") Then stmt = named("@stmt")
                results = Engine.ExecuteBatch(m_Session, If(stmt Is Nothing, "", stmt.ToString()), named)
            ElseIf positional.Count = 0 AndAlso named.Count = 0 AndAlso Not proc.StartsWith("#") Then
                results = Engine.ExecuteBatch(m_Session, "exec " & proc, Nothing)
            Else
                ' Any procedure other than sp_executesql that carries parameters, and any other
                ' procedure id such as sp_prepare or sp_execute, fails with 2812 here, though SQL
                ' Server runs them.
                results = New List(Of StmtResult) From {New StmtResult With {.Error = New TsqlException(2812, 16, "Could not find stored procedure '" & proc & "'.")}}
            End If
        Catch ex As TsqlException
            results = New List(Of StmtResult) From {New StmtResult With {.Error = ex}}
        Catch ex As Exception
            results = New List(Of StmtResult) From {New StmtResult With {.Error = New TsqlException(8016, 16, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. " & ex.Message)}}
        End Try
        WriteResults(tw, results, True)
    End Sub

    Private Shared Function ReadValue(p As Byte(), ByRef pos As Integer) As Object
        Dim t As Byte = p(pos)
        pos += 1
        Select Case t
            Case &H30 : pos += 1 : Return CLng(p(pos - 1))
            Case &H34 : pos += 2 : Return CLng(BitConverter.ToInt16(p, pos - 2))
            Case &H38 : pos += 4 : Return CLng(BitConverter.ToInt32(p, pos - 4))
            Case &H7F : pos += 8 : Return BitConverter.ToInt64(p, pos - 8)
            Case &H32 : pos += 1 : Return CLng(p(pos - 1))
            Case &H3B : pos += 4 : Return CDbl(BitConverter.ToSingle(p, pos - 4))
            Case &H3E : pos += 8 : Return BitConverter.ToDouble(p, pos - 8)
            Case &H3D, &H3A, &H3C, &H7A
                Dim len As Integer = If(t = &H3D OrElse t = &H3C, 8, 4)
                pos += len
                Return FixedValue(t, p, pos - len, len)
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                pos += 1 ' max length
                Dim len As Integer = p(pos)
                pos += 1
                If len = 0 Then Return Nothing
                pos += len
                Select Case t
                    Case &H26
                        Select Case len
                            Case 1 : Return CLng(p(pos - 1))
                            Case 2 : Return CLng(BitConverter.ToInt16(p, pos - 2))
                            Case 4 : Return CLng(BitConverter.ToInt32(p, pos - 4))
                            Case Else : Return BitConverter.ToInt64(p, pos - 8)
                        End Select
                    Case &H68 : Return CLng(If(p(pos - 1) <> 0, 1, 0))
                    Case &H6D : Return If(len = 4, CDbl(BitConverter.ToSingle(p, pos - 4)), BitConverter.ToDouble(p, pos - 8))
                    Case &H24
                        Dim g(15) As Byte
                        Array.Copy(p, pos - 16, g, 0, 16)
                        Return New Guid(g).ToString().ToUpperInvariant()
                    Case &H6E : Return FixedValue(If(len = 8, &H3C, &H7A), p, pos - len, len)
                    Case Else : Return FixedValue(If(len = 8, &H3D, &H3A), p, pos - len, len)
                End Select
            ' Decimal, numeric and their nullable forms are returned as Double, losing digits
            ' beyond about 15 significant figures that SQL Server would keep.
            Case &H6A, &H6C, &H37, &H3F
                pos += 3 ' max length, precision
                Dim scale As Integer = p(pos - 1)
                Dim len As Integer = p(pos)
                pos += 1
                If len = 0 Then Return Nothing
                Dim sign As Byte = p(pos)
                Dim mag(15) As Byte
                Array.Copy(p, pos + 1, mag, 0, len - 1)
                pos += len
                Dim d As New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), sign = 0, CByte(scale))
                Return CDbl(d)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim maxLen As Integer = BitConverter.ToUInt16(p, pos)
                pos += 2
                Dim isText As Boolean = t <> &HA5 AndAlso t <> &HAD
                ' The five collation bytes are skipped, and varchar values are later decoded as
                ' Latin-1 regardless of the collation's code page, unlike SQL Server.
                If isText Then pos += 5
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = ReadPlp(p, pos)
                Else
                    Dim len As Integer = BitConverter.ToUInt16(p, pos)
                    pos += 2
                    If len = &HFFFF Then
                        b = Nothing
                    Else
                        b = New Byte(len - 1) {}
                        Array.Copy(p, pos, b, 0, len)
                        pos += len
                    End If
                End If
                Return BytesValue(t, b)
            Case &H63, &H23, &H22
                pos += 4
                If t <> &H22 Then pos += 5
                Dim len As Integer = BitConverter.ToInt32(p, pos)
                pos += 4
                If len < 0 Then Return Nothing
                Dim b(len - 1) As Byte
                Array.Copy(p, pos, b, 0, len)
                pos += len
                Return BytesValue(If(t = &H63, &HE7, If(t = &H23, &HA7, &HA5)), b)
        End Select
        ' Parameter types not listed above, such as xml and sql_variant, end here and come back to
        ' the client as error 8016.
        Throw New InvalidDataException("parameter type 0x" & t.ToString("X2") & " is not supported")
    End Function

    Private Shared Function BytesValue(t As Byte, b As Byte()) As Object
        If b Is Nothing Then Return Nothing
        If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(b)
        If t = &HA7 OrElse t = &HAF Then Return Encoding.GetEncoding(28591).GetString(b)
        Return b
    End Function

    Private Shared Function ReadPlp(p As Byte(), ByRef pos As Integer) As Byte()
        Dim total As ULong = BitConverter.ToUInt64(p, pos)
        pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim m As New MemoryStream
        Do
            Dim n As Integer = BitConverter.ToInt32(p, pos)
            pos += 4
            If n = 0 Then Exit Do
            m.Write(p, pos, n)
            pos += n
        Loop
        Return m.ToArray()
    End Function

    Private Shared Function FixedValue(t As Byte, p As Byte(), at As Integer, len As Integer) As Object
        Select Case t
            Case &H3D
                Dim days As Integer = BitConverter.ToInt32(p, at)
                Dim ticks As UInteger = BitConverter.ToUInt32(p, at + 4)
                Return New Date(1900, 1, 1).AddDays(days).AddTicks(CLng(Math.Round(ticks * (TimeSpan.TicksPerSecond / 300.0))))
            Case &H3A
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(p, at)).AddMinutes(BitConverter.ToUInt16(p, at + 2))
            Case &H3C
                Dim v As Long = (CLng(BitConverter.ToInt32(p, at)) << 32) Or BitConverter.ToUInt32(p, at + 4)
                ' Money and smallmoney parameters become Double rather than an exact four-decimal
                ' value.
                Return v / 10000.0
            Case Else
                Return BitConverter.ToInt32(p, at) / 10000.0
        End Select
    End Function

    '--------------------------------------------------------------------------------- results
    ''' <summary>Writes the results of a batch (DONE tokens) or of an RPC (DONEINPROC, RETURNSTATUS, DONEPROC).</summary>
    Private Shared Sub WriteResults(tw As TokenWriter, results As List(Of StmtResult), rpc As Boolean)
        Dim failed As Boolean = False
        Dim doneToken As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
        For k As Integer = 0 To results.Count - 1
            Dim r As StmtResult = results(k)
            Dim more As UShort = If(rpc OrElse k < results.Count - 1, 1US, 0US)
            If r.Error IsNot Nothing Then
                ' State is always 1 and no procedure name is given, where SQL Server sends each
                ' error's own state and procedure.
                tw.Message(&HAA, r.Error.Number, 1, r.Error.Severity, r.Error.Message)
                failed = True
                If k = results.Count - 1 Then tw.Done(doneToken, more Or 2US, r.CurCmd, 0)
            ElseIf r.Columns IsNot Nothing Then
                tw.ColMetadata(r.Columns)
                For Each row As Object() In r.Rows
                    tw.Row(r.Columns, row)
                Next
                tw.Done(doneToken, more Or &H10US, StmtResult.CmdSelect, r.Rows.Count)
            ElseIf r.Count >= 0 Then
                tw.Done(doneToken, more Or &H10US, r.CurCmd, r.Count)
            Else
                tw.Done(doneToken, more, r.CurCmd, 0)
            End If
        Next
        If rpc Then
            tw.ReturnStatus(If(failed, 1, 0))
            tw.Done(&HFE, If(failed, 2US, 0US), 0, 0)
        ElseIf results.Count = 0 Then
            tw.Done(&HFD, 0, 0, 0)
        End If
    End Sub
End Class
