''' <summary>
''' Drives the Panel Setup form against a running program connected to a routing server and checks
''' that its edits reach the live panels and the panel file. The first test edits a button panel,
''' creates and deletes panels and saves under a new file name, then starts again to confirm the
''' saved-as file is read back as edited. The second test records the button count shown for each
''' stored panel. Each test writes the program config and panel file, then calls Start, then
''' connects before opening Setup, and stops the server at its end.
''' </summary>
Public Class PanelSetupTests

    <Fact>
    Public Sub PanelSetupEditsCreatesDeletesAndSavesAsPanels()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   ' Panel 0 is a type-0 panel on output 0; Panel 1 is a type-100 button panel on
                   ' output 1 whose first associated bus is already output 3.
                   WritePanelFile("MultiPanel.saspcx", "PanelType=0;Output=0", "PanelType=100;Output=1;AssocBusOutpt_1=3")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   ' Both the Save As label and, after the restart, the status bar's file name are
                   ' compared with this full path.
                   Dim other As String = Path.Combine(Environment.CurrentDirectory, "Other.saspcx")
                   InSetup(Sub(s)
                               ' select the button panel: its values, and the system's only template
                               s.cbExistingPanels.SelectedIndex = 1
                               Assert.Equal("Panel 1", s.tbPanelName.Text)
                               ' In the type list, index 2 holds type 100; index 4, chosen for the
                               ' new panel below, stores type 120.
                               Assert.Equal(2, s.cbPanelType.SelectedIndex)
                               Assert.Equal(1, s.cbBtnTemplate.SelectedIndex)
                               ' edit: name, no gain fader (all panels rebuilt), Cue dropped on the associated buses
                               s.tbPanelName.Text = "Studio"
                               s.chkboxGainFaderVisible.Checked = False
                               s.TabControl2.SelectedTab = s.TabPage2
                               Dim counts As String = ""
                               Ui.WhenShown(Of AssocBusChanSel)(Sub(a)
                                                                    ' Cue is output 6, so moving it to the selected list
                                                                    ' grows the bus slots from 3 alone to 3 and 6.
                                                                    Dim it As ListViewItem = a.lvAvailChans.Items.Cast(Of ListViewItem)().First(Function(x) x.Text.StartsWith("Cue"))
                                                                    it.Selected = True
                                                                    ' The same data object is dropped twice: first on
                                                                    ' the list the item came from, then on the other
                                                                    ' list.
                                                                    Dim data As New DataObject("System.Windows.Forms.ListViewItem()", New ListViewItem() {it})
                                                                    ' dropped back onto its own list first: nothing moves
                                                                    counts = a.lvAvailChans.Items.Count & "/" & a.lvSelectedChans.Items.Count
                                                                    Raise(a.lvAvailChans, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
                                                                    ' The counts before and after the self-drop are both
                                                                    ' seven available and one selected, which the "7/1
                                                                    ' 7/1" check confirms.
                                                                    counts &= " " & a.lvAvailChans.Items.Count & "/" & a.lvSelectedChans.Items.Count
                                                                    ' This drop moves Cue across, so after OK and Save
                                                                    ' the first three slots read 3, 6 and 16383.
                                                                    Raise(a.lvSelectedChans, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
                                                                    a.OK_Button.PerformClick()
                                                                End Sub)
                               s.btnAssocBusSel.PerformClick()
                               s.btnSaveChanges.PerformClick()
                               Assert.Equal("7/1 7/1", counts)
                               ' 16383 (&H3FFF) marks an unused bus slot, so only the first three
                               ' slots are compared.
                               Assert.Equal({3, 6, 16383}, pnlinfo(1).AssocBusOutpts.Take(3).ToArray())
                               Assert.Equal(1, pnlinfo(1).iBtnTemplate)
                               ' Panel 0 was rebuilt by the fader change and still shows its
                               ' output 0 name.
                               Assert.Equal("Pgm L", pnlinfo(0).lblCurrentCtlChan.Text.Trim())

                               ' a new panel: an empty name is refused; a cancelled bus choice leaves its buses unset
                               s.btnCreateNewPanel.PerformClick()
                               ' The refused save adds no panel: the list checked after the
                               ' corrected save holds three names, not four.
                               s.tbPanelName.Text = ""
                               s.btnSaveChanges.PerformClick()
                               Assert.Contains("Please Specify a Name For This Panel", Ui.Boxes.Last())
                               s.tbPanelName.Text = "Vert"
                               ' The checks after the save show type index 4 stored as 120 and
                               ' device-ID index 5 stored as ID 5.
                               s.cbPanelType.SelectedIndex = 4
                               s.cbPanelOpMode.SelectedIndex = 2
                               s.cbCtlDevID.SelectedIndex = 5
                               s.chkBoxEnableFaderTracking.Checked = True
                               ' Cancelling the bus dialog leaves every slot at 16383, which is
                               ' checked over the whole array below.
                               Ui.WhenShown(Of AssocBusChanSel)(Sub(a) a.Cancel_Button.PerformClick())
                               s.btnAssocBusSel.PerformClick()
                               s.btnSaveChanges.PerformClick()
                               Assert.Equal({"Panel 0", "Studio", "Vert"}, s.cbExistingPanels.Items.Cast(Of String)().ToArray())
                               Assert.Equal(120, pnlinfo(2).iPanelType)
                               Assert.Equal(5, pnlinfo(2).iDevID)
                               Assert.True(pnlinfo(2).bTrackFaderPosition)
                               Assert.All(pnlinfo(2).AssocBusOutpts, Sub(b) Assert.Equal(16383, b))

                               ' Cancel Changes restores the stored name
                               s.tbPanelName.Text = "Oops"
                               ' The restored text comes from the saved panel, so the unsaved
                               ' "Oops" is discarded.
                               s.btnCancelChanges.PerformClick()
                               Assert.Equal("Vert", s.tbPanelName.Text)

                               ' delete Panel 0: Cancel keeps it, OK deletes it and the others show their channels
                               s.cbExistingPanels.SelectedIndex = 0
                               ' Each handler answers the next confirm dialog; after Cancel all
                               ' three panels must remain.
                               Ui.WhenShown(Of ConfirmDialog1)(Sub(f) f.Cancel_Button.PerformClick())
                               s.btnDeletePanel.PerformClick()
                               Assert.Equal(3, pnlinfo.Length)
                               Ui.WhenShown(Of ConfirmDialog1)(Sub(f) f.OK_Button.PerformClick())
                               s.btnDeletePanel.PerformClick()
                               Assert.Equal({"Studio", "Vert"}, pnlinfo.Select(Function(p) p.sPanelName).ToArray())
                               ' After the delete the remaining panels move down one index, so
                               ' Studio, on output 1, is now pnlinfo(0).
                               Assert.Equal("Pgm R", pnlinfo(0).lblCurrentCtlChan.Text.Trim())
                               ' Its rebuilt buttons are filled as well: the first reads CD 1.
                               Assert.Equal("CD 1", pnlinfo(0).Buttons(0).Text.Trim())

                               ' Save As: the file name typed in the program's SaveFileDialog, then Save
                               WhenFileDialog(other)
                               s.tbPanelName.Text = "Studio B"
                               s.btnSaveAsChanges.PerformClick()
                               ' The label switching to the new path shows that the save went to
                               ' that file.
                               Assert.Equal(other, s.lblCurrentPnlCfgFile.Text)
                           End Sub)
                   ' panels rebuilt while Setup was shown take clicks once it has closed
                   Assert.All({"btnBtnPreset", "btnBtnTake"}, Sub(n) Assert.True(pnlinfo(0).pnlPanel.Controls(n).Enabled, n))
                   srv.Stop()

                   ' the next start reads the saved-as file: both panels there, active, as edited
                   Start()
                   ' No Connect follows this restart, so every check below rests only on what
                   ' Start read from the saved-as file.
                   Assert.Equal(other, Main.tsslCfgFileName.Text)
                   Assert.Equal({"Studio B", "Vert"}, pnlinfo.Select(Function(p) p.sPanelName).ToArray())
                   Assert.Equal({1, 1}, pnlinfo.Select(Function(p) CInt(p.bPanelActive)).ToArray())
                   ' Studio B kept outputs 3 and 6 as its first two buses through the save and
                   ' reload.
                   Assert.Equal({3, 6}, pnlinfo(0).AssocBusOutpts.Take(2).ToArray())
                   Assert.Equal(1, pnlinfo(0).iBtnTemplate)
                   ' The gain fader setting turned off in Setup was written to the file and read
                   ' back.
                   Assert.False(pnlinfo(0).bDisplayGainFader)
                   Assert.True(pnlinfo(1).bTrackFaderPosition)
               End Sub)
    End Sub

    ' Each button panel's stored count is shown up to its type's limit: 32 for 110, 16 for 120.
    <Fact>
    Public Sub PanelSetupShowsEachButtonPanelsCountUpToItsTypesLimit()
        Ui.Run(Sub()
                   Scratch()
                   WritePrgConfig()
                   ' The stored counts are 8 on type 100, 24 on type 110 and 20 on type 120, which
                   ' is above type 120's limit of 16.
                   WritePanelFile("MultiPanel.saspcx", "PanelType=100;UserBtnCount=8", "PanelType=110;UserBtnCount=24", "PanelType=120;UserBtnCount=20")
                   Start()
                   Dim srv As RoutingServer.RoutingServer = Connect()
                   Dim shown As New List(Of Integer)
                   InSetup(Sub(s)
                               ' The 110 panel is chosen first, so the 100 and 120 panels are each
                               ' selected after a panel with a longer list.
                               For Each i As Integer In {1, 0, 2}
                                   s.cbExistingPanels.SelectedIndex = i
                                   ' The selected index equals the count shown, so it is recorded
                                   ' as it stands.
                                   shown.Add(s.cbBtnCount.SelectedIndex)
                               Next
                           End Sub)
                   ' 24 and 8 are shown unchanged, while the type-120 panel's 20 is shown as 16.
                   Assert.Equal({24, 8, 16}, shown)
                   ' Capping the count raises no message starting with "Error Detected".
                   Assert.DoesNotContain(Ui.Boxes, Function(b) b.StartsWith("Error Detected"))
                   srv.Stop()
               End Sub)
    End Sub
End Class
