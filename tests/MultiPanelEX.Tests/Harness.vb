Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test body on one UI thread that lives for the whole run, as the program's own thread
''' would: its timers tick and socket events arrive only while a body pumps. A watcher timer on that
''' thread answers the program's MsgBoxes and hands the dialogs it opens to the test. The rest is
''' what a user does at the program's windows: clicks, picks in the source explorer, drags.
''' </summary>
Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly handled As New List(Of Form)
    ' The dialogs the test waits for: which form it is, and what to run on it.
    Private ReadOnly pending As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    ' Mono shows a CommonDialog (ColorDialog, OpenFileDialog...) as a form of this type whose owner is the dialog.
    Private ReadOnly dialogForm As Type = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)

    ' Caption & "|" & text of each MsgBox the program showed, oldest first.
    Public ReadOnly Boxes As New List(Of String)
    ' The answer given to a MsgBox that asks a question.
    Public BoxAnswer As DialogResult

    Public Sub Run(ByVal body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(AddressOf Loop_)
                uiThread.IsBackground = True
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Try
                         Boxes.Clear()
                         pending.Clear()
                         BoxAnswer = DialogResult.No
                         body()
                     Catch ex As Exception
                         err = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("the UI thread did not finish")
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    Private Sub Loop_()
        Dim watcher As New System.Windows.Forms.Timer() With {.Interval = 40}
        AddHandler watcher.Tick, AddressOf Watch
        watcher.Start()
        For Each a As Action In work.GetConsumingEnumerable()
            a()
        Next
    End Sub

    Private Sub Watch(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse handled.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Take(f)
                Boxes.Add(f.Text & "|" & CStr(Field(f, "msgbox_text")))
                f.DialogResult = If(CType(Field(f, "msgbox_buttons"), MessageBoxButtons) = MessageBoxButtons.OK, DialogResult.OK, BoxAnswer)
                Continue For
            End If
            Dim i As Integer = pending.FindIndex(Function(p) p.Key(f))
            If i >= 0 Then
                Take(f)
                Dim act As Action(Of Form) = pending(i).Value
                pending.RemoveAt(i)
                ' Run outside this tick, so the watcher still answers what the action opens.
                f.BeginInvoke(act, f)
            End If
        Next
    End Sub

    ' Leaves f to the watcher no more while it is shown. A dialog the program shows again (its
    ' default instance) is handed over again, even when shown again before the next tick.
    Private Sub Take(ByVal f As Form)
        handled.Add(f)
        Dim hidden As EventHandler = Nothing
        hidden = Sub()
                     If f.Visible Then Return
                     handled.Remove(f)
                     RemoveHandler f.VisibleChanged, hidden
                 End Sub
        AddHandler f.VisibleChanged, hidden
    End Sub

    ''' <summary>The value of o's non-public field name, declared on t (by default o's own type).</summary>
    Public Function Field(ByVal o As Object, ByVal name As String, Optional ByVal t As Type = Nothing) As Object
        Return If(t, o.GetType()).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    ' The CommonDialog that f shows on Mono, or Nothing when f is no such form.
    Private Function DialogOf(ByVal f As Form) As CommonDialog
        Return If(dialogForm.IsInstanceOfType(f), CType(Field(f, "owner", dialogForm), CommonDialog), Nothing)
    End Function

    ''' <summary>Runs act on the next dialog of type T that the program shows.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        pending.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>Runs act on the next common dialog of type T (ColorDialog, OpenFileDialog...) that the program shows.</summary>
    Public Sub WhenDialog(Of T As CommonDialog)(ByVal act As Action(Of T))
        pending.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf DialogOf(f) Is T, Sub(f) act(CType(DialogOf(f), T))))
    End Sub

    ''' <summary>
    ''' Answers the next file dialog (Open, Save As) that the program shows as a user typing path
    ''' into its name box and pressing Open or Save would.
    ''' </summary>
    Public Sub WhenFileDialog(ByVal path As String)
        WhenDialog(Of FileDialog)(Sub(d)
                                      CType(Field(d, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = path
                                      CType(Field(d, "openSaveButton", GetType(FileDialog)), Button).PerformClick()
                                  End Sub)
    End Sub

    ''' <summary>Pumps the UI thread until cond holds or the time is up; returns cond.</summary>
    Public Function Pump(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Double = 15) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If cond() Then Return True
            Thread.Sleep(5)
        Loop While DateTime.Now < until
        Return cond()
    End Function

    Public Sub Wait(ByVal seconds As Double)
        Pump(Function() False, seconds)
    End Sub

    ''' <summary>Raises a control's event through its protected On method evt ("OnScroll"...), as the control itself does.</summary>
    Public Sub Raise(ByVal c As Control, ByVal evt As String, ByVal e As EventArgs)
        c.GetType().GetMethod(evt, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>Raises a control's mouse event as a left click at (x, y) inside it would.</summary>
    Public Sub Mouse(ByVal c As Control, Optional ByVal evt As String = "OnMouseClick", Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 5)
        Raise(c, evt, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks a panel's Select button (Preset, Output...) and then, in the source explorer it opens,
    ''' raises evt (a click, or "OnNodeMouseDoubleClick") on the node named text; closes the explorer
    ''' if the pick left it open. Returns what the explorer showed: "title|node,node...|open" (or closed).
    ''' With away, another window is active in between, as when the user switches there and back.
    ''' </summary>
    Public Function Pick(ByVal btn As Control, ByVal text As String, Optional ByVal evt As String = "OnNodeMouseClick", Optional ByVal away As Boolean = False) As String
        Dim seen As String = ""
        WhenShown(Of frmSourceExplorer)(Sub(f)
                                            Dim nodes As IEnumerable(Of TreeNode) = f.tvSourceSelect.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode)()))
                                            seen = f.Text & "|" & String.Join(",", nodes.Select(Function(n) n.Text.Trim()))
                                            If away Then
                                                Raise(f, "OnDeactivate", EventArgs.Empty)
                                                Raise(f, "OnActivated", EventArgs.Empty)
                                            End If
                                            Raise(f.tvSourceSelect, evt, New TreeNodeMouseClickEventArgs(nodes.First(Function(n) n.Text.Trim() = text), MouseButtons.Left, 1, 0, 0))
                                            seen &= "|" & If(f.Visible, "open", "closed")
                                            If f.Visible Then f.Close()
                                        End Sub)
        Mouse(btn)
        Return seen
    End Function

    ''' <summary>Moves a gain fader to value as a drag does: the value changes, then Scroll is raised.</summary>
    Public Sub Drag(ByVal fader As TrackBar, ByVal value As Integer)
        fader.Value = value
        Raise(fader, "OnScroll", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Presses a panel's MOVE label, puts the screen pointer where lblMove_MouseMove reckons the
    ''' panel's top left lands at (x, y), and lets go.
    ''' </summary>
    Public Sub Drag(ByVal lblMove As Control, ByVal x As Integer, ByVal y As Integer)
        Mouse(lblMove, "OnMouseDown")
        Cursor.Position = New Drawing.Point(Main.Location.X + 508 + pnlinfo(CInt(lblMove.Tag)).iCtlXposOffset + x, Main.Location.Y + 70 + y)
        Mouse(lblMove, "OnMouseMove")
        Mouse(lblMove, "OnMouseUp")
    End Sub
End Module

''' <summary>
''' Starts the program the way its application framework does, in a scratch folder of its own, and
''' writes the files it reads there.
''' </summary>
Public Module Prog
    '''<summary>The frmMain default instance, the one the program's code reaches.</summary>
    Public ReadOnly Property Main As frmMain
        Get
            Return MultiPanel_EX.My.MyProject.Forms.frmMain
        End Get
    End Property

    Public ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)

    ''' <summary>Makes a new empty folder the current directory, where the program keeps its files.</summary>
    Public Function Scratch() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "mpx-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Environment.CurrentDirectory = dir
        Return dir
    End Function

    ''' <summary>
    ''' Creates and shows the frmMain default instance with the given command line. The instance
    ''' before it is left behind undisposed: disposing frmMain ends the process.
    ''' </summary>
    Public Function Start(ParamArray args() As String) As frmMain
        Dim forms As Object = MultiPanel_EX.My.MyProject.Forms
        Dim fld As FieldInfo = forms.GetType().GetField("m_frmMain", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim old As frmMain = CType(fld.GetValue(forms), frmMain)
        If old IsNot Nothing Then
            old.tmrGeneral.Enabled = False
            old.tmrRecvDecode.Enabled = False
            old.Hide()
            fld.SetValue(forms, Nothing)
        End If
        If sockClient.IsConnected Then sockClient.Disconnect()
        MarkLogs()
        Dim cmd As PropertyInfo = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        cmd.SetValue(MultiPanel_EX.My.MyProject.Application, New ReadOnlyCollection(Of String)(args))
        Dim f As frmMain = MultiPanel_EX.My.MyProject.Forms.frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private ReadOnly logMarks As New Dictionary(Of String, Integer)

    Private Function LogLines(ByVal name As String) As String()
        Dim file As String = Path.Combine(ExeDir, name)
        Return If(IO.File.Exists(file), IO.File.ReadAllLines(file), New String() {})
    End Function

    ''' <summary>From here on, Logged reports only what the logs get after this call.</summary>
    Public Sub MarkLogs()
        For Each name As String In {"ActivityLog.txt", "ErrorLog.txt"}
            logMarks(name) = LogLines(name).Length
        Next
    End Sub

    ''' <summary>The lines a log (ActivityLog.txt, ErrorLog.txt) got since the last MarkLogs.</summary>
    Public Function Logged(ByVal name As String) As String
        Return String.Join(vbLf, LogLines(name).Skip(logMarks(name)))
    End Function

    ''' <summary>
    ''' Starts a routing server stand-in on a free loopback port and connects the program to it, as
    ''' InitSocket would behind the licence check, then waits until the start-up reaches running.
    ''' Each of changes, a "key values" line, takes the place of the lines with its key in the
    ''' stand-in's system.txt (the changed copy is written to the current folder).
    ''' </summary>
    Public Function Connect(ParamArray changes() As String) As RoutingServer.RoutingServer
        Dim sys As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "system.txt")
        If changes.Length > 0 Then
            Dim lines As List(Of String) = File.ReadAllLines(sys).ToList()
            For Each l As String In changes
                lines.RemoveAll(Function(x) x.StartsWith(l.Split(" "c)(0) & " "))
                lines.Add(l)
            Next
            sys = Path.GetFullPath("system.txt")
            File.WriteAllLines(sys, lines)
        End If
        Dim srv As New RoutingServer.RoutingServer(sys)
        srv.Start(0)
        Assert.True(sockClient.Connect("127.0.0.1", srv.Port, 5), sockClient.LastErrorString)
        Assert.True(Pump(Function() sysinfo.iStatus = 1 AndAlso Main.tsslStatusIndication.Text = "Connected", 30), "the start-up did not reach running")
        Return srv
    End Function

    ''' <summary>
    ''' Logs in through File > Setup Options with the password the server stand-in accepts and runs
    ''' act on the Setup dialog the program then opens; closes the dialog unless act did, and returns
    ''' once it closed. What act throws (a failed assertion) is thrown here.
    ''' </summary>
    Public Sub InSetup(ByVal act As Action(Of Setup))
        Dim closed As Boolean = False
        Dim err As Exception = Nothing
        Ui.WhenShown(Of LoginForm1)(Sub(l)
                                        l.tbPassword.Text = "setup123"
                                        l.OK.PerformClick()
                                    End Sub)
        Ui.WhenShown(Of Setup)(Sub(s)
                                   AddHandler s.FormClosed, Sub() closed = True
                                   Try
                                       act(s)
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                                   If s.DialogResult = DialogResult.None Then s.Close()
                               End Sub)
        Main.SetupOptionsToolStripMenuItem.PerformClick()
        Assert.True(Pump(Function() closed, 60), "Setup did not open and close")
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>PrgConfig.xml as the program writes it, with the given "Entry=Value" changes.</summary>
    Public Sub WritePrgConfig(ParamArray changes() As String)
        Dim entries As New List(Of String) From {"File Type=Program Config", "StartUp RegCheck=False", "Allow Manual Server Swap=False",
            "Allow Workbench Color Change=False", "Workbench Color=-12156236", "Title=", "LicenseKeyType=NoKeySpec",
            "Server IP=127.0.0.1", "Server Port=1250", "Backup Server IP=", "Backup Server Port=1250", "PanelConfigFile=MultiPanel.saspcx"}
        File.WriteAllLines("PrgConfig.xml", Profile({Merge(entries, changes)}))
    End Sub

    ''' <summary>
    ''' A panel file holding one active panel for each spec, "Entry=Value;Entry=Value" over the
    ''' defaults, in the order FileIO_WritePanelConfig writes them.
    ''' </summary>
    Public Sub WritePanelFile(ByVal name As String, ParamArray panels() As String)
        Dim sections As New List(Of List(Of String)) From {New List(Of String) From {"File Type=Panel Config"},
            New List(Of String) From {"Width=800", "Height=700", "X=10", "Y=10"}}
        For i As Integer = 0 To panels.Length - 1
            Dim entries As New List(Of String) From {"Label=Panel " & i, "Active=1", "PanelType=0", "UserGroup=0", "BtnTemplate=1",
                "UserBtnCount=8", "Input=0", "Output=" & i, "DeviceID=16383", "ControlMode=0", "AutoTake=False", "PresetExchange=False",
                "XpointGainReset=False", "AllowSumming=False", "SummingModeActive=False", "DisplayAlphaSrcSelect=True",
                "DisplayPanelName=True", "DisplayOutputControlled=True", "DisplayGainFader=True", "DisplayOptRelTest=False",
                "DisplayButtonSymbols=False", "DisplaySignalPresent=1", "TrackFader=False", "FaderGainMin=0", "FaderGainMax=1264",
                "X=0", "Y=" & (i * 160)}
            For b As Integer = 1 To 16
                entries.Add("AssocBusOutpt_" & b & "=16383")
            Next
            sections.Add(Merge(entries, panels(i).Split(";"c)))
        Next
        File.WriteAllLines(name, Profile(sections.ToArray()))
    End Sub

    Private Function Merge(ByVal entries As List(Of String), ByVal changes As IEnumerable(Of String)) As List(Of String)
        For Each c As String In changes.Where(Function(x) x <> "")
            Dim key As String = c.Substring(0, c.IndexOf("="c) + 1)
            Dim i As Integer = entries.FindIndex(Function(x) x.StartsWith(key))
            If i >= 0 Then entries(i) = c Else entries.Add(c)
        Next
        Return entries
    End Function

    Private Function Profile(ByVal sections() As List(Of String)) As List(Of String)
        Dim names() As String = {"File ID", "Main Window"}
        Dim lines As New List(Of String) From {"<?xml version=""1.0"" encoding=""utf-8""?>", "<profile>"}
        For s As Integer = 0 To sections.Length - 1
            lines.Add("  <section name=""" & If(s < names.Length AndAlso sections.Length > 1, names(s), If(sections.Length = 1, "General", "Panel[" & (s - 2) & "]")) & """>")
            For Each e As String In sections(s)
                Dim k As Integer = e.IndexOf("="c)
                lines.Add("    <entry name=""" & e.Substring(0, k) & """>" & e.Substring(k + 1) & "</entry>")
            Next
            lines.Add("  </section>")
        Next
        lines.Add("</profile>")
        Return lines
    End Function
End Module
