Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class LinkLogLicenceTests

    ' A server that has hung with its connection open: it answers the link poll (F5) with F4 only
    ' while Answering is set, and reads and ignores everything else.
    Private Class HungServer
        ''' <summary>
        ''' Read by the serving thread on each poll. Tests clear it to make the server go silent
        ''' without closing the connection, and set it again to resume answers.
        ''' </summary>
        Public Answering As Boolean = True
        ''' <summary>
        ''' Counts every F5 byte seen, answered or not, so a test can check that the program has
        ''' been polling.
        ''' </summary>
        Public Polls As Integer
        ''' <summary>
        ''' Port 0 lets the system pick a free loopback port, and Port reads back the one chosen
        ''' once Start has bound it.
        ''' </summary>
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

        Public Sub New()
            listener.Start()
            ' A background thread, so a server left blocked in Accept or Read does not keep the
            ' test process alive.
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve()
            ' Errors are swallowed, so the listener being stopped under a blocked Accept, or the
            ' client dropping, just ends the thread.
            Try
                ' Only one client is accepted. When it closes, the thread ends and later
                ' connections are not served.
                Using c As TcpClient = listener.AcceptTcpClient()
                    Dim s As NetworkStream = c.GetStream()
                    Dim b(4095) As Byte
                    ' Read returns 0 when the client closes its side, which ends the loop.
                    Dim n As Integer = s.Read(b, 0, b.Length)
                    While n > 0
                        For i As Integer = 0 To n - 1
                            ' Every byte in the chunk is scanned, so several polls arriving
                            ' together each get their own F4.
                            If b(i) = &HF5 Then
                                Polls += 1
                                If Answering Then s.WriteByte(&HF4)
                            End If
                        Next
                        n = s.Read(b, 0, b.Length)
                    End While
                End Using
            Catch ex As Exception
            End Try
        End Sub

        Public Sub [Stop]()
            ' Stopping the listener also ends a Serve thread still waiting in Accept, through the
            ' swallowed exception.
            listener.Stop()
        End Sub
    End Class

    ' Stops the answers, waits for the countdown to start, shortens it and waits for the commit.
    Private Sub GoSilent(ByVal srv As HungServer)
        srv.Answering = False
        ' The program must notice the missing answers on its own and start counting down. While it
        ' counts, the status reads "Connected (waiting)" rather than disconnected.
        Assert.True(Pump(Function() sysinfo.iServerStatusTimeout > 0, 5), "the countdown did not start")
        Assert.Equal("Connected (waiting)", Main.tsslStatusIndication.Text)
        ' Lowers the remaining countdown to 2, so the commit comes well inside Pump's limit of 5
        ' instead of after the full timeout.
        sysinfo.iServerStatusTimeout = 2
        ' Both the status code and the status bar text must reach the disconnected state.
        Assert.True(Pump(Function() sysinfo.iServerConnectionStatus = 0 AndAlso Main.tsslStatusIndication.Text.StartsWith("Disconnected"), 5))
    End Sub

    <Fact>
    Public Sub SilentServerIsCommittedDisconnectedAndTheBackupOffered()
        ' One hung server serves both rounds: first with a backup that cannot be used, then with
        ' one that can.
        Ui.Run(Sub()
                   Scratch()
                   ' The backup is a host name, which the first round needs to be rejected as no
                   ' valid address.
                   WritePrgConfig("Backup Server IP=backuphost")
                   Start()
                   Dim srv As New HungServer()
                   Try
                       ' Connects the socket directly rather than through InitSocket, so the
                       ' licence check is not met on this first link.
                       Assert.True(sockClient.Connect("127.0.0.1", srv.Port, 5))
                       Assert.True(Pump(Function() Main.tsslStatusIndication.Text = "Connected (waiting)"))
                       ' Polls > 0 shows the program polled and got F4 back before any silence.
                       Assert.True(srv.Polls > 0)
                       Assert.Contains("Server Status Change (Connected - Primary)", Logged("ActivityLog.txt"))

                       ' A backup given by name is no valid address: committed, but nothing offered.
                       GoSilent(srv)
                       Assert.Contains("Server Status Change (Disconnected - Primary)", Logged("ActivityLog.txt"))
                       Assert.DoesNotContain(Ui.Boxes, Function(b) b.Contains("unresponsive"))
                       ' The committed disconnect leaves the socket open; only the status and the
                       ' log change.
                       Assert.True(sockClient.IsConnected)

                       sysinfo.sServerAdr_BK = "127.0.0.1"
                       ' Answers resume on the same open connection, and the status returns to
                       ' waiting without a reconnect.
                       srv.Answering = True
                       Assert.True(Pump(Function() Main.tsslStatusIndication.Text = "Connected (waiting)"))
                       ' The unresponsive offer will be answered Yes, which takes the program to
                       ' the backup.
                       Ui.BoxAnswer = DialogResult.Yes
                       GoSilent(srv)
                       ' The swap to the backup goes through the licence check, whose refusal box
                       ' appears. The socket then stays closed and the status shows the backup as
                       ' disconnected.
                       Assert.True(Pump(Function() Ui.Boxes.Any(Function(b) b.Contains("license key is not valid"))))
                       Assert.Contains(Ui.Boxes, Function(b) b.Contains("Primary GARRETRA server unresponsive. Attempt connection to backup GARRETRA Server?"))
                       Assert.True(sysinfo.bUsingBackupServer)
                       Assert.False(sockClient.IsConnected)
                       Assert.True(Pump(Function() Main.tsslStatusIndication.Text = "Disconnected(BK)"))
                       Assert.Contains("User swap to backup GARRETRA Server", Logged("ActivityLog.txt"))
                   Finally
                       ' Stops the listener even when an assertion failed.
                       srv.Stop()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ServerMenuItemsDisconnectAndReconnectPrimaryAndBackup()
        Ui.Run(Sub()
                   Scratch()
                   ' Manual swap is allowed so the backup menu item can be used; the backup is
                   ' again a name, not an address.
                   WritePrgConfig("Allow Manual Server Swap=True", "Backup Server IP=backuphost")
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0;Output=0")
                   Start()
                   Dim primary As ToolStripMenuItem = Main.ConnectPrimarySrvToolStripMenuItem
                   Dim backup As ToolStripMenuItem = Main.ConnectBackupSrvToolStripMenuItem
                   ' Connect returns a running RoutingServer that the program is already linked
                   ' to.
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Try
                       ' While linked, the primary item offers to disconnect, and after the click
                       ' its text flips to the connect form.
                       Assert.Equal("Disconnect From Primary SAS Server", primary.Text)
                       primary.PerformClick()
                       Assert.False(sockClient.IsConnected)
                       ' With no link, the first panel's active channel shows "NoSystem".
                       Assert.Equal("NoSystem", pnlinfo(0).lblActiveChan.Text)
                       Assert.Equal("Connect To Primary SAS Server", primary.Text)
                       Assert.True(Pump(Function() Main.tsslStatusIndication.Text = "Disconnected"))
                       Assert.Contains("IP Connection Close Request Was Serviced", Logged("ActivityLog.txt"))

                       ' A write the socket refuses leaves the bytes queued for the next one
                       Do While MsgTx_TxReadByte() <> &H3FFF : Loop
                       MsgTx_TxStoreByte(245)
                       ' With the socket closed, the write reports False, and reading back 245
                       ' shows the byte was not consumed.
                       Assert.False(WriteTxBufToSocket())
                       Assert.Equal(245, MsgTx_TxReadByte())

                       ' Disconnected, it reconnects through InitSocket, which meets the licence check.
                       Ui.Boxes.Clear()
                       primary.PerformClick()
                       ' Single shows that this click produced exactly one box, the licence
                       ' refusal.
                       Assert.Contains("license key is not valid", Ui.Boxes.Single())
                       Assert.False(sockClient.IsConnected)

                       ' The backup needs a valid address.
                       backup.PerformClick()
                       Assert.Contains("No Valid Backup Server I.P. Address Configured", Ui.Boxes.Last())
                       Assert.False(sysinfo.bUsingBackupServer)

                       ' Points the backup at the running server's address and port.
                       sysinfo.sServerAdr_BK = "127.0.0.1"
                       sysinfo.iServerPort_BK = srv.Port
                       backup.PerformClick()
                       Assert.Contains("license key is not valid", Ui.Boxes.Last())
                       ' The swap flag is set even though the licence check refused the
                       ' connection.
                       Assert.True(sysinfo.bUsingBackupServer)
                       ' Connects directly, as InitSocket would past the licence check. The backup
                       ' item's caption then changes to its disconnect form.
                       Assert.True(sockClient.Connect("127.0.0.1", srv.Port, 5))
                       Assert.True(Pump(Function() backup.Text = "Disconnect From Backup SAS Server"))
                       backup.PerformClick()
                       Assert.False(sockClient.IsConnected)
                       Assert.True(Pump(Function() Main.tsslStatusIndication.Text = "Disconnected(BK)"))
                   Finally
                       srv.Stop()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub LogsBeginWithTheirBannerAndRollOverAtTheirLimit()
        Ui.Run(Sub()
                   Dim dir As String = Scratch()
                   WritePrgConfig()
                   Start()
                   ' Waits for the first timer tick, so its own log entry is written before the
                   ' log files are measured.
                   Assert.True(Pump(Function() sysinfo.iState = 1)) ' its first tick has logged
                   Dim was As String = sysinfo.sLocalPath
                   ' Redirects the logs into the scratch folder; the Finally restores the old path
                   ' for later tests.
                   sysinfo.sLocalPath = dir
                   Try
                       ' With 1 as the last argument, the entry is also shown in a box titled by
                       ' its kind, reading source / message.
                       RecordError("LogTest", "first", 1)
                       Assert.Equal("Error Detected|LogTest / first", Ui.Boxes.Last())
                       RecordSysLogItem("LogTest", "first", 1)
                       Assert.Equal("System Information Message|LogTest / first", Ui.Boxes.Last())
                       ' Each row holds the file name, the prefix of the rolled file, the word in
                       ' the banner and the column where the message starts. The activity log
                       ' rolls under the SysInfo prefix.
                       For Each k As String() In {New String() {"ErrorLog", "ErrorLog", "Error", "30"}, New String() {"ActivityLog", "SysInfo", "Information", "34"}}
                           Dim log As String = Path.Combine(dir, k(0) & ".txt")
                           Dim write As Action(Of String) = Sub(m) If k(0) = "ErrorLog" Then RecordError("LogTest", m, 0) Else RecordSysLogItem("LogTest", m, 0)
                           Dim lines() As String = File.ReadAllLines(log)
                           ' A fresh log is 13 heading lines, with the banner at index 7, plus the
                           ' one entry.
                           Assert.Equal(14, lines.Length)
                           Assert.Equal("MultiPanel EX - System " & k(2) & " Logfile", lines(7).Trim())
                           ' The message is padded to its column. For ErrorLog, 30 - 9 = 21 spaces
                           ' follow the 9-character "LogTest()"; for ActivityLog, 34 - 9 = 25.
                           Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d [AP]M    LogTest\(\) {" & (CInt(k(3)) - 9) & "}first$", lines(13))

                           ' Just under the limit: the next entry takes it over, and the file rolls.
                           Using f As New FileStream(log, FileMode.Open)
                               ' Pads the file to 5119990 bytes, so the next entry pushes it over
                               ' the limit.
                               f.SetLength(5119990)
                           End Using
                           write("second")
                           ' The full file is renamed rather than truncated, and the entry that
                           ' overflowed it ends the rolled file.
                           Assert.False(File.Exists(log))
                           Dim rolled As String = Directory.GetFiles(dir, k(1) & "*.txt").Single()
                           ' The rolled name is the prefix, 8 digits, a space, 4 digits and .txt.
                           Assert.Matches("^" & k(1) & "\d{8} \d{4}\.txt$", Path.GetFileName(rolled))
                           Assert.EndsWith("second", File.ReadAllLines(rolled).Last())
                           File.Delete(rolled)
                           write("third")
                           ' The next entry starts a new log with the same 13-line heading.
                           Assert.Equal(14, File.ReadAllLines(log).Length)
                       Next

                       ' A log folder that is missing: the failure is shown once, and the call returns
                       sysinfo.sLocalPath = Path.Combine(dir, "missing")
                       Ui.Boxes.Clear()
                       RecordError("LogTest", "lost", 0)
                       ' The box is titled by RecordError itself, not by the entry it was asked to
                       ' write.
                       Assert.StartsWith("Error Detected|RecordError / Error #", Ui.Boxes.Single())
                   Finally
                       sysinfo.sLocalPath = was
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub KeyTypeDialogShowsAndSavesTheNetworkKeyServer()
        Ui.Run(Sub()
                   ' Netkey.ini lives beside the executable. Deleting it first makes the dialog
                   ' start from its built-in values.
                   Dim ini As String = Path.Combine(ExeDir, "Netkey.ini")
                   File.Delete(ini)
                   Try
                       Assert.Equal(DialogResult.Cancel, KeyType(Function(f) f.btnSelect_DemoMode))
                       Assert.Equal("127.0.0.1:1245", shown)
                       Assert.False(File.Exists(ini))

                       ' NetKey returns No and saves the edited address and port as a [Network]
                       ' section.
                       Assert.Equal(DialogResult.No, KeyType(Function(f) f.btnSelect_NetKey, "127.0.0.9", "1300"))
                       Assert.Equal({"[Network]", "ServerAddress=127.0.0.9", "ServerPort=1300"}, File.ReadAllLines(ini))

                       ' LclKey returns Yes and shows the saved server, but its own edits to the
                       ' fields are not written.
                       Assert.Equal(DialogResult.Yes, KeyType(Function(f) f.btnSelect_LclKey, "127.0.0.5", "1400"))
                       Assert.Equal("127.0.0.9:1300", shown)
                       Assert.Equal({"[Network]", "ServerAddress=127.0.0.9", "ServerPort=1300"}, File.ReadAllLines(ini))
                   Finally
                       File.Delete(ini)
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Set by KeyType's shown handler, so each call's displayed server can be checked after the
    ''' dialog has closed.
    ''' </summary>
    Private shown As String

    ' Opens the dialog as a caller would, notes the server it shows, edits it and picks a button.
    Private Function KeyType(ByVal pick As Func(Of frmKeyTypeRequest, Button), Optional ByVal adr As String = Nothing, Optional ByVal port As String = Nothing) As DialogResult
        ' Registered before ShowDialog, which blocks until the handler's button click closes the
        ' dialog. The button's DialogResult becomes the return value.
        Ui.WhenShown(Of frmKeyTypeRequest)(Sub(f)
                                               shown = f.tbIPadr.Text & ":" & f.tbIPport.Text
                                               If adr IsNot Nothing Then
                                                   f.tbIPadr.Text = adr
                                                   f.tbIPport.Text = port
                                               End If
                                               pick(f).PerformClick()
                                           End Sub)
        Using dlg As New frmKeyTypeRequest()
            Return dlg.ShowDialog()
        End Using
    End Function

    <Fact>
    Public Sub NativeLicenceCheckRefusesWithoutItsLibrary()
        Ui.Run(Sub()
                   ' No licence library sits in ExeDir, so InstantProtection fails inside its
                   ' native call.
                   Dim chk As New InstantKeyCheck(1, 2, 3, "", ExeDir)
                   Assert.False(chk.InstantProtection(0))
                   ' The failure is recorded in ErrCode and ErrStr rather than thrown.
                   Assert.Equal(InstantKeyCheck.EXCEPTION_ERR, chk.ErrCode)
                   Assert.Contains("EKC", chk.ErrStr)
               End Sub)
    End Sub
End Class
