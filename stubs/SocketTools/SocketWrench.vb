' Stand-in for the commercial SocketTools SocketWrench component, which no package registry serves.
' Written from the program's calls in src/Socket.vb, MsgTx.vb and MsgRx.vb: a plain non-blocking TCP
' client over System.Net.Sockets with only the members the program uses. The licence check stays in
' force: Initialize refuses every key. Connect does not depend on it.
Imports System.Collections.Generic
Imports System.Net.Sockets
Imports System.Threading

Namespace SocketTools

    Public Class SocketWrench

        Private Const WSAEWOULDBLOCK As Integer = 10035
        Private Const WSAENOTCONN As Integer = 10057

        Public Event OnConnect As EventHandler
        Public Event OnRead As EventHandler
        Public Event OnWrite As EventHandler
        Public Event OnDisconnect As EventHandler

        ''' <summary>
        ''' Blocking and Secure are stored but never read in this stub, so Read stays non-blocking
        ''' and every connection stays plain TCP whatever they hold, whereas the SocketWrench
        ''' component blocks its calls when Blocking is set and negotiates a secure connection when
        ''' Secure is set.
        ''' </summary>
        Public Property Blocking As Integer
        Public Property Secure As Integer

        Private sock As Socket
        Private ui As SynchronizationContext
        Private ReadOnly received As New Queue(Of Byte)
        Private peerClosed As Boolean
        Private iLastError As Integer
        Private sLastError As String = ""

        Public Sub Reset()
            Disconnect()
            iLastError = 0
            sLastError = ""
        End Sub

        ' No key is valid for this stand-in, so the check always refuses.
        Public Function Initialize(ByVal sLicenseKey As String) As Boolean
            SetError(10093, "The license key is not valid: the socket library was not initialized")
            Return False
        End Function

        Public Function Connect(ByVal sAddress As String, ByVal iPort As Integer, ByVal iTimeout As Integer) As Boolean
            Disconnect()
            Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Try
                Dim ar As IAsyncResult = s.BeginConnect(sAddress, iPort, Nothing, Nothing)
                If Not ar.AsyncWaitHandle.WaitOne(Math.Max(iTimeout, 1) * 1000) Then
                    s.Close()
                    SetError(10060, "The connection to " & sAddress & ":" & iPort & " timed out")
                    Return False
                End If
                s.EndConnect(ar)
            Catch ex As SocketException
                s.Close()
                SetError(ex.ErrorCode, ex.Message)
                Return False
            Catch ex As Exception
                s.Close()
                SetError(10022, ex.Message)
                Return False
            End Try
            ui = SynchronizationContext.Current
            peerClosed = False
            SyncLock received
                received.Clear()
            End SyncLock
            sock = s
            Dim t As New Thread(AddressOf ReceiveLoop)
            t.IsBackground = True
            t.Start(s)
            Raise(AddressOf RaiseConnect)
            Raise(AddressOf RaiseWrite)
            Return True
        End Function

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return sock IsNot Nothing AndAlso Not peerClosed
            End Get
        End Property

        ' Returns the bytes that have arrived, 0 once the peer has closed, or -1 with LastError
        ' 10035 when nothing waits.
        Public Function Read(ByVal buffer() As Byte, ByVal iLength As Integer) As Integer
            SyncLock received
                If received.Count = 0 Then
                    If peerClosed Then Return 0
                    If sock Is Nothing Then Return SetError(WSAENOTCONN, "The socket is not connected")
                    Return SetError(WSAEWOULDBLOCK, "No data is waiting to be read")
                End If
                Dim n As Integer = Math.Min(Math.Min(iLength, buffer.Length), received.Count)
                For i As Integer = 0 To n - 1
                    buffer(i) = received.Dequeue()
                Next
                Return n
            End SyncLock
        End Function

        Public Function Write(ByVal buffer() As Byte, ByVal iLength As Integer) As Integer
            If sock Is Nothing OrElse peerClosed Then Return SetError(WSAENOTCONN, "The socket is not connected")
            Try
                Return sock.Send(buffer, 0, iLength, SocketFlags.None)
            Catch ex As SocketException
                Return SetError(ex.ErrorCode, ex.Message)
            Catch ex As ObjectDisposedException
                Return SetError(WSAENOTCONN, "The socket is not connected")
            End Try
        End Function

        Public Sub Disconnect()
            Dim s As Socket = sock
            sock = Nothing
            If s IsNot Nothing Then s.Close()
        End Sub

        Public Function LastError() As Integer
            Return iLastError
        End Function

        Public ReadOnly Property LastErrorString As String
            Get
                Return sLastError
            End Get
        End Property

        Private Function SetError(ByVal iCode As Integer, ByVal sText As String) As Integer
            iLastError = iCode
            sLastError = sText
            Return -1
        End Function

        ' Runs on its own thread: queues what arrives and tells the program on its own thread.
        Private Sub ReceiveLoop(ByVal state As Object)
            Dim s As Socket = CType(state, Socket)
            Dim chunk(16383) As Byte
            Do
                Dim n As Integer
                Try
                    n = s.Receive(chunk)
                Catch ex As Exception
                    n = -1
                End Try
                If sock IsNot s Then Exit Sub ' closed here, not by the peer
                If n <= 0 Then
                    peerClosed = True
                    Raise(AddressOf RaiseDisconnect)
                    Exit Sub
                End If
                Dim bWasEmpty As Boolean
                SyncLock received
                    bWasEmpty = received.Count = 0
                    For i As Integer = 0 To n - 1
                        received.Enqueue(chunk(i))
                    Next
                End SyncLock
                If bWasEmpty Then Raise(AddressOf RaiseRead)
            Loop
        End Sub

        Private Sub Raise(ByVal handler As SendOrPostCallback)
            If ui Is Nothing Then handler(Nothing) Else ui.Post(handler, Nothing)
        End Sub

        Private Sub RaiseConnect(ByVal state As Object)
            RaiseEvent OnConnect(Me, EventArgs.Empty)
        End Sub

        Private Sub RaiseRead(ByVal state As Object)
            RaiseEvent OnRead(Me, EventArgs.Empty)
        End Sub

        Private Sub RaiseWrite(ByVal state As Object)
            RaiseEvent OnWrite(Me, EventArgs.Empty)
        End Sub

        Private Sub RaiseDisconnect(ByVal state As Object)
            RaiseEvent OnDisconnect(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
