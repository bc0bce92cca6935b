' Stand-in for SQL Server: a small TDS server that SqlClient connects to (PRELOGIN without
' encryption, LOGIN7, MARS over SMUX) and that hands every batch and RPC on to MariaDB
' (see Handler.vb for requests and results, Translator.vb for the T-SQL rewrites).
' Usage: dotnet TdsServer.dll [port]   (env TDS_PORT, REQUIS_MYSQL_PORT, REQUIS_DB_USER/REQUIS_DB_PASSWORD)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Public MyConnBase As String

    Sub Main(args As String())
        Dim port = If(args.Length > 0, args(0), If(Environment.GetEnvironmentVariable("TDS_PORT"), "1433"))
        Dim env = Function(n As String, d As String) If(Environment.GetEnvironmentVariable(n), d)
        MyConnBase = $"Server=127.0.0.1;Port={env("REQUIS_MYSQL_PORT", "3307")};User ID={env("REQUIS_DB_USER", "requis")};" &
            $"Password={env("REQUIS_DB_PASSWORD", "requis")};AllowUserVariables=true;ConvertZeroDateTime=true;CharacterSet=utf8mb4;"
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(port))
        listener.Start()
        Console.WriteLine($"TDS stand-in listening on 127.0.0.1:{port}, MariaDB {MyConnBase.Split(";"c)(1)}")
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() RunClient(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub RunClient(client As TcpClient)
        Try
            Using client
                Using c As New TdsConnection(client.GetStream())
                    c.Run()
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is EndOfStreamException OrElse TypeOf ex Is ObjectDisposedException
        Catch ex As Exception
            Console.WriteLine("connection failed: " & ex.ToString())
        End Try
    End Sub
End Module

''' <summary>One client connection: TDS packets, optionally multiplexed by SMUX (MARS) once logged in.</summary>
Public Class TdsConnection
    Implements IDisposable
    Private ReadOnly s As Stream
    Private packetSize As Integer = 4096
    Private mars As Boolean
    Private ReadOnly pending As New Dictionary(Of Integer, MemoryStream)
    Private ReadOnly sendSeq As New Dictionary(Of Integer, UInteger)
    Private ReadOnly recvSeq As New Dictionary(Of Integer, UInteger)
    Private handler As Handler

    Public Sub New(stream As Stream)
        s = stream
    End Sub

    Public Sub Run()
        Do
            Dim sid = -1
            If mars Then
                Dim h = ReadExact(16)
                If h(0) <> &H53 Then Throw New IOException("not SMUX")
                sid = BitConverter.ToUInt16(h, 2)
                Dim body = ReadExact(CInt(BitConverter.ToUInt32(h, 4)) - 16)
                recvSeq(sid) = BitConverter.ToUInt32(h, 8)
                If h(1) <> 8 Then Continue Do ' SYN, ACK, FIN: nothing to answer
                If Not AddPacket(sid, body) Then SendSmux(sid, 2, Array.Empty(Of Byte)()) : Continue Do ' ACK: room for more
            Else
                If Not AddPacket(sid, ReadExact(8, True)) Then Continue Do
            End If
            Dim msg = pending(sid)
            pending.Remove(sid)
            Dim data = msg.ToArray()
            Dispatch(sid, data(0), data.AsSpan(1).ToArray())
        Loop
    End Sub

    ' Adds one TDS packet (header + data) to the session's message; true when the message is complete.
    Private Function AddPacket(sid As Integer, pkt As Byte()) As Boolean
        Dim ms As MemoryStream = Nothing
        If Not pending.TryGetValue(sid, ms) Then ms = New MemoryStream() : ms.WriteByte(pkt(0)) : pending(sid) = ms
        ms.Write(pkt, 8, pkt.Length - 8)
        Return (pkt(1) And 1) = 1
    End Function

    Private Function ReadExact(n As Integer, Optional tdsPacket As Boolean = False) As Byte()
        Dim b(n - 1) As Byte
        s.ReadExactly(b, 0, n)
        If Not tdsPacket Then Return b
        Dim total = b(2) * 256 + b(3)
        Dim p(total - 1) As Byte
        Array.Copy(b, p, 8)
        s.ReadExactly(p, 8, total - 8)
        Return p
    End Function

    Private Sub Dispatch(sid As Integer, type As Byte, data As Byte())
        Select Case type
            Case &H12 : Send(sid, PreLoginReply(data))
            Case &H10
                Send(sid, Login(data))
            ' An attention is only acknowledged; each request has already run to completion before
            ' the next packet is read, so nothing is cancelled as SQL Server would do.
            Case 6 : Send(sid, Tokens.DoneOnly(&H20)) ' attention: acknowledge
            Case Else
                Send(sid, handler.Execute(type, data))
        End Select
    End Sub

    ''' <summary>
    ''' The reply always sets ENCRYPTION to NOT_SUP, so no TLS handshake follows, unlike SQL Server,
    ''' which can encrypt the login or the whole connection.
    ''' </summary>
    Private Function PreLoginReply(data As Byte()) As Byte()
        Dim wantMars = False, i = 0
        While data(i) <> &HFF
            If data(i) = 4 Then wantMars = data(data(i + 1) * 256 + data(i + 2)) = 1
            i += 5
        End While
        marsRequested = wantMars
        ' VERSION (6 bytes), ENCRYPTION = NOT_SUP, MARS
        Return {0, 0, 16, 0, 6, 1, 0, 22, 0, 1, 4, 0, 23, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, CByte(If(wantMars, 1, 0))}
    End Function
    Private marsRequested As Boolean

    Private Function Login(d As Byte()) As Byte()
        ' The LOGIN7 user name and password are never read or checked, unlike SQL Server; only the
        ' packet size and database are taken, and an empty database falls back to REQUISDb rather
        ' than the login's default database.
        packetSize = BitConverter.ToInt32(d, 8)
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 8000
        Dim field = Function(at As Integer) Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, at), BitConverter.ToUInt16(d, at + 2) * 2)
        Dim db = field(68)
        If db = "" Then db = "REQUISDb"
        handler = New Handler(db)
        Dim t As New Tokens()
        t.EnvChange(1, db)
        t.EnvCollation()
        t.EnvChange(4, packetSize.ToString())
        t.LoginAck()
        t.Done(&HFD, 0, 0, 0)
        mars = marsRequested
        Return t.ToArray()
    End Function

    ' Sends one response message, cut into TDS packets (each in a SMUX DATA frame under MARS).
    Private Sub Send(sid As Integer, msg As Byte())
        Dim max = packetSize - 8, off = 0
        Do
            Dim n = Math.Min(max, msg.Length - off)
            Dim p(n + 7) As Byte
            p(0) = 4 : p(1) = If(off + n >= msg.Length, 1, 0)
            p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And 255) : p(6) = 1
            Array.Copy(msg, off, p, 8, n)
            If sid >= 0 Then SendSmux(sid, 8, p) Else s.Write(p, 0, p.Length)
            off += n
        Loop While off < msg.Length
        s.Flush()
    End Sub

    Private Sub SendSmux(sid As Integer, flags As Byte, payload As Byte())
        Dim seq As UInteger = 0
        sendSeq.TryGetValue(sid, seq)
        If flags = 8 Then seq += 1UI : sendSeq(sid) = seq
        Dim rs As UInteger = 0
        recvSeq.TryGetValue(sid, rs)
        Dim h(15) As Byte
        h(0) = &H53 : h(1) = flags
        BitConverter.GetBytes(CUShort(sid)).CopyTo(h, 2)
        BitConverter.GetBytes(CUInt(16 + payload.Length)).CopyTo(h, 4)
        BitConverter.GetBytes(seq).CopyTo(h, 8)
        BitConverter.GetBytes(rs + 4UI).CopyTo(h, 12)
        s.Write(h, 0, 16)
        s.Write(payload, 0, payload.Length)
        If flags <> 8 Then s.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        handler?.Dispose()
    End Sub
End Class
