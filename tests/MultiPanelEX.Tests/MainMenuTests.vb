Imports System.Reflection
Imports Microsoft.Win32

Public Class MainMenuTests

    <Fact>
    Public Sub CommandLineNamesThePanelFileAndReportsWhatItDoesNotUnderstand()
        Ui.Run(Sub()
                   ' The first /cfg= argument takes this full path.
                   Dim studio As String = Scratch() & "/cfg/Studio.saspcx"
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0")
                   Directory.CreateDirectory("cfg")
                   WritePanelFile("cfg/Studio.saspcx", "PanelType=0", "PanelType=10")
                   ' Only the first /cfg= names a file, which loads two panels. /cfg=Studio, stray
                   ' and /mode=1 are each reported, in that order, while /demo=yes raises no
                   ' report yet leaves demo mode off.
                   Start("/cfg=" & studio, "/demo=yes", "/cfg=Studio", "stray", "/mode=1")
                   Assert.Equal(2, pnlinfo.Length)
                   Assert.Equal(studio, Main.tsslCfgFileName.Text)
                   Assert.False(sysinfo.bRunInDemoMode)
                   ' Cutting each box at "Arg:" drops its title, so only the reported argument is
                   ' compared.
                   Assert.Equal({"Arg: /cfg=Studio Not Understood", "Arg: stray Not Understood", "Arg: /mode=1 Not Understood"},
                                Ui.Boxes.Where(Function(b) b.Contains("Not Understood")).Select(Function(b) b.Substring(b.IndexOf("Arg:"))).ToArray())

                   Ui.Boxes.Clear()
                   ' A bare path as the only argument is taken as the panel file, with nothing
                   ' reported.
                   Start(studio)
                   Assert.Equal(2, pnlinfo.Length)
                   Assert.DoesNotContain(Ui.Boxes, Function(b) b.Contains("Not Understood"))
               End Sub)
    End Sub

    <Fact>
    Public Sub StartUpRegistersTheFileExtensionWhenTheUserAgrees()
        Ui.Run(Sub()
                   Dim dir As String = Scratch()
                   ' All registry reads and writes in the body go to files under dir.
                   WithScratchRegistry(Path.Combine(dir, "registry"),
                       Sub()
                           ' The expected open command: the executable path, the opened file as a
                           ' quoted %l, and a trailing space.
                           Dim command As String = Application.ExecutablePath & " ""%l"" "
                           WritePrgConfig("StartUp RegCheck=True")
                           ' Yes answers the association prompt, and that answer is what makes
                           ' Start write the keys.
                           Ui.BoxAnswer = DialogResult.Yes
                           Start()
                           ' On the first start there are no keys, so the prompt says the
                           ' extension is not currently associated.
                           Assert.Contains(Ui.Boxes, Function(b) b.StartsWith("Check File Association|") AndAlso b.Contains("not currently"))
                           Assert.Equal("GARRETRA SoftPanel Config File", Registry.ClassesRoot.OpenSubKey(".saspcx").GetValue(""))
                           Assert.Equal(command, Registry.ClassesRoot.OpenSubKey("GARRETRA SoftPanel Config File\shell\open\command").GetValue(""))
                           Assert.Contains("Registry keys created for .saspcx file extension.", Logged("ActivityLog.txt"))

                           ' Plants another program's open command, as if the association had been
                           ' taken over.
                           Registry.ClassesRoot.CreateSubKey("GARRETRA SoftPanel Config File\shell\open\command").SetValue("", "/opt/other.exe ""%l""")
                           WritePrgConfig("StartUp RegCheck=False")
                           Ui.Boxes.Clear()
                           Start()
                           ' With the check off, the changed association goes unreported.
                           Assert.DoesNotContain(Ui.Boxes, Function(b) b.StartsWith("Check File Association|"))

                           WritePrgConfig("StartUp RegCheck=True")
                           Start()
                           ' With the check on, the prompt quotes the other command, and Yes puts
                           ' the program's own command back.
                           Assert.Contains(Ui.Boxes, Function(b) b.StartsWith("Check File Association|") AndAlso b.Contains("/opt/other.exe ""%l"""))
                           Assert.Equal(command, Registry.ClassesRoot.OpenSubKey("GARRETRA SoftPanel Config File\shell\open\command").GetValue(""))

                           Ui.Boxes.Clear()
                           Start()
                           ' The keys now match, so a further start asks nothing.
                           Assert.DoesNotContain(Ui.Boxes, Function(b) b.StartsWith("Check File Association|"))
                       End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub SetWorkbenchColorRecoloursTheWorkbenchAndSavesTheColour()
        Ui.Run(Sub()
                   Dim green As Drawing.Color = Drawing.Color.FromArgb(255, 10, 120, 30)
                   Scratch()
                   WritePrgConfig()
                   Start()
                   ' The colour item is hidden unless Allow Workbench Color Change is set.
                   Assert.False(Main.ColorChangeToolStripMenuItem.Available)

                   WritePrgConfig("Allow Workbench Color Change=True")
                   Start()
                   Assert.True(Main.ColorChangeToolStripMenuItem.Available)
                   WhenDialog(Sub(d As ColorDialog)
                                  d.Color = green
                                  ' Clicks the dialog's own OK button, reached by its private
                                  ' field name, so the dialog closes accepting the colour set on
                                  ' it.
                                  CType(Field(d, "okButton"), Button).PerformClick()
                              End Sub)
                   Main.ColorChangeToolStripMenuItem.PerformClick()
                   Assert.Equal(green.ToArgb(), Main.pnlMainContainer.BackColor.ToArgb())
                   ' The colour is stored as its ARGB integer.
                   Assert.Contains("<entry name=""Workbench Color"">" & green.ToArgb() & "</entry>", File.ReadAllText("PrgConfig.xml"))

                   WhenDialog(Sub(d As ColorDialog)
                                  d.Color = Drawing.Color.Red
                                  ' Cancel leaves the workbench and the stored colour unchanged,
                                  ' even though Red was set on the dialog.
                                  CType(Field(d, "cancelButton"), Button).PerformClick()
                              End Sub)
                   Main.ColorChangeToolStripMenuItem.PerformClick()
                   Assert.Equal(green.ToArgb(), Main.pnlMainContainer.BackColor.ToArgb())
                   ' The restart reloads green from PrgConfig.xml.
                   Start()
                   Assert.Equal(green.ToArgb(), Main.pnlMainContainer.BackColor.ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadPanelConfigFileReplacesThePanelsAndRefusesAnotherFileType()
        Ui.Run(Sub()
                   Dim dir As String = Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0")
                   Directory.CreateDirectory("other")
                   WritePanelFile("other/Studio.saspcx", "PanelType=0;Label=Studio A;Output=1", "PanelType=100;Label=Studio B")
                   ' The settings file under the panel extension, which the load must refuse by
                   ' its content.
                   File.Copy("PrgConfig.xml", "other/Settings.saspcx")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Assert.Equal(1, pnlinfo.Length)

                   WhenFileDialog(dir & "/other/Settings.saspcx")
                   Main.LoadProfileToolStripMenuItem.PerformClick()
                   Assert.Contains(Ui.Boxes, Function(b) b.StartsWith("Incorrect Filetype Detected|Selected File Is Not A Panel Configuration File"))
                   ' A refused file leaves the single panel in place.
                   Assert.Equal(1, pnlinfo.Length)

                   WhenFileDialog(dir & "/other/Studio.saspcx")
                   Main.LoadProfileToolStripMenuItem.PerformClick()
                   Assert.Equal({"Studio A", "Studio B"}, pnlinfo.Select(Function(p) p.sPanelName).ToArray())
                   ' The new panels are placed on the main container.
                   Assert.True(pnlinfo.All(Function(p) p.pnlPanel.Parent Is Main.pnlMainContainer))
                   Assert.Equal({"Pgm R", "Mic 2", "CD 1"}, {pnlinfo(0).lblCurrentCtlChan.Text.Trim(), pnlinfo(0).lblActiveChan.Text.Trim(), pnlinfo(1).Buttons(0).Text.Trim()})
                   srv.Stop()
                   ' The loaded path is saved as PanelConfigFile, so the restart below loads it
                   ' instead of MultiPanel.saspcx.
                   Assert.Contains("<entry name=""PanelConfigFile"">" & dir & "/other/Studio.saspcx</entry>", File.ReadAllText("PrgConfig.xml"))
                   Start()
                   Assert.Equal({"Studio A", "Studio B"}, pnlinfo.Select(Function(p) p.sPanelName).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductAndVersionAndClosesWithOk()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   Start()
                   Dim about As AboutBox1 = Nothing, seen As String = Nothing
                   Ui.WhenShown(Of AboutBox1)(Sub(f)
                                                  about = f
                                                  seen = f.lblProductName.Text & "|" & f.lblVersion.Text
                                                  f.OKButton.PerformClick()
                                              End Sub)
                   Main.AboutToolStripMenuItem.PerformClick()
                   Assert.Equal("MultiPanel EX|Version " & gcVERSION_STRING, seen)
                   ' OK hides the About box.
                   Assert.False(about.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitSavesThePanelFileDisconnectsAndLogs()
        Ui.Run(Sub()
                   Dim dir As String = Scratch()
                   WritePrgConfig()
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0", "PanelType=0")
                   Dim srv As New RoutingServer.RoutingServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "system.txt"))
                   srv.Start(0)
                   Dim log As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActivityLog.txt")
                   Dim before As Integer = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
                   ' Runs the test executable under mono in its own process, passing the scratch
                   ' folder and the server port. This way File > Exit can end that program without
                   ' ending this one.
                   Dim child As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiPanelEX.Tests.exe") & """ """ & dir & """ " & srv.Port) With {.UseShellExecute = False, .RedirectStandardError = True})
                   ' Reads stderr while waiting, so a full pipe cannot stall the child; the text
                   ' goes into the failure message.
                   Dim errors As Threading.Tasks.Task(Of String) = child.StandardError.ReadToEndAsync()
                   ' Allows 60 seconds, then kills the child so the test cannot hang.
                   Dim ended As Boolean = child.WaitForExit(60000)
                   If Not ended Then child.Kill()
                   Assert.True(ended AndAlso child.ExitCode = 0, "File > Exit did not end the program: " & errors.Result)
                   ' The server losing its client shows that the exiting program disconnected.
                   Assert.True(Pump(Function() srv.ClientCount = 0, 5), "the server still has the client")
                   srv.Stop()
                   ' Only lines added after the count taken before the run are searched, so an
                   ' older close entry cannot pass the check.
                   Assert.Contains("Application was closed", String.Join(vbLf, File.ReadAllLines(log).Skip(before)))
                   Start()
                   ' This restart reads what the child saved on exit: the window bounds and the
                   ' panel positions.
                   Assert.Equal(New Drawing.Rectangle(30, 40, 900, 640), Main.Bounds)
                   Assert.Equal({New Drawing.Point(0, 0), New Drawing.Point(200, 150)}, pnlinfo.Select(Function(p) p.pnlPanel.Location).ToArray())
               End Sub)
    End Sub

    ' Points Mono's file-backed registry (HKEY_CLASSES_ROOT lives in its machine store) at dir while
    ' body runs, so the program's registry writes stay in the test's folder.
    Private Shared Sub WithScratchRegistry(ByVal dir As String, ByVal body As Action)
        ' KeyHandler is internal to Mono's registry, so its static fields are reached by
        ' reflection.
        Dim kh As Type = GetType(RegistryKey).Assembly.GetType("Microsoft.Win32.KeyHandler")
        Dim store As FieldInfo = kh.GetField("machine_store", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim handlers As Hashtable = CType(kh.GetField("key_to_handler", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Hashtable)
        Dim old As Object = store.GetValue(Nothing)
        ' machine_store holds the machine store's folder; it is swapped for dir for as long as the
        ' body runs.
        store.SetValue(Nothing, dir)
        ' key_to_handler caches a handler per key. Removing ClassesRoot's entry makes the next
        ' access build a handler over the new store.
        handlers.Remove(Registry.ClassesRoot)
        Try
            body()
        Finally
            store.SetValue(Nothing, old)
            ' Removed again after restoring, so later uses reload ClassesRoot from the original
            ' store.
            handlers.Remove(Registry.ClassesRoot)
        End Try
    End Sub
End Class
