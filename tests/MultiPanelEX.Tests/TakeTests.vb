''' <summary>Take on standard panels (J6), Preset Select (J7) and Output Select on XY panels (J8).</summary>
Public Class TakeTests

    ''' <summary>
    ''' Looks up a named control on a panel's inner panel; Controls(name) gives Nothing when no
    ''' control has that name.
    ''' </summary>
    Private Shared Function Ctl(ByVal panel As Integer, ByVal name As String) As Control
        Return pnlinfo(panel).pnlPanel.Controls(name)
    End Function

    <Fact>
    Public Sub TakeRoutesThePresetInEachControlMode()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "Output=2", "ControlMode=1;Input=2;PresetExchange=True",
                                  "ControlMode=2;DeviceID=5;AssocBusOutpt_1=0")
                   ' The panels cover the three control modes: output 2, input 2 with preset
                   ' exchange, and device 5 whose first associated bus is output 0.
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()

                   ' The preset is set in pnlinfo, where Select puts it (next test). Output mode: the preset input
                   ' goes onto the panel's output; a keyboard click does nothing
                   pnlinfo(0).iPresetChan = 3
                   ' The frame count is taken before the keyboard-style click, so the later check
                   ' shows that no frame was sent.
                   Dim frames As Integer = srv.ReceivedFrames().Length
                   CType(Ctl(0, "btnTake"), Button).PerformClick()
                   Wait(0.3)
                   Assert.Equal(frames, srv.ReceivedFrames().Length)
                   ' A mouse press on the same button takes the preset: input 3 (CD 2) goes onto
                   ' output 2.
                   Mouse(Ctl(0, "btnTake"))
                   Assert.True(Pump(Function() pnlinfo(0).lblActiveChan.Text.Trim() = "CD 2"))
                   Assert.Equal({3}, srv.GetSources(2))

                   ' Input mode: the input leaves the active output for the preset one, which is exchanged
                   pnlinfo(1).iPresetChan = 5
                   Mouse(Ctl(1, "btnTake"))
                   Assert.True(Pump(Function() pnlinfo(1).lblActiveChan.Text.Trim() = "Rec 2"))
                   ' With exchange on, input 2 leaves output 5 for output 6, and the previous
                   ' active output becomes the preset: the preset label reads Rec 2 and
                   ' iPresetChan is 5 again.
                   pnlinfo(1).iPresetChan = 6
                   Mouse(Ctl(1, "btnTake"))
                   Assert.True(Pump(Function() pnlinfo(1).lblActiveChan.Text.Trim() = "Cue"))
                   Assert.Empty(srv.GetSources(5))
                   Assert.Equal({2}, srv.GetSources(6))
                   Assert.Equal("Rec 2", pnlinfo(1).lblPresetChan.Text.Trim())
                   Assert.Equal(5, pnlinfo(1).iPresetChan)

                   ' Device-ID mode: a source already on an associated bus (Mic 1 on Pgm L) is refused
                   pnlinfo(2).iPresetChan = 0
                   Mouse(Ctl(2, "btnTake"))
                   Assert.Contains("The selected source (Mic 1", Ui.Boxes.Last())
                   ' The refusal is both shown and written to the error log, with the panel index
                   ' in parentheses.
                   Assert.Contains("Doublepunch Error Pnl(2)", Logged("ErrorLog.txt"))
                   ' Input 2 (CD 1) is on no associated bus, so it is taken and becomes device 5's
                   ' source.
                   pnlinfo(2).iPresetChan = 2
                   Mouse(Ctl(2, "btnTake"))
                   Assert.True(Pump(Function() pnlinfo(2).lblActiveChan.Text.Trim() = "CD 1"))
                   Assert.Equal(2, srv.GetDeviceSource(5))
                   srv.Stop()
                   ' Once the server stops, the system status falls back to 0.
                   Assert.True(Pump(Function() sysinfo.iStatus = 0))
               End Sub)
    End Sub

    <Fact>
    Public Sub PresetSelectSetsThePresetAndAutoTakeTakesIt()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   ' Panel 1 has AutoTake; panel 2 is in device-ID mode but names no DeviceID.
                   WritePanelFile("MultiPanel.saspcx", "Output=2", "Output=3;AutoTake=True", "ControlMode=2")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()

                   Mouse(Ctl(2, "btnPreset"))
                   Assert.Equal("MultiPanelEX|This Panel Is Not Configured For Control Of A Valid System Device ID", Ui.Boxes.Last())

                   ' The explorer title gives the output name and a one-based number, so output 2
                   ' appears as [0003]. The inputs follow in display order, not by number, and end
                   ' with OFF.
                   Assert.Equal("Source Selection - Aud L   [0003]|Inputs,CD 1,CD 2,Mic 1,Mic 2,Phone 1,Phone 2,Remote 1,Remote 2,OFF|closed",
                                Pick(Ctl(0, "btnPreset"), "CD 2"))
                   Assert.Equal("CD 2", pnlinfo(0).lblPresetChan.Text.Trim())
                   Assert.Equal(3, pnlinfo(0).iPresetChan)
                   ' Choosing a preset sends no route, so output 2 still has no source.
                   Assert.Empty(srv.GetSources(2))
                   ' Switched to another window and back, the explorer still serves its panel
                   Assert.EndsWith("|closed", Pick(Ctl(0, "btnPreset"), "Mic 2", away:=True))
                   ' Mic 2 replacing CD 2 in the label shows that the pick still reached panel 0.
                   Assert.Equal("Mic 2", pnlinfo(0).lblPresetChan.Text.Trim())

                   ' On the AutoTake panel a double-click both presets and takes: input 4 (Phone
                   ' 1) lands on output 3 without pressing Take.
                   Pick(Ctl(1, "btnPreset"), "Phone 1", "OnNodeMouseDoubleClick")
                   Assert.True(Pump(Function() pnlinfo(1).lblActiveChan.Text.Trim() = "Phone 1"))
                   Assert.Equal({4}, srv.GetSources(3))
                   srv.Stop()
                   Assert.True(Pump(Function() sysinfo.iStatus = 0))
               End Sub)
    End Sub

    <Fact>
    Public Sub OutputSelectMovesAnXyPanelToAnotherOutput()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   ' A single XY panel, which starts on Aud L, output 2, as the gain check shows.
                   WritePanelFile("MultiPanel.saspcx", "PanelType=10")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim p As PanelInformation = pnlinfo(0)
                   Assert.Equal("Aud L", p.lblCurrentCtlChan.Text.Trim())
                   Drag(p.tbGainFader, 900)
                   ' The label counts 0.1 dB per fader step from 1024: (900 − 1024) × 0.1 = −12.4.
                   Assert.True(Pump(Function() srv.GetGain(2) = 900 AndAlso p.lblGain.Text = "-12.4db"))

                   Assert.StartsWith("Output Selection - XY Type Panel|Outputs,Aud L,", Pick(Ctl(0, "btnOutptSel"), "Pgm R"))
                   ' Pgm R is output 1.
                   Assert.Equal(1, p.iOutpt)
                   ' The labels then read the new output's own source and gain, so the −12.4 dB
                   ' set on Aud L does not carry over.
                   Assert.Equal({"Pgm R", "Mic 2", "0db"}, {p.lblCurrentCtlChan.Text.Trim(), p.lblActiveChan.Text.Trim(), p.lblGain.Text})

                   ' Off leaves the panel on no output, without an error
                   Pick(Ctl(0, "btnOutptSel"), "OFF")
                   Assert.Equal({"Off", "Off"}, {p.lblCurrentCtlChan.Text.Trim(), p.lblActiveChan.Text.Trim()})
                   Assert.DoesNotContain(Ui.Boxes, Function(b) b.Contains("Error"))
                   srv.Stop()
                   Assert.True(Pump(Function() sysinfo.iStatus = 0))
               End Sub)
    End Sub
End Class
