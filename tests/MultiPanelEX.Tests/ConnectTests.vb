Public Class ConnectTests

    <Fact>
    Public Sub ConnectedProgramLoadsTheSystemAndShowsItOnThePanels()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0;Output=0", "PanelType=0;Output=4;ControlMode=1;Input=2")
                   Start()
                   Assert.Contains("license key is not valid", Ui.Boxes.Last())
                   Assert.Equal("Disconnected", Main.tsslStatusIndication.Text)
                   ' A first template of 33 buttons (32 kept), then a second one
                   Dim buttons As String = String.Join(vbLf, Enumerable.Range(1, 33).Select(Function(i) "button 0 2 16383 B" & i)) &
                                           vbLf & "template Second" & vbLf & "button 800 4 16383 Rec 1"
                   Dim srv As RoutingServer.RoutingServer = Connect("version 3.0.0.15", buttons)
                   Assert.Equal("Disconnect From Primary SAS Server", Main.ConnectPrimarySrvToolStripMenuItem.Text)
                   Assert.Equal("Pgm L", pnlinfo(0).lblCurrentCtlChan.Text.Trim())
                   Assert.Equal("Mic 1", pnlinfo(0).lblActiveChan.Text.Trim())
                   Assert.Equal("CD 1", pnlinfo(1).lblCurrentCtlChan.Text.Trim())
                   Assert.Contains("Status Change - Running", Logged("ActivityLog.txt"))
                   ' The version's last part is read whole, and a newer major part passes a higher minor minimum
                   With sysinfo.ver_mcu
                       Assert.Equal({3, 0, 0, 15}, {.iVerNmbr_1, .iVerNmbr_2, .iVerNmbr_3, .iVerNmbr_4})
                   End With
                   Assert.Equal(1, UTIL_CheckVersionOk(3, 2, 2, 2, 0))
                   ' The buttons past 32 are skipped whole, so the next template is read in step
                   Assert.Equal(32, bdata(0).iBtnCount)
                   Assert.Equal({"Second", "800", "4"}, {bdata(1).sLabel.Trim(), CStr(bdata(1).btn(0).iType), CStr(bdata(1).btn(0).iItem1)})
                   srv.Stop()
                   Assert.True(Pump(Function() pnlinfo(0).lblActiveChan.Text = "NoSystem"))
                   Assert.Equal(0, sysinfo.iStatus)
               End Sub)
    End Sub
End Class
