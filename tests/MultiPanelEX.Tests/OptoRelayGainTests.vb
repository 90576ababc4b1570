''' <summary>
''' Opto/relay panels (J9), the gain fader (J10), device-ID tracking (J23), signal-present labels
''' (J24) and the label rules of PanelInformation, through the panels and controls the program builds.
''' </summary>
Public Class OptoRelayGainTests

    ' Another client selects input src on device dev, as a second panel on the server would (211).
    Private Shared Sub SelectOnDevice(ByVal port As Integer, ByVal dev As Integer, ByVal src As Integer)
        Dim body() As Byte = {1, 1, 0, 5, CByte(dev And 127), CByte(dev >> 7), CByte(src And 127), CByte(src >> 7), 0}
        Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
            c.GetStream().Write({CByte(211)}.Concat(body).Concat({CByte(body.Sum(Function(b) CInt(b)) And 127), CByte(255)}).ToArray(), 0, body.Length + 3)
            Wait(0.3)
        End Using
    End Sub

    <Fact>
    Public Sub OptoRelayPanelChoosesRelayAndOptoAssociatesThemOnTakeAndTestsBoth()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=50;DisplayOptRelTest=True;DisplayGainFader=False")
                   Start()
                   Dim p As PanelInformation = pnlinfo(0)
                   p.btnRelayTest.PerformClick()
                   Assert.Equal("MultiPanelEX|Complete Information Not Yet Received From System", Ui.Boxes.Last())
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Assert.Equal({"Relay 1", "Opto 1", "None"}, {p.lblCurrentCtlChan, p.lblPresetChan, p.lblActiveChan}.Select(Function(l) l.Text.Trim()))
                   ' A group list with no valid relay leaves a slot but counts none: no relay, not relay 1
                   Assert.Equal(&H3FFF, Panels_FindLowestChan(New Integer() {0}, 0, 40))

                   Pick(p.pnlPanel.Controls("btnOutptSel"), "Relay 3")
                   Pick(p.pnlPanel.Controls("btnXYPreset"), "Opto 2")
                   Assert.Equal({"Relay 3", "Opto 2"}, {p.lblCurrentCtlChan.Text.Trim(), p.lblPresetChan.Text.Trim()})
                   Mouse(p.pnlPanel.Controls("btnXYTake"))
                   Assert.True(Pump(Function() p.lblActiveChan.Text.Trim() = "Opto 2"))
                   Assert.Equal({2, 16383, 16383, 1}, srv.GetRelayConfig(2))

                   ' The test buttons toggle the active opto and the relay; their images follow the tallies
                   Dim img As Drawing.Image = p.btnOptoTest.Image
                   p.btnOptoTest.PerformClick()
                   Assert.True(Pump(Function() optocfg(1).cState = 1))
                   Assert.Equal(1, srv.GetOptoState(1))
                   Assert.NotSame(img, p.btnOptoTest.Image)
                   p.btnOptoTest.PerformClick()
                   Assert.True(Pump(Function() srv.GetOptoState(1) = 0))
                   img = p.btnRelayTest.Image
                   p.btnRelayTest.PerformClick()
                   Assert.True(Pump(Function() relaycfg(2).cState = 1))
                   Assert.Equal(1, srv.GetRelayState(2))
                   Assert.NotSame(img, p.btnRelayTest.Image)

                   ' OFF and Take take the opto off the relay
                   Pick(p.pnlPanel.Controls("btnXYPreset"), "OFF")
                   Mouse(p.pnlPanel.Controls("btnXYTake"))
                   Assert.True(Pump(Function() p.lblActiveChan.Text.Trim() = "None"))
                   Assert.Equal({1, 16383, 16383, 16383}, srv.GetRelayConfig(2))
                   srv.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub GainFaderAndZeroButtonSetTheOutputItsStereoMateAndThePanelsOnThem()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "Output=0", "Output=0;FaderGainMax=1024", "Output=1")
                   Start()
                   Dim p As PanelInformation = pnlinfo(0)
                   p.btnGainSetToZero.PerformClick()
                   Assert.Equal("MultiPanelEX|Complete Information Not Yet Received From System", Ui.Boxes.Last())
                   Dim srv As RoutingServer.RoutingServer = Connect("outlinks 1 1 0 0 0 0 0 0")

                   Drag(p.tbGainFader, 1055)
                   Assert.True(Pump(Function() srv.GetGain(0) = 1055 AndAlso srv.GetGain(1) = 1055))
                   ' Panels on the output and on its mate follow; a shorter fader stops at its end, label red
                   Assert.Equal({1055, 1024, 1055}, pnlinfo.Select(Function(q) q.tbGainFader.Value))
                   Assert.Equal({"+3.1db", "+3.1db", "+3.1db"}, pnlinfo.Select(Function(q) q.lblGain.Text))
                   Assert.Equal(Drawing.Color.Red, pnlinfo(1).lblGain.ForeColor)
                   ' After the server's echo and the refresh that follows the fader stays where put
                   Assert.True(Pump(Function() iGainFaderUpdateDelay = 0))
                   Assert.Equal(1055, p.tbGainFader.Value)
                   Assert.Equal("+3.1db", p.lblGain.Text)
                   Drag(p.tbGainFader, 993)
                   Assert.Equal("-3.1db", p.lblGain.Text)
                   Drag(p.tbGainFader, 20)
                   Assert.Equal("Off", p.lblGain.Text)
                   Assert.True(Pump(Function() srv.GetGain(0) = 20))

                   ' 0 dB from the mate's panel resets both outputs and every panel on them
                   pnlinfo(2).btnGainSetToZero.PerformClick()
                   Assert.True(Pump(Function() srv.GetGain(0) = 1024 AndAlso srv.GetGain(1) = 1024))
                   Assert.Equal({1024, 1024, 1024}, pnlinfo.Select(Function(q) q.tbGainFader.Value))
                   Assert.Equal({"0db", "0db", "0db"}, pnlinfo.Select(Function(q) q.lblGain.Text))
                   srv.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub TrackedDeviceIdIsRequestedAndItsTalliesShowOnTheModeTwoPanel()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "ControlMode=2;DeviceID=3;TrackFader=True", "ControlMode=2;DeviceID=5")
                   Start()
                   Assert.True(bSendDeviceIDTrackingRequest)
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Assert.True(Pump(Function() Not bSendDeviceIDTrackingRequest))
                   ' 217: priority 127, version 3, rate 10, one device ID (3) at level 1
                   Assert.Equal(New Byte() {217, 127, 3, 10, 0, 1, 0, 3, 0, 1}, srv.ReceivedFrames().Last(Function(f) f(0) = 217))
                   Assert.Equal("Off", pnlinfo(0).lblActiveChan.Text.Trim())

                   ' Another panel selects CD 1 on the untracked device 5, then on device 3: only 3 is told
                   SelectOnDevice(srv.Port, 5, 2)
                   SelectOnDevice(srv.Port, 3, 2)
                   Assert.True(Pump(Function() pnlinfo(0).lblActiveChan.Text.Trim() = "CD 1"))
                   Assert.Equal(2, devid(3).iActiveSrc)
                   Assert.Equal("Off", pnlinfo(1).lblActiveChan.Text.Trim())
                   srv.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub SignalPresentLabelsAreHiddenStandardOrFlashingAndFollowTheServer()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "Output=0;DisplaySignalPresent=0", "Output=1;DisplaySignalPresent=1",
                                  "Output=2;DisplaySignalPresent=2", "PanelType=50;DisplaySignalPresent=1")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim lbl() As Label = pnlinfo.Select(Function(q) q.lblSignalPresent).ToArray()
                   ' Hidden by the option and on opto/relay panels; the stand-in starts every output silent
                   Assert.Equal({False, True, True, False}, lbl.Select(Function(l) l.Visible))
                   Assert.Equal({"No Signal", "No Signal"}, {lbl(1).Text, lbl(2).Text})
                   ' Flashing alternates with the general timer; standard stays red
                   Assert.True(Pump(Function() lbl(2).ForeColor = Drawing.Color.Silver, 3))
                   Assert.Equal(Drawing.Color.Red, lbl(1).ForeColor)
                   Assert.True(Pump(Function() lbl(2).ForeColor = Drawing.Color.Red, 3))

                   srv.SetSignalPresent(1, 0)
                   Assert.True(Pump(Function() lbl(1).Text = "Signal"))
                   Assert.Equal(Drawing.Color.GreenYellow, lbl(1).ForeColor)
                   Assert.Equal("No Signal", lbl(2).Text)
                   srv.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub PanelLabelsShowTheServersNamesByTypeAndModeWithOffAndNone()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "Output=16383", "ControlMode=1;Input=2", "ControlMode=2;DeviceID=7",
                                  "ControlMode=2;DeviceID=16383", "PanelType=10")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   ' Control label, preset, active source of each panel
                   Dim shown As Func(Of PanelInformation, String()) = Function(q) {q.lblCurrentCtlChan.Text.Trim(), q.lblPresetChan.Text.Trim(), q.lblActiveChan.Text.Trim()}
                   Assert.Equal({"Off", "Off", "Off"}, shown(pnlinfo(0)))
                   Assert.Equal({"CD 1", "Off", "Off"}, shown(pnlinfo(1)))
                   Assert.Equal({"ID[0007]", "Off", "Off"}, shown(pnlinfo(2)))
                   Assert.Equal({"None", "Off", "Off"}, shown(pnlinfo(3)))
                   ' An XY panel starts on the output its user group lists first
                   Assert.Equal({"Aud L", "Off", "Off"}, shown(pnlinfo(4)))
                   srv.Stop()
               End Sub)
    End Sub
End Class
