Public Class ButtonPanelTests

    ' J11: labels from template 1 (CD 1 source, 800 Rec 1, relay 1, opto 1; buttons past it
    ' inactive), presses act by kind, buttons light from the server's echo: even ImageIndex = on,
    ' the symbol pair's base with DisplayButtonSymbols. No valid template: refused.
    <Fact>
    Public Sub UserButtonsShowTheTemplateActByTypeAndLightFromTheServer()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=100;Output=0;AutoTake=True",
                                  "PanelType=120;ControlMode=1;Input=3;AutoTake=True;DisplayButtonSymbols=True;X=640;Y=0",
                                  "PanelType=110;BtnTemplate=5;X=0;Y=300")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim b() As Button = pnlinfo(0).Buttons
                   Dim sic() As Button = pnlinfo(1).Buttons
                   Assert.Equal({"CD 1", "Rec 1", "Relay 1", "Opto 1", "Inactive"}, b.Take(5).Select(Function(x) x.Text.Trim()).ToArray())
                   Assert.Equal({1, 1, 1, 1, 1}, b.Take(5).Select(Function(x) x.ImageIndex).ToArray())
                   Assert.Equal({3, 5, 17, 11}, sic.Take(4).Select(Function(x) x.ImageIndex).ToArray())

                   Mouse(b(0))
                   Assert.True(Pump(Function() b(0).ImageIndex = 0), "the source press did not light")
                   Assert.Equal({2}, srv.GetSources(0))
                   Assert.Equal("CD 1", pnlinfo(0).lblPresetChan.Text.Trim())
                   Mouse(b(2))
                   Assert.True(Pump(Function() b(2).ImageIndex = 0 AndAlso sic(2).ImageIndex = 16 AndAlso srv.GetRelayState(0) = 1))
                   Mouse(b(2))
                   Assert.True(Pump(Function() b(2).ImageIndex = 1 AndAlso srv.GetRelayState(0) = 0))
                   Mouse(b(3))
                   Assert.True(Pump(Function() b(3).ImageIndex = 0 AndAlso sic(3).ImageIndex = 10 AndAlso srv.GetOptoState(0) = 1))
                   ' 800 acts on the SIC panel only: its input 3 (CD 2) goes onto output 4 (Rec 1)
                   Mouse(b(1))
                   Mouse(sic(1))
                   Assert.True(Pump(Function() srv.GetSources(4).SequenceEqual({3}) AndAlso sic(1).ImageIndex = 4))
                   Assert.Equal(1, b(1).ImageIndex)

                   Mouse(pnlinfo(2).Buttons(0))
                   Assert.Contains("This Panel Is Not Assigned A Valid Button Template(5)", Ui.Boxes.Last())
                   srv.Stop()
               End Sub)
    End Sub

    ' An 810 button whose listen input is past the inputs sends no listen, and the take goes on with
    ' the panel's own input: the lit 800 output gives it up and the preset output gets it.
    <Fact>
    Public Sub InterlockedTakeKeepsThePanelInputPastAnInvalidListenInput()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=120;ControlMode=1;Input=3;Output=7;AutoTake=True")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect("button 810 5 99 Listen" & vbLf & "button 800 4 16383 Rec 1")
                   Dim b() As Button = pnlinfo(0).Buttons
                   Mouse(b(1))
                   Assert.True(Pump(Function() srv.GetSources(4).SequenceEqual({3})))
                   Mouse(b(0))
                   Assert.True(Pump(Function() srv.GetSources(5).SequenceEqual({3}) AndAlso srv.GetSources(4).Length = 0), "the take lost the panel input")
                   srv.Stop()
               End Sub)
    End Sub

    ' J12: with Sum chosen a source press adds the source to the output and a second press takes
    ' it off; without AllowSumming a saved Sum choice still replaces. The choice is saved and read
    ' back at the next start.
    <Fact>
    Public Sub SumAddsTheSourceAndTheChoiceIsSavedForTheNextStart()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=100;Output=0;AutoTake=True;AllowSumming=True",
                                  "PanelType=100;Output=1;AutoTake=True;SummingModeActive=True;X=0;Y=300")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim p As PanelInformation = pnlinfo(0)
                   Assert.False(p.rbSumBtn.Checked)
                   Mouse(p.rbSumBtn, "OnClick")
                   Assert.True(p.rbSumBtn.Checked)
                   Mouse(p.Buttons(0))
                   Assert.True(Pump(Function() srv.GetSources(0).SequenceEqual({0, 2}) AndAlso p.Buttons(0).ImageIndex = 0), "Sum did not add CD 1 to Pgm L")
                   Mouse(p.Buttons(0))
                   Assert.True(Pump(Function() srv.GetSources(0).SequenceEqual({0}) AndAlso p.Buttons(0).ImageIndex = 1), "a second press did not take CD 1 off")

                   Assert.False(pnlinfo(1).rbSumBtn.Enabled)
                   Mouse(pnlinfo(1).Buttons(0))
                   Assert.True(Pump(Function() srv.GetSources(1).SequenceEqual({2})), "without AllowSumming the press must replace")
                   srv.Stop()

                   ' As the window's closing saves it
                   FileIO_WritePanelConfig()
                   Start()
                   Assert.True(pnlinfo(0).rbSumBtn.Checked)
               End Sub)
    End Sub

    ' J13: the MOVE label drags its panel only with File > Allow Panel Move (which recolours the
    ' labels); a place past the left edge is kept at 0; Prevent Panel Overlap stops the move at a
    ' neighbour; the place is saved and read back at the next start.
    <Fact>
    Public Sub MoveLabelDragsThePanelWhenAllowedAndStopsAtANeighbour()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=100;X=0;Y=0", "PanelType=0;X=0;Y=300")
                   Start()
                   Dim lbl As Control = pnlinfo(0).pnlPanel.Controls("lblMove")
                   Drag(lbl, 40, 20)
                   Assert.Equal(New Drawing.Point(0, 0), pnlinfo(0).pnlPanel.Location)

                   Main.AllowPanelMoveToolStripMenuItem.PerformClick()
                   Assert.Equal(Drawing.Color.Goldenrod, pnlinfo(1).pnlPanel.Controls("lblMove").ForeColor)
                   Drag(lbl, 40, 20)
                   Assert.Equal(New Drawing.Point(40, 20), pnlinfo(0).pnlPanel.Location)
                   Drag(lbl, -30, 10)
                   Assert.Equal(New Drawing.Point(0, 10), pnlinfo(0).pnlPanel.Location)
                   Main.PreventPanelOverlapToolStripMenuItem.PerformClick()
                   Drag(lbl, 20, 250)
                   Assert.Equal(New Drawing.Point(0, 10), pnlinfo(0).pnlPanel.Location)
                   Drag(lbl, 20, 60)
                   Assert.Equal({20, 60}, {pnlinfo(0).iLocX, pnlinfo(0).iLocY})

                   FileIO_WritePanelConfig()
                   Start()
                   Assert.Equal(New Drawing.Point(20, 60), pnlinfo(0).pnlPanel.Location)
               End Sub)
    End Sub

    ' The button panel builders as the panel file asks: AutoTake hides Take, the fader follows
    ' DisplayGainFader, the controlled channel wins over the panel name, buttons stop at 16 (100,
    ' 120) and 32 (110), the button-only panel has no preset, Select or Take.
    <Fact>
    Public Sub ButtonPanelsShowWhatTheirSettingsAsk()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=100;AutoTake=True;DisplayGainFader=False;UserBtnCount=40",
                                  "PanelType=110;UserBtnCount=40;DisplayOutputControlled=False;X=0;Y=300",
                                  "PanelType=120;UserBtnCount=20;AllowSumming=True;X=640;Y=0")
                   Start()
                   Dim c = Function(i As Integer, name As String) pnlinfo(i).pnlPanel.Controls(name).Visible
                   Assert.Equal({16, 32, 16}, pnlinfo.Select(Function(p) p.Buttons.Length).ToArray())
                   Assert.Equal({False, True, False, True, False}, {c(0, "btnBtnTake"), c(0, "btnBtnPreset"), pnlinfo(0).tbGainFader.Visible,
                                                                  pnlinfo(0).lblCurrentCtlChan.Visible, c(0, "lblPanelName")})
                   Assert.Equal({False, False, False, True, False, True}, {c(1, "btnBtnTake"), c(1, "btnBtnPreset"), pnlinfo(1).lblPresetChan.Visible,
                                                                         c(1, "lblPanelName"), pnlinfo(1).lblCurrentCtlChan.Visible, pnlinfo(1).tbGainFader.Visible})
                   Assert.Equal({True, True, True}, {c(2, "btnBtnTake"), pnlinfo(2).rbSumBtn.Visible, pnlinfo(2).rbSumBtn.Enabled})
               End Sub)
    End Sub
End Class
