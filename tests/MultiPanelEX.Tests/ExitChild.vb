''' <summary>
''' The test assembly run as a program, for the exit test (File > Exit ends the process):
''' mono MultiPanelEX.Tests.exe FOLDER PORT starts MultiPanel EX in FOLDER, connects it to the server
''' stand-in on PORT, drags panel 1 to (200, 150), puts the window at (30, 40) sized 900 x 640 and
''' chooses File > Exit. Returns 3 if the program did not end the process.
''' </summary>
Public Class ExitChild
    Public Shared Function Main(ByVal args() As String) As Integer
        Ui.Run(Sub()
                   Environment.CurrentDirectory = args(0)
                   Dim f As frmMain = Start()
                   Assert.True(sockClient.Connect("127.0.0.1", CInt(args(1)), 5), sockClient.LastErrorString)
                   Assert.True(Pump(Function() sysinfo.iStatus = 1, 30), "the start-up did not reach running")
                   f.SetBounds(30, 40, 900, 640)
                   Wait(0.2)
                   f.AllowPanelMoveToolStripMenuItem.PerformClick()
                   Drag(pnlinfo(1).pnlPanel.Controls("lblMove"), 200, 150)
                   f.ExitToolStripMenuItem.PerformClick()
               End Sub)
        Return 3
    End Function
End Class
