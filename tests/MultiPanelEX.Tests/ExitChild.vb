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
                   Dim move As Control = pnlinfo(1).pnlPanel.Controls("lblMove")
                   Mouse(move, "OnMouseDown")
                   Cursor.Position = New Drawing.Point(f.Location.X + 508 + pnlinfo(1).iCtlXposOffset + 200, f.Location.Y + 70 + 150)
                   Mouse(move, "OnMouseMove")
                   Mouse(move, "OnMouseUp")
                   f.ExitToolStripMenuItem.PerformClick()
               End Sub)
        Return 3
    End Function
End Class
