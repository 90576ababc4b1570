''' <summary>
''' Drives the Setup password login and the Program Settings tab against a local RoutingServer,
''' acting on each form through Ui.WhenShown or InSetup handlers while it is shown modally. The
''' login test shows a password held while the link is down and sent once it is up, and that Setup
''' opens only on the server's accept. The settings test checks what the tab shows, what OK writes
''' to PrgConfig.xml and applies to the main window, and how a port change and the backup Connect
''' button reconnect. Each reconnection the program makes itself meets the licence check. So the
''' tests count its refusal boxes and reach the server by calling sockClient.Connect directly.
''' </summary>
Public Class LoginSettingsTests

    <Fact>
    Public Sub SetupLoginSendsThePasswordAndOpensSetupOnlyWhenTheServerAcceptsIt()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0;Output=0")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim setups As Integer = 0
                   ' Counts each time Setup opens and closes it at once, so a second opening would
                   ' show as 2.
                   Ui.WhenShown(Of Setup)(Sub(s)
                                              setups += 1
                                              s.Cancel_Button.PerformClick()
                                          End Sub)
                   ' An empty password is refused and the dialog stays open; a changed port is
                   ' stored and reconnected to before the password goes out.
                   Dim shown As String = "", stayed As Boolean = False
                   Ui.WhenShown(Of LoginForm1)(Sub(f)
                                                   shown = f.tbIPaddress.Text & ":" & f.tbIPport.Text
                                                   ' The first OK goes with the password empty, and its
                                                   ' refusal box must leave the form open.
                                                   f.OK.PerformClick()
                                                   stayed = f.Visible
                                                   ' The changed port is what makes this OK store it
                                                   ' and reconnect before sending.
                                                   f.tbIPport.Text = CStr(srv.Port)
                                                   f.tbPassword.Text = "setup123"
                                                   f.OK.PerformClick()
                                               End Sub)
                   Main.SetupOptionsToolStripMenuItem.PerformClick()
                   Assert.Equal("127.0.0.1:1250", shown)
                   Assert.Contains("MultiPanelEX|Invalid Password String Entered", Ui.Boxes)
                   Assert.True(stayed)
                   Assert.Contains("<entry name=""Server Port"">" & srv.Port & "</entry>", File.ReadAllText("PrgConfig.xml"))
                   ' The reconnect was refused by the licence check, so the link is down and Setup
                   ' did not open.
                   Assert.False(sockClient.IsConnected)
                   Assert.Equal(2, Ui.Boxes.Where(Function(b) b.Contains("license key is not valid")).Count())
                   Assert.Equal(0, setups)
                   ' Behind the licence check, as InitSocket would: the held password goes out once
                   ' the start-up reaches running, and the server's accept opens Setup.
                   Assert.True(sockClient.Connect("127.0.0.1", srv.Port, 5))
                   ' Waits up to 30 for the start-up after connecting to reach running, send the
                   ' held password and open Setup on the accept.
                   Assert.True(Pump(Function() setups = 1, 30))
                   Assert.Contains("Login password was accepted by the server", Logged("ActivityLog.txt"))
                   ' Connected and unchanged: a wrong password is sent at once and rejected.
                   Ui.WhenShown(Of LoginForm1)(Sub(f)
                                                   f.tbPassword.Text = "setup12"
                                                   ' With the port unchanged and the link up, no
                                                   ' reconnect happens and the password goes out
                                                   ' straight away.
                                                   f.OK.PerformClick()
                                               End Sub)
                   Main.SetupOptionsToolStripMenuItem.PerformClick()
                   Assert.True(Pump(Function() Ui.Boxes.Contains("MultiPanelEX|Supplied Password Was Rejected By The Server")))
                   ' Gives a late accept half a second to open Setup before checking that it did
                   ' not.
                   Wait(0.5)
                   Assert.Equal(1, setups)
                   srv.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub ProgramSettingsAreShownSavedAndAppliedByOk()
        Ui.Run(Sub()
                   Dim dir As String = Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0;Output=0")
                   WritePanelFile("Other.saspcx", "PanelType=0;Output=1", "PanelType=10;Output=2")
                   ' A copy of PrgConfig.xml under the panel extension, for the filetype check.
                   File.Copy("PrgConfig.xml", "Wrong.saspcx")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim shown As String = "", port As String = "", loaded As String = "", label As String = ""
                   InSetup(Sub(s)
                               s.TabControl1.SelectedTab = s.tpPrgSettings
                               ' Joins the tab's fields in a fixed order, so a single compare
                               ' checks them all.
                               shown = String.Join("|", s.tbServerIP.Text, s.tbServerPort.Text, s.tbServerIP_BK.Text, s.tbServerPort_BK.Text,
                                                   s.txtTitle.Text, s.chkboxAllowManualServerSwap.Checked, s.chkboxAllowWorkbenchColorChange.Checked, s.chkboxChkCfgFileExtAtStartup.Checked,
                                                   s.btnSrvConnectCtl.Text, s.btnSrvConnectCtl_BK.Text, s.lblCurrentPnlCfgFile2.Text)
                               ' The port box keeps only digits, so "1300x" reads back as "1300".
                               s.tbServerPort_BK.Text = "1300x"
                               port = s.tbServerPort_BK.Text
                               s.tbServerPort.Text = CStr(srv.Port)
                               s.chkboxAllowManualServerSwap.Checked = True
                               s.chkboxAllowWorkbenchColorChange.Checked = True
                               s.chkboxChkCfgFileExtAtStartup.Checked = True
                               s.txtTitle.Text = "Studio B"
                               ' The first file picked is refused; the second replaces the panels
                               ' before OK.
                               WhenFileDialog(Path.Combine(dir, "Wrong.saspcx"))
                               s.btnLoadNewPnlCfg.PerformClick()
                               WhenFileDialog(Path.Combine(dir, "Other.saspcx"))
                               s.btnLoadNewPnlCfg.PerformClick()
                               loaded = s.lblCurrentPnlCfgFile2.Text
                               ' Read while Setup is still open, so the panel has already been
                               ' rebuilt from Other.saspcx.
                               label = pnlinfo(0).lblCurrentCtlChan.Text.Trim()
                               s.OK_Button.PerformClick()
                           End Sub)
                   Assert.Equal("127.0.0.1|1250|127.0.0.1|1250||False|False|False|Disconnect|Connect|MultiPanel.saspcx", shown)
                   Assert.Equal("1300", port)
                   Assert.Contains("Incorrect Filetype Detected|Selected File Is Not A Panel Configuration File And Will Not Be Opened", Ui.Boxes)
                   Assert.Equal(Path.Combine(dir, "Other.saspcx"), loaded)
                   Assert.Equal({1, 2}, pnlinfo.Select(Function(p) p.iOutpt).ToArray())
                   Assert.Equal("Pgm R", label)
                   Dim cfg As String = File.ReadAllText("PrgConfig.xml")
                   For Each entry As String In {"StartUp RegCheck"">True", "Allow Manual Server Swap"">True", "Allow Workbench Color Change"">True", "Title"">Studio B",
                                                "Server Port"">" & srv.Port, "Backup Server Port"">1300", "PanelConfigFile"">" & loaded}
                       Assert.Contains("<entry name=""" & entry & "</entry>", cfg)
                   Next
                   ' OK puts "Studio B" after the fixed product name and "  - ".
                   Assert.Equal("GARRETRA MultiPanel EX  - Studio B", Main.Text)
                   Assert.True(Main.ColorChangeToolStripMenuItem.Available)
                   Assert.True(Main.ConnectBackupSrvToolStripMenuItem.Available)
                   ' The port of the server in use changed: OK dropped the link and reconnected,
                   ' which meets the licence check.
                   Assert.False(sockClient.IsConnected)
                   Assert.Equal(2, Ui.Boxes.Where(Function(b) b.Contains("license key is not valid")).Count())
                   ' The backup Connect button swaps to the stored backup server and closes Setup.
                   Assert.True(sockClient.Connect("127.0.0.1", srv.Port, 5))
                   ' Waits up to 30 for iStatus to reach 1 after the direct connect, before Setup
                   ' is opened again.
                   Assert.True(Pump(Function() sysinfo.iStatus = 1, 30))
                   Dim caption As String = ""
                   InSetup(Sub(s)
                               s.TabControl1.SelectedTab = s.tpPrgSettings
                               caption = s.btnSrvConnectCtl.Text
                               ' Swaps to the backup and drops the link. The program's reconnect
                               ' gives the third licence refusal.
                               s.btnSrvConnectCtl_BK.PerformClick()
                           End Sub)
                   Assert.Equal("Disconnect", caption)
                   Assert.True(sysinfo.bUsingBackupServer)
                   Assert.False(sockClient.IsConnected)
                   Assert.Equal(3, Ui.Boxes.Where(Function(b) b.Contains("license key is not valid")).Count())
                   ' The status bar shows the backup at the saved backup port, 1300.
                   Assert.True(Pump(Function() Main.tsslServerIPAdr.Text = "Server Adr: 127.0.0.1:1300"))
                   srv.Stop()
               End Sub)
    End Sub
End Class
