''' <summary>
''' Starts the program twice. From an empty directory it writes a default program config and a panel
''' file with no panels. From a written config and a panel file listing one panel of each type, it
''' checks the caption, each panel's parent, visibility and position, the window size and the status
''' bar.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartWritesMissingFilesAndBuildsEachPanelOfThePanelFile()
        Ui.Run(Sub()
                   Scratch()
                   Dim f As frmMain = Start()
                   Assert.Contains("<entry name=""File Type"">Program Config</entry>", File.ReadAllText("PrgConfig.xml"))
                   Assert.Contains("<entry name=""File Type"">Panel Config</entry>", File.ReadAllText("MultiPanel.saspcx"))
                   Assert.Empty(pnlinfo)
                   ' With no title set, the caption keeps a trailing space; a Title adds " - " and
                   ' the title.
                   Assert.Equal("GARRETRA MultiPanel EX ", f.Text)

                   Scratch()
                   WritePrgConfig("Title=Studio A")
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0", "PanelType=10", "PanelType=50;DisplayOptRelTest=True",
                                  "PanelType=100", "PanelType=110;UserBtnCount=16;X=560;Y=0", "PanelType=120;X=560;Y=300")
                   f = Start()
                   Assert.Equal("GARRETRA MultiPanel EX  - Studio A", f.Text)
                   ' Panels are built in file order.
                   Assert.Equal({0, 10, 50, 100, 110, 120}, pnlinfo.Select(Function(p) p.iPanelType).ToArray())
                   For Each p As PanelInformation In pnlinfo
                       Assert.Same(f.pnlMainContainer, p.pnlPanel.Parent)
                       Assert.True(p.pnlPanel.Visible)
                       Assert.Equal(New Drawing.Point(p.iLocX, p.iLocY), p.pnlPanel.Location)
                   Next
                   ' This is the type-120 panel, placed at the X and Y given in the file.
                   Assert.Equal(New Drawing.Point(560, 300), pnlinfo(5).pnlPanel.Location)
                   Assert.Equal(New Drawing.Size(800, 700), f.Size)
                   ' Nothing has connected yet, so the status reads Disconnected.
                   Assert.Equal("Disconnected", f.tsslStatusIndication.Text)
                   Assert.Equal("MultiPanel.saspcx", f.tsslCfgFileName.Text)
                   Assert.Contains("Application Startup", Logged("ActivityLog.txt"))
               End Sub)
    End Sub
End Class
