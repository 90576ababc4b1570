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
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Assert.Equal("Disconnect From Primary SAS Server", Main.ConnectPrimarySrvToolStripMenuItem.Text)
                   Assert.Equal("Pgm L", pnlinfo(0).lblCurrentCtlChan.Text.Trim())
                   Assert.Equal("Mic 1", pnlinfo(0).lblActiveChan.Text.Trim())
                   Assert.Equal("CD 1", pnlinfo(1).lblCurrentCtlChan.Text.Trim())
                   Assert.Contains("Status Change - Running", Logged("ActivityLog.txt"))
                   srv.Stop()
                   Assert.True(Pump(Function() pnlinfo(0).lblActiveChan.Text = "NoSystem"))
                   Assert.Equal(0, sysinfo.iStatus)
               End Sub)
    End Sub
End Class
