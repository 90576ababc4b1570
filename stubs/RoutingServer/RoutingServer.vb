' Stand-in for the routing server that MultiPanel EX drives, written from the client's code
' (src/MsgTx.vb encodes what it reads, src/MsgRx.vb decodes what it writes), not the real server.
' It listens on 127.0.0.1 only and answers each client job with the frames the client decodes.
'
' Frames both ways: CMD (>= &H80), payload bytes 0..127, CSUM = (sum of payload) And &H7F, &HFF.
' A raw &HF5 from the client is a poll and is answered at once with a raw &HF4.

Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class RoutingServer

    ' ---- state (guarded by _sync) ----
    Private ReadOnly _sync As New Object()
    Private ReadOnly _data As SystemData
    Private ReadOnly _sources() As List(Of Integer)      ' per output: inputs on it, in order
    Private ReadOnly _gains() As Integer                  ' per output: DSP mix output gain (1024 = 0 dB)
    Private ReadOnly _relayState() As Integer
    Private ReadOnly _optoState() As Integer
    Private ReadOnly _relayCfg()() As Integer             ' per relay: ctlOptions, assocInpt, assocOutpt, assocIO
    Private ReadOnly _signal() As Integer                 ' per output: signal present status (CB)
    Private ReadOnly _devSource As New Dictionary(Of Integer, Integer)
    Private ReadOnly _received As New List(Of Byte())

    ' ---- network ----
    Private _listener As TcpListener
    Private _acceptThread As Thread
    Private ReadOnly _sessions As New List(Of Session)
    Private _running As Boolean
    Private _port As Integer

    Public Const NoneValue As Integer = 16383
    Public Const ZeroDbGain As Integer = 1024
    Private Const MomentaryMs As Integer = 300

    ''' <summary>Optional log of what the server does (Nothing = silent).</summary>
    Public Property Log As TextWriter

    ''' <summary>Uses system.txt beside this assembly.</summary>
    Public Sub New()
        Me.New(DefaultDataFile())
    End Sub

    Public Sub New(ByVal dataFile As String)
        _data = SystemData.Load(dataFile)
        Dim nOut As Integer = _data.Outputs.Count
        ReDim _sources(nOut - 1)
        ReDim _gains(nOut - 1)
        ReDim _signal(nOut - 1)
        For o As Integer = 0 To nOut - 1
            _sources(o) = New List(Of Integer)
            _gains(o) = ZeroDbGain
            _signal(o) = 1
        Next
        For Each r As Integer() In _data.Routes
            If r(0) < InputCount AndAlso r(1) < nOut AndAlso Not _sources(r(1)).Contains(r(0)) Then _sources(r(1)).Add(r(0))
        Next
        ReDim _relayState(RelayCount - 1)
        ReDim _optoState(OptoCount - 1)
        ReDim _relayCfg(RelayCount - 1)
        For r As Integer = 0 To RelayCount - 1
            ' No opto assigned: the client's own "none" is options 1 and 16383 elsewhere.
            _relayCfg(r) = New Integer() {1, NoneValue, NoneValue, NoneValue}
        Next
    End Sub

    Public Shared Function DefaultDataFile() As String
        Return Path.Combine(Path.GetDirectoryName(GetType(RoutingServer).Assembly.Location), "system.txt")
    End Function

    ' ================= public API =================

    ''' <summary>Listens on 127.0.0.1:port (0 = any free port). Returns the port bound.</summary>
    Public Function Start(Optional ByVal port As Integer = 1250) As Integer
        If _running Then Return _port
        _listener = New TcpListener(IPAddress.Loopback, port)
        _listener.Start()
        _port = CType(_listener.LocalEndpoint, IPEndPoint).Port
        _running = True
        _acceptThread = New Thread(AddressOf AcceptLoop)
        _acceptThread.IsBackground = True
        _acceptThread.Name = "RoutingServer accept"
        _acceptThread.Start()
        Note("listening on 127.0.0.1:" & _port)
        Return _port
    End Function

    ''' <summary>Stops listening and closes every client.</summary>
    Public Sub [Stop]()
        If Not _running Then Return
        _running = False
        Try
            _listener.Stop()
        Catch
        End Try
        Dim all() As Session
        SyncLock _sessions
            all = _sessions.ToArray()
        End SyncLock
        For Each s As Session In all
            s.Close()
        Next
        Try
            _acceptThread.Join(2000)
        Catch
        End Try
        For Each s As Session In all
            Try
                s.WorkThread.Join(2000)
            Catch
            End Try
        Next
        Note("stopped")
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return _port
        End Get
    End Property

    Public ReadOnly Property Password As String
        Get
            Return _data.Password
        End Get
    End Property

    Public ReadOnly Property InputCount As Integer
        Get
            Return _data.Inputs.Count
        End Get
    End Property

    Public ReadOnly Property OutputCount As Integer
        Get
            Return _data.Outputs.Count
        End Get
    End Property

    Public ReadOnly Property OptoCount As Integer
        Get
            Return _data.Optos.Count
        End Get
    End Property

    Public ReadOnly Property RelayCount As Integer
        Get
            Return _data.Relays.Count
        End Get
    End Property

    ''' <summary>The system read from the data file (names, templates, ...). Do not change it.</summary>
    Public ReadOnly Property Data As SystemData
        Get
            Return _data
        End Get
    End Property

    ''' <summary>Number of clients connected now.</summary>
    Public ReadOnly Property ClientCount As Integer
        Get
            SyncLock _sessions
                Return _sessions.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>Inputs now on an output, in the order they were added.</summary>
    Public Function GetSources(ByVal output As Integer) As Integer()
        SyncLock _sync
            Return _sources(output).ToArray()
        End SyncLock
    End Function

    Public Function GetGain(ByVal output As Integer) As Integer
        SyncLock _sync
            Return _gains(output)
        End SyncLock
    End Function

    ''' <summary>1 = on, 0 = off.</summary>
    Public Function GetRelayState(ByVal relay As Integer) As Integer
        SyncLock _sync
            Return _relayState(relay)
        End SyncLock
    End Function

    ''' <summary>1 = on, 0 = off.</summary>
    Public Function GetOptoState(ByVal opto As Integer) As Integer
        SyncLock _sync
            Return _optoState(opto)
        End SyncLock
    End Function

    ''' <summary>{ctlOptions, assocInpt, assocOutpt, assocIO} of a relay. ctlOptions 2 = opto assocIO assigned, 1 = none.</summary>
    Public Function GetRelayConfig(ByVal relay As Integer) As Integer()
        SyncLock _sync
            Return CType(_relayCfg(relay).Clone(), Integer())
        End SyncLock
    End Function

    ''' <summary>Source selected on a device id, or 16383 if none.</summary>
    Public Function GetDeviceSource(ByVal deviceId As Integer) As Integer
        SyncLock _sync
            Dim src As Integer
            If _devSource.TryGetValue(deviceId, src) Then Return src
            Return NoneValue
        End SyncLock
    End Function

    ''' <summary>Every valid frame received so far: command byte then payload (no checksum, no FF).</summary>
    Public Function ReceivedFrames() As Byte()()
        SyncLock _sync
            Return _received.ToArray()
        End SyncLock
    End Function

    ''' <summary>Sets an output's signal-present status and pushes it to every client (CB 0A).</summary>
    Public Sub SetSignalPresent(ByVal output As Integer, ByVal status As Integer)
        SyncLock _sync
            _signal(output) = status
        End SyncLock
        Dim f As New Frame(&HCB)
        f.B(10).W(1).W(output).B(status)
        Broadcast(f.ToArray())
    End Sub

    ' ================= network =================

    Private Sub Note(ByVal text As String)
        Try
            Dim w As TextWriter = Log
            If w IsNot Nothing Then
                SyncLock w
                    w.WriteLine("[routing-server] " & text)
                    w.Flush()
                End SyncLock
            End If
        Catch
        End Try
    End Sub

    Private Sub AcceptLoop()
        While _running
            Try
                Dim c As TcpClient = _listener.AcceptTcpClient()
                c.NoDelay = True
                Dim s As New Session(Me, c)
                SyncLock _sessions
                    _sessions.Add(s)
                End SyncLock
                s.WorkThread = New Thread(AddressOf s.Run)
                s.WorkThread.IsBackground = True
                s.WorkThread.Name = "RoutingServer client"
                s.WorkThread.Start()
                Note("client connected from " & c.Client.RemoteEndPoint.ToString())
            Catch ex As Exception
                If _running Then
                    Note("accept failed: " & ex.Message)
                    Thread.Sleep(50)
                End If
            End Try
        End While
    End Sub

    Private Sub Broadcast(ByVal bytes() As Byte)
        Dim all() As Session
        SyncLock _sessions
            all = _sessions.ToArray()
        End SyncLock
        For Each s As Session In all
            s.Send(bytes)
        Next
    End Sub

    ''' <summary>One connected client: reads bytes, splits frames the way MsgRx does, answers.</summary>
    Private Class Session
        Private ReadOnly _srv As RoutingServer
        Private ReadOnly _client As TcpClient
        Private ReadOnly _stream As NetworkStream
        Private ReadOnly _writeLock As New Object()
        Private ReadOnly _frame As New List(Of Byte)
        Private _closed As Boolean
        Private ReadOnly _momentaryOff As New List(Of Integer())  ' {kind 30/40, index, due tick}
        Public ReadOnly Tracked As New HashSet(Of Integer)
        Public WorkThread As Thread

        Public Sub New(ByVal srv As RoutingServer, ByVal client As TcpClient)
            _srv = srv
            _client = client
            _stream = client.GetStream()
        End Sub

        Public Sub Close()
            _closed = True
            Try
                _client.Close()
            Catch
            End Try
        End Sub

        Public Sub Send(ByVal bytes() As Byte)
            If _closed Then Return
            Try
                SyncLock _writeLock
                    _stream.Write(bytes, 0, bytes.Length)
                End SyncLock
            Catch
                Close()
            End Try
        End Sub

        Public Sub Run()
            Dim buf(4095) As Byte
            Try
                While Not _closed AndAlso _srv._running
                    If _client.Client.Poll(50000, SelectMode.SelectRead) Then
                        Dim n As Integer = _stream.Read(buf, 0, buf.Length)
                        If n <= 0 Then Exit While
                        For i As Integer = 0 To n - 1
                            Take(buf(i))
                        Next
                    End If
                    ServiceMomentary()
                End While
            Catch ex As Exception
                If Not _closed Then _srv.Note("client error: " & ex.Message)
            Finally
                Close()
                SyncLock _srv._sessions
                    _srv._sessions.Remove(Me)
                End SyncLock
                _srv.Note("client left")
            End Try
        End Sub

        ' Same rules as MsgRx_CheckRecvd: any byte >= &H80 other than F3/F4/F5/FF starts a frame,
        ' FF ends it, F5 is answered with F4 at once, data with no open frame is dropped.
        Private Sub Take(ByVal b As Byte)
            If (b And &H80) <> 0 Then
                Select Case b
                    Case &HFF
                        If _frame.Count > 0 Then
                            Dim f() As Byte = _frame.ToArray()
                            _frame.Clear()
                            Try
                                Handle(f)
                            Catch ex As Exception
                                _srv.Note("frame " & Hex(f(0)) & " failed: " & ex.Message)
                            End Try
                        End If
                    Case &HF5
                        Send(New Byte() {&HF4})
                    Case &HF4, &HF3
                        ' acks: nothing to do
                    Case Else
                        _frame.Clear()
                        _frame.Add(b)
                End Select
            ElseIf _frame.Count > 0 Then
                _frame.Add(b)
                If _frame.Count > 200000 Then _frame.Clear()
            End If
        End Sub

        ' f = CMD, payload..., CSUM (the FF is not included)
        Private Sub Handle(ByVal f() As Byte)
            If f.Length < 2 Then Return
            Dim sum As Integer = 0
            For i As Integer = 1 To f.Length - 2
                sum += f(i)
            Next
            If (sum And &H7F) <> f(f.Length - 1) Then
                _srv.Note("checksum failure on " & Hex(f(0)))
                Return
            End If
            Dim p(f.Length - 3) As Byte
            Array.Copy(f, 1, p, 0, p.Length)
            Dim rec(f.Length - 2) As Byte
            Array.Copy(f, 0, rec, 0, rec.Length)
            SyncLock _srv._sync
                _srv._received.Add(rec)
            End SyncLock
            _srv.Note("got " & Hex(f(0)) & " " & BitConverter.ToString(p))
            For Each reply As Byte() In _srv.Answer(Me, f(0), p)
                Send(reply)
            Next
        End Sub

        Public Sub ScheduleOff(ByVal kind As Integer, ByVal index As Integer)
            SyncLock _momentaryOff
                _momentaryOff.Add(New Integer() {kind, index, Environment.TickCount + MomentaryMs})
            End SyncLock
        End Sub

        Private Sub ServiceMomentary()
            Dim due As New List(Of Integer())
            SyncLock _momentaryOff
                For i As Integer = _momentaryOff.Count - 1 To 0 Step -1
                    If Environment.TickCount - _momentaryOff(i)(2) >= 0 Then
                        due.Add(_momentaryOff(i))
                        _momentaryOff.RemoveAt(i)
                    End If
                Next
            End SyncLock
            For Each d As Integer() In due
                Send(_srv.SetIo(d(0), d(1), 0))
            Next
        End Sub
    End Class

    ' ================= protocol =================

    ''' <summary>Builds one frame: CMD, 7-bit payload, CSUM, FF.</summary>
    Private Class Frame
        Private ReadOnly _b As New List(Of Byte)
        Private _sum As Integer

        Public Sub New(ByVal cmd As Integer)
            _b.Add(CByte(cmd And &HFF))
        End Sub

        Public Function B(ByVal v As Integer) As Frame
            Dim x As Byte = CByte(v And &H7F)
            _b.Add(x)
            _sum += x
            Return Me
        End Function

        ''' <summary>14-bit value, low 7 bits first (16383 and negatives go out as 7F 7F).</summary>
        Public Function W(ByVal v As Integer) As Frame
            B(v And &H7F)
            B((v >> 7) And &H7F)
            Return Me
        End Function

        Public Function Text(ByVal s As String, ByVal size As Integer) As Frame
            Dim t As String = SystemData.FixLabel(s, size)
            For Each c As Char In t
                B(AscW(c))
            Next
            Return Me
        End Function

        Public Function ToArray() As Byte()
            Dim r As New List(Of Byte)(_b)
            r.Add(CByte(_sum And &H7F))
            r.Add(&HFF)
            Return r.ToArray()
        End Function
    End Class

    Private Shared Function W14(ByVal p() As Byte, ByVal i As Integer) As Integer
        If i + 1 >= p.Length Then Return NoneValue
        Return p(i) Or (CInt(p(i + 1)) << 7)
    End Function

    ' Info-request bits in the order the client's start-up asks for them (frmMAIN_CheckCurrentState).
    ' {word 1/2/3, bit}
    Private Shared ReadOnly InfoOrder()() As Integer = {
        New Integer() {1, 256}, New Integer() {1, 512}, New Integer() {1, 16777216}, New Integer() {1, 33554432},
        New Integer() {1, 1024}, New Integer() {1, 2048}, New Integer() {1, 8388608}, New Integer() {1, 65536},
        New Integer() {1, 131072}, New Integer() {1, 32768},
        New Integer() {3, 4}, New Integer() {3, 16}, New Integer() {3, 32}, New Integer() {3, 64}, New Integer() {3, 128},
        New Integer() {3, 8}, New Integer() {1, 128}, New Integer() {1, 4}, New Integer() {2, 256}}

    Private Function Answer(ByVal s As Session, ByVal cmd As Byte, ByVal p() As Byte) As List(Of Byte())
        Dim out As New List(Of Byte())
        Select Case cmd
            Case &HF2   ' info request: bits1 (4 groups), bits2 (4 groups), bits3 (2 groups), count, first
                If p.Length < 10 Then Return out
                Dim bits1 As Integer = p(0) Or (CInt(p(1)) << 7) Or (CInt(p(2)) << 14) Or (CInt(p(3)) << 21)
                Dim bits2 As Integer = p(4) Or (CInt(p(5)) << 7) Or (CInt(p(6)) << 14) Or (CInt(p(7)) << 21)
                Dim bits3 As Integer = p(8) Or (CInt(p(9)) << 7)
                For Each e As Integer() In InfoOrder
                    Dim word As Integer = If(e(0) = 1, bits1, If(e(0) = 2, bits2, bits3))
                    If (word And e(1)) <> 0 Then
                        Dim r() As Byte = InfoReply(e(0), e(1))
                        If r IsNot Nothing Then out.Add(r)
                    End If
                Next

            Case &HCD   ' advanced info request: 7F 00, w14 1, w14 request
                If W14(p, 4) = 91 Then out.Add(SignalAllStatus())

            Case &H80   ' setup password: 0A, len, chars
                Dim ok As Boolean = False
                If p.Length >= 2 Then
                    Dim n As Integer = p(1)
                    If p.Length >= 2 + n Then
                        Dim sb As New System.Text.StringBuilder()
                        For i As Integer = 0 To n - 1
                            sb.Append(ChrW(p(2 + i)))
                        Next
                        Dim want As New System.Text.StringBuilder()
                        For Each c As Char In _data.Password
                            want.Append(ChrW(AscW(c) And &H7F))
                        Next
                        ok = String.Equals(sb.ToString(), want.ToString(), StringComparison.Ordinal)
                    End If
                End If
                ' 21 = accepted, 20 = rejected, no text (text would pop a MsgBox on the client)
                out.Add(New Frame(&H80).B(If(ok, 21, 20)).B(0).ToArray())
                Note("password " & If(ok, "accepted", "refused"))

            Case &HFE   ' crosspoint / IO command: w14 options, w14 input, w14 output [...]
                If p.Length < 6 Then Return out
                Dim r() As Byte = XpointCommand(s, W14(p, 0), W14(p, 2), W14(p, 4))
                If r IsNot Nothing Then out.Add(r)

            Case &HE3   ' gain: optionbits, stage, w14 1, w14 chan, w14 gain
                If p.Length < 8 OrElse p(1) <> 15 Then Return out
                Dim chan As Integer = W14(p, 4)
                Dim gain As Integer = W14(p, 6)
                If chan >= OutputCount Then Return out
                SyncLock _sync
                    _gains(chan) = gain
                End SyncLock
                ' [1] must be odd or the client drops it; type 15, count 1, first = output, gain
                out.Add(New Frame(&HE3).B(1).B(15).W(1).W(chan).W(gain).ToArray())

            Case &HF9   ' opto/relay config: type, w14 count, w14 first, count x (ctl, assocIn, assocOut, assocIO)
                If p.Length < 5 Then Return out
                Dim typ As Integer = p(0)
                Dim count As Integer = W14(p, 1)
                Dim first As Integer = W14(p, 3)
                If typ <> 40 OrElse count < 1 OrElse first + count > RelayCount Then Return out
                If p.Length < 5 + count * 8 Then Return out
                SyncLock _sync
                    For k As Integer = 0 To count - 1
                        Dim at As Integer = 5 + k * 8
                        _relayCfg(first + k) = New Integer() {W14(p, at), W14(p, at + 2), W14(p, at + 4), W14(p, at + 6)}
                    Next
                End SyncLock
                out.Add(RelayConfig(first, count))
                ' the client's F9 decode resets cState, so restate each relay's tally
                For k As Integer = 0 To count - 1
                    out.Add(Tally(40, first + k))
                Next

            Case &HD3   ' device-ID source select: 01, w14 1, 05, w14 dev, w14 src, 00
                If p.Length < 8 Then Return out
                Dim dev As Integer = W14(p, 4)
                Dim src As Integer = W14(p, 6)
                If dev >= 8192 Then Return out
                SyncLock _sync
                    _devSource(dev) = If(src < InputCount, src, NoneValue)
                End SyncLock
                Dim d9() As Byte = DeviceInfo(1, New Integer() {dev})
                out.Add(d9)
                ' other clients tracking this id hear of the change too
                Dim all() As Session
                SyncLock _sessions
                    all = _sessions.ToArray()
                End SyncLock
                For Each o As Session In all
                    Dim tracks As Boolean
                    SyncLock o.Tracked
                        tracks = o.Tracked.Contains(dev)
                    End SyncLock
                    If o IsNot s AndAlso tracks Then o.Send(d9)
                Next

            Case &HD9   ' device-ID tracking request: 7F, 03, w14 rate, w14 count, count x (w14 id, 01)
                If p.Length < 6 Then Return out
                Dim count As Integer = W14(p, 4)
                Dim ids As New List(Of Integer)
                For k As Integer = 0 To count - 1
                    Dim at As Integer = 6 + k * 3
                    If at + 1 >= p.Length Then Exit For
                    Dim id As Integer = W14(p, at)
                    If id < 8192 AndAlso Not ids.Contains(id) Then ids.Add(id)
                Next
                SyncLock s.Tracked
                    s.Tracked.Clear()
                    For Each id As Integer In ids
                        s.Tracked.Add(id)
                    Next
                End SyncLock
                If ids.Count > 0 Then out.Add(DeviceInfo(1, ids.ToArray()))

            Case &H81   ' login: needs no answer
        End Select
        Return out
    End Function

    ''' <summary>The message that clears one info-request bit on the client (MsgRx decoders).</summary>
    Private Function InfoReply(ByVal word As Integer, ByVal bit As Integer) As Byte()
        If word = 1 Then
            Select Case bit
                Case 256 : Return Alphas(10, _data.Inputs)
                Case 512 : Return Alphas(20, _data.Outputs)
                Case 16777216 : Return Alphas(30, _data.Optos)
                Case 33554432 : Return Alphas(40, _data.Relays)
                Case 1024 : Return StereoLinks(10, _data.InLinks)
                Case 2048 : Return StereoLinks(20, _data.OutLinks)
                Case 8388608 : Return RelayConfig(0, RelayCount)
                Case 65536 : Return AllTallies(40)
                Case 131072 : Return AllTallies(30)
                Case 32768 : Return GainInit()
                Case 128 : Return FullMap()
                Case 4 : Return VersionInfo()
            End Select
        ElseIf word = 2 Then
            If bit = 256 Then
                Dim ids(Math.Max(_data.DeviceCount, 1) - 1) As Integer
                For i As Integer = 0 To ids.Length - 1
                    ids(i) = i
                Next
                Return DeviceInfo(0, ids)
            End If
        Else
            Select Case bit
                Case 4 : Return UserGroups()
                Case 16 : Return DisplayList(11, "Inputs", InputCount)
                Case 32 : Return DisplayList(21, "Outputs", OutputCount)
                Case 64 : Return DisplayList(31, "Optos", OptoCount)
                Case 128 : Return DisplayList(41, "Relays", RelayCount)
                Case 8 : Return ButtonTemplates()
            End Select
        End If
        Return Nothing
    End Function

    ' FC: type, label size 8, w14 count, w14 first 0, count x (8 label bytes, w14 id = channel)
    Private Function Alphas(ByVal typ As Integer, ByVal names As List(Of String)) As Byte()
        Dim f As New Frame(&HFC)
        f.B(typ).B(8).W(names.Count).W(0)
        For i As Integer = 0 To names.Count - 1
            f.Text(names(i), 8).W(i)
        Next
        Return f.ToArray()
    End Function

    ' FA: type, w14 count (= channel count exactly), w14 first 0, one link byte each
    Private Function StereoLinks(ByVal typ As Integer, ByVal links As List(Of Integer)) As Byte()
        Dim f As New Frame(&HFA)
        f.B(typ).W(links.Count).W(0)
        For Each l As Integer In links
            f.B(l)
        Next
        Return f.ToArray()
    End Function

    ' F9: type 40, w14 count, w14 first, count x (ctlOptions, assocInpt, assocOutpt, assocIO)
    Private Function RelayConfig(ByVal first As Integer, ByVal count As Integer) As Byte()
        Dim f As New Frame(&HF9)
        f.B(40).W(count).W(first)
        SyncLock _sync
            For r As Integer = first To first + count - 1
                For Each v As Integer In _relayCfg(r)
                    f.W(v)
                Next
            Next
        End SyncLock
        Return f.ToArray()
    End Function

    ' F7: type, w14 count, count x (w14 id, state). The client clears its start-up bit only for
    ' a count of 32 or more, so the list is padded with ids past the end (read, not stored).
    Private Function AllTallies(ByVal typ As Integer) As Byte()
        Dim n As Integer = If(typ = 40, RelayCount, OptoCount)
        Dim count As Integer = Math.Max(n, 32)
        Dim f As New Frame(&HF7)
        f.B(typ).W(count)
        SyncLock _sync
            For i As Integer = 0 To count - 1
                Dim st As Integer = 0
                If i < n Then st = If(typ = 40, _relayState(i), _optoState(i))
                f.W(i).B(st)
            Next
        End SyncLock
        Return f.ToArray()
    End Function

    Private Function Tally(ByVal typ As Integer, ByVal index As Integer) As Byte()
        Dim st As Integer
        SyncLock _sync
            st = If(typ = 40, _relayState(index), _optoState(index))
        End SyncLock
        Return New Frame(&HF7).B(typ).W(1).W(index).B(st).ToArray()
    End Function

    ''' <summary>Sets a relay (40) or opto (30) and returns the F7 count-1 tally for it.</summary>
    Private Function SetIo(ByVal typ As Integer, ByVal index As Integer, ByVal state As Integer) As Byte()
        SyncLock _sync
            If typ = 40 Then _relayState(index) = state Else _optoState(index) = state
        End SyncLock
        Note(If(typ = 40, "relay ", "opto ") & index & " -> " & state)
        Return Tally(typ, index)
    End Function

    ' E0: [1] 0 (ignored), [2] 4A (bit 40 + form 10 = gain init), type 15, w14 count, w14 first 0, gains.
    ' E3 can clear the client's gain bit only with 32 or more outputs; E0/4A works for any count.
    Private Function GainInit() As Byte()
        Dim f As New Frame(&HE0)
        f.B(0).B(&H4A).B(15).W(OutputCount).W(0)
        SyncLock _sync
            For Each g As Integer In _gains
                f.W(g)
            Next
        End SyncLock
        Return f.ToArray()
    End Function

    ' F6: cmd 0, w14 n, w14 first, per output: w14 source count, priority byte, sources x (w14 input, w14 gain).
    ' n = 1 is taken by the client as a single update that never clears its start-up bit, so the
    ' full map always carries at least 2 outputs (a one-output system gets an empty second one).
    Private Function FullMap() As Byte()
        Dim n As Integer = Math.Max(OutputCount, 2)
        Dim f As New Frame(&HF6)
        f.B(0).W(n).W(0)
        SyncLock _sync
            For o As Integer = 0 To n - 1
                AddMapEntry(f, o)
            Next
        End SyncLock
        Return f.ToArray()
    End Function

    Private Function OneOutputMap(ByVal output As Integer) As Byte()
        Dim f As New Frame(&HF6)
        f.B(0).W(1).W(output)
        SyncLock _sync
            AddMapEntry(f, output)
        End SyncLock
        Return f.ToArray()
    End Function

    Private Sub AddMapEntry(ByVal f As Frame, ByVal o As Integer)
        If o >= OutputCount Then
            f.W(0).B(0)
            Return
        End If
        Dim srcs As List(Of Integer) = _sources(o)
        f.W(srcs.Count).B(0)
        For Each i As Integer In srcs
            f.W(i).W(ZeroDbGain)
        Next
    End Sub

    ' E5: vendor 0, 1 structure, item 0, w14 lead 0, 1 entry, start 0, w14 module type 6021, length, text
    Private Function VersionInfo() As Byte()
        Dim v As String = _data.Version
        Dim f As New Frame(&HE5)
        f.B(0).B(1).B(0).W(0).B(1).B(0).W(6021).B(v.Length)
        For Each c As Char In v
            f.B(AscW(c))
        Next
        Return f.ToArray()
    End Function

    ' D9: [1] 0, [2] cmd, w14 count, [cmd 0: w14 first], type byte, size byte,
    ' per id: [cmd 1/2: w14 id], w14 active source, w14 trim, w14 fader, w14 pan, srctype, options
    Private Function DeviceInfo(ByVal cmd As Integer, ByVal ids() As Integer) As Byte()
        Dim f As New Frame(&HD9)
        f.B(0).B(cmd).W(ids.Length)
        If cmd = 0 Then f.W(If(ids.Length > 0, ids(0), 0))
        f.B(0).B(If(cmd = 0, 10, 12))
        SyncLock _sync
            For Each id As Integer In ids
                If cmd <> 0 Then f.W(id)
                Dim src As Integer = NoneValue
                If Not _devSource.TryGetValue(id, src) Then src = NoneValue
                f.W(src).W(ZeroDbGain).W(ZeroDbGain).W(ZeroDbGain).B(0).B(0)
            Next
        End SyncLock
        Return f.ToArray()
    End Function

    ' CB 0B: w14 count, w14 first 0, one status byte per output
    Private Function SignalAllStatus() As Byte()
        Dim f As New Frame(&HCB)
        f.B(11).W(OutputCount).W(0)
        SyncLock _sync
            For Each st As Integer In _signal
                f.B(st)
            Next
        End SyncLock
        Return f.ToArray()
    End Function

    ' CC: [1] 0, w14 group count, w14 first 0, name length, per group: name, w14 members,
    ' members x (w14 display-list index, w14 type 11/21/31/41). One group holding display list 0 of each kind.
    Private Function UserGroups() As Byte()
        Dim f As New Frame(&HCC)
        f.B(0).W(1).W(0).B(8)
        f.Text(_data.GroupName, 8)
        f.W(4)
        f.W(0).W(11)
        f.W(0).W(21)
        f.W(0).W(31)
        f.W(0).W(41)
        Return f.ToArray()
    End Function

    ' DF: type, w14 list count, w14 first 0, name length, per list: w14 channel count, ids, name.
    ' One list per kind holding every channel.
    Private Function DisplayList(ByVal typ As Integer, ByVal name As String, ByVal channels As Integer) As Byte()
        Dim f As New Frame(&HDF)
        f.B(typ).W(1).W(0).B(8)
        f.W(channels)
        For i As Integer = 0 To channels - 1
            f.W(i)
        Next
        f.Text(name, 8)
        Return f.ToArray()
    End Function

    ' FD: [1] 0, [2] 82, w14 total, w14 in this frame, w14 first 0, button label size 8,
    ' template label size 8, per template: label, w14 options, w14 button count,
    ' buttons x (w14 type, w14 options, w14 item1, w14 item2, 8 label bytes)
    Private Function ButtonTemplates() As Byte()
        Dim t As List(Of ButtonTemplateData) = _data.Templates
        Dim f As New Frame(&HFD)
        f.B(0).B(82).W(t.Count).W(t.Count).W(0).B(8).B(8)
        For Each tp As ButtonTemplateData In t
            f.Text(tp.Name, 8).W(0).W(tp.Buttons.Count)
            For Each b As TemplateButton In tp.Buttons
                f.W(b.ButtonType).W(0).W(b.Item1).W(b.Item2).Text(b.Label, 8)
            Next
        Next
        Return f.ToArray()
    End Function

    ''' <summary>
    ''' FE options, as the client's callers use them: 1024 = crosspoint (bit 4 make, bit 32 sum),
    ''' so 1028 take, 1024 off, 1060 sum on, 1056 sum off; 64 = IO device (bit 32 opto, else
    ''' relay; bit 4 on; bit 8 momentary), so 64/68/72 relay off/on/momentary (output = relay)
    ''' and 96/100 opto off/on (input = opto). An input equal to the input count means Off.
    ''' </summary>
    Private Function XpointCommand(ByVal s As Session, ByVal options As Integer, ByVal input As Integer, ByVal output As Integer) As Byte()
        Dim make As Boolean = (options And 4) <> 0
        If (options And 64) <> 0 Then
            Dim typ As Integer = If((options And 32) <> 0, 30, 40)
            Dim index As Integer = If(typ = 30, input, output)
            If index >= If(typ = 30, OptoCount, RelayCount) Then Return Nothing
            If (options And 8) <> 0 Then
                s.ScheduleOff(typ, index)
                Return SetIo(typ, index, 1)
            End If
            Return SetIo(typ, index, If(make, 1, 0))
        End If
        If (options And 1024) = 0 OrElse output >= OutputCount Then Return Nothing
        Dim sum As Boolean = (options And 32) <> 0
        Dim valid As Boolean = input < InputCount
        SyncLock _sync
            Dim srcs As List(Of Integer) = _sources(output)
            If Not sum Then
                srcs.Clear()
                If make AndAlso valid Then srcs.Add(input)
            ElseIf make Then
                If valid AndAlso Not srcs.Contains(input) Then srcs.Add(input)
            Else
                srcs.Remove(input)
            End If
            Note("output " & output & " <- {" & String.Join(",", srcs) & "}")
        End SyncLock
        Return OneOutputMap(output)
    End Function

End Class
