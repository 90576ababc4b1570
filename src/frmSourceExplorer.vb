' Shows a tree of channel names for the panel at pnlinfo(iServicingPanelIndex), grouped by the
' display lists of that panel's user group, so an operator can pick an input, output, opto or
' relay. Load checks the panel and its channel indices against the system limits, sets a title for
' the current selection type and calls LoadTree. LoadTree builds the nodes and preselects the
' panel's current channel through SourceExplorer_FindChanNode. Clicks go to
' SourceExplorer_ServiceMouseClick, which writes the choice back into the panel's fields and
' labels and, on auto-take panels, sends the matching switching or configuration command. The
' shared iServicingPanelIndex and iCurrentLabelSelectionType must be set before the form loads;
' the form clears iServicingPanelIndex when it closes or loses focus and restores it when it is
' activated again.
Imports System.Windows.Forms

''' <summary>
''' Each tree node's Tag holds one of three things: a zero-based channel number, the channel total
''' for the OFF node, or gcNOTDEFINED for display-list group nodes. Both the click handling and the
''' preselection depend on this tagging.
''' </summary>
Public Class frmSourceExplorer

    ' The panel this window was opened for; Deactivate stops servicing it and Activated resumes.
    Private iOpenedPanelIndex As Integer

    ''' <summary>
    ''' Copies the panel's input, output and device ID into locals and keeps the panel index for
    ''' Activated. Each check that fails logs an error and closes the form, so LoadTree only runs
    ''' once every index the title needs is in range.
    ''' </summary>
    Private Sub frmSourceExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to ErrorHandler, which logs it and ends the load, leaving the
        ' form open with whatever title and tree had been set up to that point.
        On Error GoTo ErrorHandler

        Dim lButtonInput As Integer
        Dim lButtonOutput As Integer
        Dim lButtonDeviceID As Integer
        Dim lPanelCount As Integer
        Dim sMessage As String

        ' The index is kept here because the shared value is cleared whenever this form
        ' deactivates.
        iOpenedPanelIndex = iServicingPanelIndex
        lButtonInput = pnlinfo(iServicingPanelIndex).iInpt
        lButtonOutput = pnlinfo(iServicingPanelIndex).iOutpt
        lButtonDeviceID = pnlinfo(iServicingPanelIndex).iDevID

        ' A panel table larger than gcMAXPANELS is treated as bad configuration, and the form
        ' refuses to open.
        lPanelCount = pnlinfo.Length()
        If lPanelCount > gcMAXPANELS Then
            RecordError("frmSourceExplorer_Load", "Invalid Number Of Panels Defined(" & lPanelCount & ")", scERROR)
            Me.Close()
            Exit Sub
        End If
        ' The index must fit both the table length and the fixed maximum before panel fields are
        ' read for the title and tree.
        If iServicingPanelIndex >= pnlinfo.Length() Or iServicingPanelIndex >= gcMAXPANELS Then
            RecordError("frmSourceExplorer_Load", "Invalid Panel Index Value(" & iServicingPanelIndex & ")", scERROR)
            Me.Close()
            Exit Sub
        End If
        If iServicingPanelIndex >= lPanelCount Then
            RecordError("frmSourceExplorer_Load", "Invalid Panel Index Value(" & iServicingPanelIndex & ")", scERROR)
            Me.Close()
            Exit Sub
        End If

        ' Only the index that the title will use is range-checked. For opto selection on
        ' opto/relay association panels this is the relay held in iOutpt. For input selection on
        ' other panels it is the device ID or the output. For output selection on input-associated
        ' panels it is the input.
        If pnlinfo(iServicingPanelIndex).iPanelType = gcPNLTYPE_STDOPTRELASSOC Then
            If iCurrentLabelSelectionType = gcALPHAS_OPTO Then
                If lButtonOutput >= gcMAXRELAYS Then
                    ' Relay and output numbers are logged one-based, so a stored index of 0
                    ' appears as 1.
                    RecordError("frmSourceExplorer_Load", "Panel Relay Value Is Invalid(" & (lButtonOutput + 1) & ")", scERROR)
                    Me.Close()
                    Exit Sub
                End If
            End If
        Else
            If iCurrentLabelSelectionType = gcALPHAS_INPT Then
                If pnlinfo(iServicingPanelIndex).iControlMode = gcPANEL_ASSOC_DEVID Then
                    If lButtonDeviceID >= gcMAXDEVICEIDS Then
                        RecordError("frmSourceExplorer_Load", "Panel DeviceID Value Is Invalid(" & lButtonDeviceID & ")", scERROR)
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    If lButtonOutput >= gcMAXOUTCHANS Then
                        RecordError("frmSourceExplorer_Load", "Panel Output Value Is Invalid(" & (lButtonOutput + 1) & ")", scERROR)
                        Me.Close()
                        Exit Sub
                    End If
                End If
            ElseIf iCurrentLabelSelectionType = gcALPHAS_OUTPT Then
                If pnlinfo(iServicingPanelIndex).iControlMode = gcPANEL_ASSOC_INPUT Then
                    If lButtonInput >= gcMAXINCHANS Then
                        RecordError("frmSourceExplorer_Load", "Panel Input Value Is Invalid(" & lButtonInput & ")", scERROR)
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' lListChanIndex is the channel's position in the sorted alpha array, found through the
        ' reverse-sort table. The bracketed number is the one-based channel padded to four digits,
        ' so output index 6 gives a title ending in [0007].
        Dim lListChanIndex As Integer
        Select Case iCurrentLabelSelectionType
            Case gcALPHAS_INPT
                If pnlinfo(iServicingPanelIndex).iControlMode = gcPANEL_ASSOC_DEVID Then
                    Me.Text = "Source Selection - DeviceID[" + String.Format("{0:D4}", lButtonDeviceID) + "]"
                Else
                    lListChanIndex = iaOutptSortR(lButtonOutput)
                    Me.Text = "Source Selection - " + saOutptAlphas(lListChanIndex) + "[" + String.Format("{0:D4}", (lButtonOutput + 1)) + "]"
                End If

            Case gcALPHAS_OUTPT
                ' XY panels change their controlled output from this window, so the title names no
                ' single input.
                If pnlinfo(iServicingPanelIndex).iPanelType = gcPNLTYPE_STDXYALPHASEL Then
                    Me.Text = "Output Selection - XY Type Panel"
                Else
                    lListChanIndex = iaInptSortR(lButtonInput)
                    Me.Text = "Output Selection - " + saInptAlphas(lListChanIndex) + "[" + String.Format("{0:D4}", (lButtonInput + 1)) + "]"
                End If

            ' On opto selection the title names the relay held in the panel's output field, looked
            ' up in the relay alphas.
            Case gcALPHAS_OPTO
                lListChanIndex = iaRelaySortR(lButtonOutput)
                Me.Text = "Source Selection - " + saRelayAlphas(lListChanIndex) + "[" + String.Format("{0:D4}", (lButtonOutput + 1)) + "]"

            Case gcALPHAS_RELAY
                Me.Text = "Relay Selection - Opto/Relay Association Type Panel"

            ' An unknown selection type closes the form before LoadTree is reached; LoadTree has
            ' no case for such a type either.
            Case Else
                RecordError("frmSourceExplorer_Load", "Invalid Label Type Value(" & iCurrentLabelSelectionType & ")", scERROR)
                Me.Close()
                Exit Sub
        End Select

        ' Builds the tree and selects the node for the panel's current channel.
        Call LoadTree()
        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            sMessage = "Error # " & Str(Err.Number) & " was generated by " _
                       & Err.Source & vbCrLf & Err.Description
            RecordError("frmSourceExplorer_Load", sMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' The tree follows the form's outer size minus fixed margins; a 300 by 400 form gives a 292 by
    ''' 375 tree.
    ''' </summary>
    Private Sub frmSourceExplorer_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo ErrorHandler

        Dim sMessage As String

        tvSourceSelect.Width = Me.Size.Width - 8
        tvSourceSelect.Height = Me.Size.Height - 25
        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            sMessage = "Error # " & Str(Err.Number) & " was generated by " _
                       & Err.Source & vbCrLf & Err.Description
            RecordError("frmSourceExplorer_Resize", sMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Clearing the shared index on disposal means later code reading it no longer sees this panel
    ''' as being serviced.
    ''' </summary>
    Private Sub frmSourceExplorer_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        On Error GoTo ErrorHandler

        Dim sMessage As String

        iServicingPanelIndex = gcNOTDEFINED
        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            sMessage = "Error # " & Str(Err.Number) & " was generated by " _
                       & Err.Source & vbCrLf & Err.Description
            RecordError("frmSourceExplorer_Disposed", sMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Losing focus to another control clears the shared index, the same as deactivation.
    ''' </summary>
    Private Sub frmSourceExplorer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        iServicingPanelIndex = gcNOTDEFINED
    End Sub

    Private Sub frmSourceExplorer_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        iServicingPanelIndex = gcNOTDEFINED
    End Sub

    ''' <summary>
    ''' Restores the index saved at load, so clicks act on the original panel even if the shared
    ''' value was changed or cleared while this window was inactive.
    ''' </summary>
    Private Sub frmSourceExplorer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        iServicingPanelIndex = iOpenedPanelIndex
    End Sub

    Private Sub tvSourceSelect_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tvSourceSelect.KeyPress
        On Error GoTo ErrorHandler

        Dim sMessage As String

        ' Character 27 is Escape; it closes the window without changing anything on the panel.
        If e.KeyChar = Chr(27) Then
            iServicingPanelIndex = gcNOTDEFINED
            Me.Close()
        End If

        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            sMessage = "Error # " & Str(Err.Number) & " was generated by " _
                       & Err.Source & vbCrLf & Err.Description
            RecordError("tvSourceSelect_KeyPress", sMessage, scERROR)

        End If
    End Sub

    ''' <summary>
    ''' A double-click is always serviced, auto-take panels included, because only the single-click
    ''' handler skips those panels.
    ''' </summary>
    Private Sub tvSourceSelect_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSourceSelect.NodeMouseDoubleClick
        If SourceExplorer_ServiceMouseClick(sender, e) = True Then
            iServicingPanelIndex = gcNOTDEFINED
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' On auto-take panels single clicks do nothing, so only a double-click applies a choice there.
    ''' </summary>
    Private Sub tvSourceSelect_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSourceSelect.NodeMouseClick
        'this is to enhance the proformance of the sourceexplorer when used with autotake is 
        'used on panels configured to use opto associations. all the subs/funcs that are used
        'determine the "current" opto state are rather slow. when the modeless sourceexplorer
        'window is loaded, the sourceexplorer tags the current source, which activates those 
        'subs/funcs. this can cause a delay. instead, if the panel is set to autotake, we'll 
        'bypass the "rescan" when the tagging is done, thus speeding up the selection operation.

        If pnlinfo(iServicingPanelIndex).bAutoTake = True Then Exit Sub

        If SourceExplorer_ServiceMouseClick(sender, e) = True Then
            iServicingPanelIndex = gcNOTDEFINED
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts the clicked node's Tag to a channel number and applies it to the panel according to
    ''' iCurrentLabelSelectionType. A handled selection ends by clearing the shared index and
    ''' closing the form. An out-of-range tag or an unknown type returns early and leaves the window
    ''' open.
    ''' </summary>
    Private Function SourceExplorer_ServiceMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) As Boolean
        On Error GoTo ErrorHandler

        Dim lNodeSelectedIndex As Integer
        Dim lBtnSelectedIndex As Integer
        Dim lDeviceID As Integer
        Dim lBtnActiveIndex As Integer
        Dim sMessage As String
        Dim xpointinfo As XpointInformation
        Dim relayinfo As IOConfigurationInfo

        ' Channel nodes carry their zero-based channel, the OFF node carries the channel total,
        ' and group nodes carry gcNOTDEFINED.
        lBtnSelectedIndex = CInt(e.Node.Tag)
        Select Case iCurrentLabelSelectionType
            Case gcALPHAS_INPT
                ' The test uses >, so the OFF node, tagged with exactly iNumIns, passes. With 32
                ' inputs, tag 32 is accepted as OFF and 33 is rejected.
                If lBtnSelectedIndex > sysinfo.iNumIns Then Exit Function
                lNodeSelectedIndex = iaInptSortR(lBtnSelectedIndex)
                ' The preset label and value are always updated. A take follows only when the
                ' panel is in auto-take mode.
                pnlinfo(iServicingPanelIndex).lblPresetChan.Text = saInptAlphas(lNodeSelectedIndex)
                pnlinfo(iServicingPanelIndex).iPresetChan = lBtnSelectedIndex
                If pnlinfo(iServicingPanelIndex).bAutoTake = True Then
                    ' Device-ID panels send a source select for the panel's device. Other panels
                    ' send a crosspoint take on the panel's output.
                    If pnlinfo(iServicingPanelIndex).iControlMode = gcPANEL_ASSOC_DEVID Then
                        lBtnActiveIndex = pnlinfo(iServicingPanelIndex).iPresetChan
                        lDeviceID = pnlinfo(iServicingPanelIndex).iDevID
                        ' A source that is already routed to a bus associated with this panel is
                        ' refused. A warning is shown and an info-level entry is logged, and no
                        ' command is sent.
                        If AssocBusChanSel.CheckDoublePunch(iServicingPanelIndex, lBtnActiveIndex) = True Then
                            lNodeSelectedIndex = iaInptSortR(lBtnActiveIndex)
                            sMessage = "The selected source (" & saInptAlphas(lNodeSelectedIndex) & _
                                       ") is already on a bus that this panel has been associated with. This selection will not be executed."
                            MsgBox(sMessage, vbExclamation)
                            RecordError("SourceExplorer_ServiceMouseClick", "Doublepunch Error Pnl(" & iServicingPanelIndex & ") Source(" & _
                                        saInptAlphas(lNodeSelectedIndex) & ")", eLogMessageType.scINFO)
                        Else
                            'for standard panels, if preset exchange is turned on, then put the 
                            'active source in the preset channel cell and the preset source goes
                            'active
                            If pnlinfo(iServicingPanelIndex).bPresetExchange = True Then
                                ' With preset exchange, the channel that was active moves into the
                                ' preset slot. If input 5 was active and input 9 is taken, the
                                ' preset afterwards shows input 5. The swap is skipped when the
                                ' active channel has no valid sorted alpha index.
                                lNodeSelectedIndex = iaInptSortR(pnlinfo(iServicingPanelIndex).iActiveChan)
                                If lNodeSelectedIndex < sysinfo.iNumIns Then
                                    pnlinfo(iServicingPanelIndex).lblPresetChan.Text = saInptAlphas(lNodeSelectedIndex)
                                    pnlinfo(iServicingPanelIndex).iPresetChan = pnlinfo(iServicingPanelIndex).iActiveChan
                                End If
                            End If
                            ' Selecting OFF, whose tag equals iNumIns, fails this test, so no
                            ' device-ID command is sent for it.
                            If lBtnActiveIndex < sysinfo.iNumIns And lDeviceID < gcMAXDEVICEIDS Then
                                Call MsgTx_LoadDevIDSrcSelCmnd(lDeviceID, lBtnActiveIndex)
                            End If
                        End If
                    Else
                        ' The crosspoint carries the panel's output, the just-chosen preset as
                        ' input and the take option, so the switch is requested at once instead of
                        ' waiting for the panel's own take.
                        xpointinfo = New XpointInformation
                        xpointinfo.iOutpt = pnlinfo(iServicingPanelIndex).iOutpt
                        xpointinfo.iInpt = pnlinfo(iServicingPanelIndex).iPresetChan
                        xpointinfo.iOptions = gcLP_TAKE_ON
                        Call MsgTx_LoadXpointCmnd(xpointinfo)
                        'for standard panels, if preset exchange is turned on, then put the 
                        'active source in the preset channel cell and the preset source goes
                        'active
                        If pnlinfo(iServicingPanelIndex).bPresetExchange = True Then
                            lNodeSelectedIndex = iaInptSortR(pnlinfo(iServicingPanelIndex).iActiveChan)
                            If lNodeSelectedIndex < sysinfo.iNumIns Then
                                pnlinfo(iServicingPanelIndex).lblPresetChan.Text = saInptAlphas(lNodeSelectedIndex)
                                pnlinfo(iServicingPanelIndex).iPresetChan = pnlinfo(iServicingPanelIndex).iActiveChan
                            End If
                        End If
                        ' When gain reset is enabled, the panel's gain-to-zero button is clicked
                        ' in code after the take, which runs that button's own handler.
                        If pnlinfo(iServicingPanelIndex).bXpointGainReset = True Then
                            pnlinfo(iServicingPanelIndex).btnGainSetToZero.PerformClick()
                        End If
                    End If
                End If

            Case gcALPHAS_OUTPT
                ' Same > test as for inputs: the OFF node's tag of iNumOuts is let through.
                If lBtnSelectedIndex > sysinfo.iNumOuts Then Exit Function
                lNodeSelectedIndex = iaOutptSortR(lBtnSelectedIndex)
                ' On XY panels the chosen output becomes the controlled channel. Its gain,
                ' signal-present status and active source are then refreshed for the new output.
                If pnlinfo(iServicingPanelIndex).iPanelType = gcPNLTYPE_STDXYALPHASEL Then
                    pnlinfo(iServicingPanelIndex).lblCurrentCtlChan.Text = saOutptAlphas(lNodeSelectedIndex)
                    pnlinfo(iServicingPanelIndex).iOutpt = lBtnSelectedIndex

                    'since we changed the outpt, update it's gain value on the screen
                    Call Panels_UpdateGainValue(lBtnSelectedIndex)
                    Call Panels_UpdateSignalPresentStatus(lBtnSelectedIndex)

                    'when we change here we don't know the active source... call lookup to find it's index
                    lBtnActiveIndex = Panels_LookupActiveSource(lBtnSelectedIndex, iActiveSrcIndex)
                    'since we changed the outpt, update it's current src active index from cache/fdb
                    pnlinfo(iServicingPanelIndex).iActiveChan = lBtnActiveIndex
                    ' An active index at or past the input count means nothing is routed, and the
                    ' label shows Off. A valid input whose sorted index is out of range shows No
                    ' Label.
                    If lBtnActiveIndex >= sysinfo.iNumIns Then
                        pnlinfo(iServicingPanelIndex).lblActiveChan.Text = "  Off   "
                    Else
                        lNodeSelectedIndex = iaInptSortR(lBtnActiveIndex)
                        If lNodeSelectedIndex >= sysinfo.iNumIns Then
                            pnlinfo(iServicingPanelIndex).lblActiveChan.Text = "No Label"
                        Else
                            pnlinfo(iServicingPanelIndex).lblActiveChan.Text = saInptAlphas(lNodeSelectedIndex)
                        End If
                    End If
                ElseIf pnlinfo(iServicingPanelIndex).iControlMode = gcPANEL_ASSOC_INPUT Then
                    ' For input-associated panels the chosen output is held as preset, labelled
                    ' from the output alphas. Util_ExecSICTake runs it at once only on auto-take
                    ' panels.
                    pnlinfo(iServicingPanelIndex).lblPresetChan.Text = saOutptAlphas(lNodeSelectedIndex)
                    pnlinfo(iServicingPanelIndex).iPresetChan = lBtnSelectedIndex
                    'if autotake is true the just load the variable. if not true, then preset procedure
                    'is in effect and let use the FUNCTION button to execute
                    If pnlinfo(iServicingPanelIndex).bAutoTake = True Then
                        Call Util_ExecSICTake(iServicingPanelIndex)
                    End If
                End If

            Case gcALPHAS_OPTO
                ' The OFF node for optos is tagged iNumOptos and passes this > test.
                If lBtnSelectedIndex > sysinfo.iNumOptos Then Exit Function
                lNodeSelectedIndex = iaOptoSortR(lBtnSelectedIndex)
                pnlinfo(iServicingPanelIndex).lblPresetChan.Text = saOptoAlphas(lNodeSelectedIndex)
                pnlinfo(iServicingPanelIndex).iPresetChan = lBtnSelectedIndex
                If pnlinfo(iServicingPanelIndex).bAutoTake = True Then
                    ' On these panels iOutpt holds a relay number, as the load checks show, so the
                    ' message associates that relay with the chosen opto.
                    relayinfo = New IOConfigurationInfo
                    relayinfo.iAssocOutpt = pnlinfo(iServicingPanelIndex).iOutpt
                    ' A real opto is sent with one option value. Choosing OFF, tagged iNumOptos,
                    ' sends gcNOTDEFINED as the association with the other option value.
                    If pnlinfo(iServicingPanelIndex).iPresetChan < sysinfo.iNumOptos Then
                        relayinfo.iAssocIO = pnlinfo(iServicingPanelIndex).iPresetChan
                        relayinfo.iCtlOptions = 2
                    Else
                        relayinfo.iAssocIO = gcNOTDEFINED
                        relayinfo.iCtlOptions = 1
                    End If
                    Call MsgTx_LoadOptoRelayConfig(relayinfo)
                End If

            Case gcALPHAS_RELAY
                ' Relay lists get no OFF node, so any tag at or past the relay count only sets the
                ' relay test image to off and leaves the window open.
                If lBtnSelectedIndex >= sysinfo.iNumRelays Then
                    pnlinfo(iServicingPanelIndex).btnRelayTest.Image = My.Resources.OptRelTestOffSmall
                    Exit Function
                End If
                ' The chosen relay becomes the controlled channel. Its test button shows the
                ' cached state, and cState 1 draws the on image.
                lNodeSelectedIndex = iaRelaySortR(lBtnSelectedIndex)
                pnlinfo(iServicingPanelIndex).lblCurrentCtlChan.Text = saRelayAlphas(lNodeSelectedIndex)
                pnlinfo(iServicingPanelIndex).iOutpt = lBtnSelectedIndex
                If relaycfg(lBtnSelectedIndex).cState = 1 Then
                    pnlinfo(iServicingPanelIndex).btnRelayTest.Image = My.Resources.OptRelTestOnSmall
                Else
                    pnlinfo(iServicingPanelIndex).btnRelayTest.Image = My.Resources.OptRelTestOffSmall
                End If

                ' The opto associated with that relay becomes the active channel. An association
                ' past the opto count shows Off, and a missing sorted index shows No Label; both
                ' cases set the opto test image to off.
                lBtnActiveIndex = relaycfg(lBtnSelectedIndex).iAssocIO
                pnlinfo(iServicingPanelIndex).iActiveChan = lBtnActiveIndex
                If lBtnActiveIndex >= sysinfo.iNumOptos Then
                    pnlinfo(iServicingPanelIndex).lblActiveChan.Text = "  Off   "
                    pnlinfo(iServicingPanelIndex).btnOptoTest.Image = My.Resources.OptRelTestOffSmall
                Else
                    lNodeSelectedIndex = iaOptoSortR(lBtnActiveIndex)
                    If lNodeSelectedIndex >= sysinfo.iNumOptos Then
                        pnlinfo(iServicingPanelIndex).lblActiveChan.Text = "No Label"
                        pnlinfo(iServicingPanelIndex).btnOptoTest.Image = My.Resources.OptRelTestOffSmall
                    Else
                        pnlinfo(iServicingPanelIndex).lblActiveChan.Text = saOptoAlphas(lNodeSelectedIndex)
                        If optocfg(lBtnActiveIndex).cState = 1 Then
                            pnlinfo(iServicingPanelIndex).btnOptoTest.Image = My.Resources.OptRelTestOnSmall
                        Else
                            pnlinfo(iServicingPanelIndex).btnOptoTest.Image = My.Resources.OptRelTestOffSmall
                        End If
                    End If
                End If

            Case Else
                Exit Function
        End Select

        ' Reached only by cases that did not return early. The shared index is cleared before
        ' Close so the panel is not seen as serviced while the form shuts.
        iServicingPanelIndex = gcNOTDEFINED
        Me.Close()

        Exit Function

' Errors here are logged at info level and the form stays open.
ErrorHandler:
        If Err.Number <> 0 Then
            sMessage = "Error # " & Str(Err.Number) & " was generated by " _
                       & Err.Source & vbCrLf & Err.Description
            RecordError("tvSourceSelect_NodeMouseDoubleClick", sMessage, eLogMessageType.scINFO)
        End If
    End Function

    ''' <summary>
    ''' Builds one top-level node for each display list assigned to the panel's user group for the
    ''' current selection type, with a child for each valid channel in that list. For all types
    ''' except relays it then adds an OFF node, and it selects the node of the panel's current
    ''' channel. Invalid channels are logged one by one and reported together in one message box
    ''' after drawing resumes.
    ''' </summary>
    Private Sub LoadTree()
        On Error GoTo ErrorHandler

        Dim lSortedListIndex As Integer
        Dim lListChanIndex As Integer
        Dim lIdListChanIndex As Integer
        Dim lIDListChanCount As Integer
        Dim lChan As Integer
        Dim lListIndex As Integer
        Dim lDisplayListCount As Integer
        Dim iInvalidChanFlag As Byte
        Dim sMessage As String

        ' A group index at or beyond groups.iCount would read past the configured groups, so the
        ' tree is left unbuilt and the error is logged.
        Dim lPanelUserGroupIndex As Integer = pnlinfo(iServicingPanelIndex).iUserGroup
        If lPanelUserGroupIndex >= groups.iCount Then
            RecordError("LoadTree", "Panel Assigned To An Invalid User Group(" & lPanelUserGroupIndex & ")", scERROR)
            Exit Sub
        End If

        ' The tree is cleared and given its icon list and default image indices before any node is
        ' added; its own Tag is set to gcNOTDEFINED.
        tvSourceSelect.Nodes.Clear()
        tvSourceSelect.ImageList = ilTreeIcons
        tvSourceSelect.ImageIndex = 3
        tvSourceSelect.SelectedImageIndex = 2
        tvSourceSelect.Tag = gcNOTDEFINED
        tvSourceSelect.ShowNodeToolTips = True

        Dim sListAlpha As String
        Select Case iCurrentLabelSelectionType
            Case gcALPHAS_INPT
                lDisplayListCount = groups.group(lPanelUserGroupIndex).iInListCount
            Case gcALPHAS_OUTPT
                lDisplayListCount = groups.group(lPanelUserGroupIndex).iOutListCount
            Case gcALPHAS_OPTO
                lDisplayListCount = groups.group(lPanelUserGroupIndex).iOptoListCount
            Case gcALPHAS_RELAY
                lDisplayListCount = groups.group(lPanelUserGroupIndex).iRelayListCount
            Case Else
                Exit Sub
        End Select

        ' An empty display-list count leaves an empty tree with no OFF node. A count above
        ' gcMAXDLISTS is treated as bad configuration and logged.
        If lDisplayListCount = 0 Then Exit Sub
        If lDisplayListCount > gcMAXDLISTS Then
            RecordError("LoadTree", "Invalid Display List Count(" & lDisplayListCount & ")", scERROR)
            Exit Sub
        End If

        ' BeginUpdate stops redrawing while the nodes are added. EndUpdate is called both on the
        ' normal path and in the error handler.
        tvSourceSelect.BeginUpdate()
        iInvalidChanFlag = 0
        Select Case iCurrentLabelSelectionType
            Case gcALPHAS_INPT
                For lSortedListIndex = 0 To (lDisplayListCount - 1)
                    ' Each entry in the group's list is a display-list number. Only numbers inside
                    ' the display-list alpha array get a node, which is titled with that list's
                    ' sorted alpha.
                    lIdListChanIndex = groups.group(lPanelUserGroupIndex).iaInList(lSortedListIndex)
                    If lIdListChanIndex < saIdlistAlphas.Length Then
                        With tvSourceSelect.Nodes.Add(saIdlistAlphas(iaIdlistSortR(lIdListChanIndex)))
                            .Tag = gcNOTDEFINED
                            .ToolTipText = ""
                            lIDListChanCount = Idlist(lIdListChanIndex).iChanCount
                            For lListIndex = 0 To (lIDListChanCount - 1)
                                lChan = Idlist(lIdListChanIndex).chan(lListIndex)
                                ' Channels at or above the current input count are logged
                                ' one-based and flagged instead of being shown. For example,
                                ' channel index 40 in a 32-input system logs Invalid Channel(41).
                                If lChan >= sysinfo.iNumIns Then
                                    RecordError("LoadTree", "Invalid Channel(" & (lChan + 1) & ") In Display List(" & lIdListChanIndex & ")", eLogMessageType.scINFO)
                                    iInvalidChanFlag = 1
                                Else
                                    lListChanIndex = iaInptSortR(lChan)
                                    sListAlpha = saInptAlphas(lListChanIndex)
                                    ' Labels that start with { are left out of the tree, though
                                    ' their channels are still valid.
                                    If sListAlpha.StartsWith("{") = False Then
                                        With .Nodes.Add(sListAlpha)
                                            .Tag = lChan
                                            .ToolTipText = "Click left mouse button to select"
                                            .ImageIndex = 0
                                            .SelectedImageIndex = 0
                                        End With
                                    End If
                                End If
                            Next
                        End With
                    End If
                Next
                ' The OFF node is tagged with the input count, one past the last real input, so
                ' the click handler and FindChanNode can tell it apart from every channel.
                With tvSourceSelect.Nodes.Add("  OFF  ")
                    .Tag = sysinfo.iNumIns
                    .ToolTipText = "Click left mouse button to select"
                    .ImageIndex = 4
                    .SelectedImageIndex = 4
                End With

            ' Built the same way as the input case, using the output display lists, output alphas
            ' and iNumOuts.
            Case gcALPHAS_OUTPT
                For lSortedListIndex = 0 To (lDisplayListCount - 1)
                    lIdListChanIndex = groups.group(lPanelUserGroupIndex).iaOutList(lSortedListIndex)
                    If lIdListChanIndex < saOdlistAlphas.Length Then
                        With tvSourceSelect.Nodes.Add(saOdlistAlphas(iaOdlistSortR(lIdListChanIndex)))
                            .Tag = gcNOTDEFINED
                            .ToolTipText = ""
                            lIDListChanCount = Odlist(lIdListChanIndex).iChanCount
                            For lListIndex = 0 To (lIDListChanCount - 1)
                                lChan = Odlist(lIdListChanIndex).chan(lListIndex)
                                If lChan >= sysinfo.iNumOuts Then
                                    RecordError("LoadTree", "Invalid Channel(" & (lChan + 1) & ") In Display List(" & lIdListChanIndex & ")", eLogMessageType.scINFO)
                                    iInvalidChanFlag = 1
                                Else
                                    lListChanIndex = iaOutptSortR(lChan)
                                    sListAlpha = saOutptAlphas(lListChanIndex)
                                    If sListAlpha.StartsWith("{") = False Then
                                        With .Nodes.Add(sListAlpha)
                                            .Tag = lChan
                                            .ToolTipText = "Click left mouse button to select"
                                            .ImageIndex = 0
                                            .SelectedImageIndex = 0
                                        End With
                                    End If
                                End If
                            Next
                        End With
                    End If
                Next
                With tvSourceSelect.Nodes.Add("  OFF  ")
                    .Tag = sysinfo.iNumOuts
                    .ToolTipText = "Click left mouse button to select"
                    .ImageIndex = 4
                    .SelectedImageIndex = 4
                End With

            ' Built the same way, using the opto display lists, opto alphas and iNumOptos.
            Case gcALPHAS_OPTO
                For lSortedListIndex = 0 To (lDisplayListCount - 1)
                    lIdListChanIndex = groups.group(lPanelUserGroupIndex).iaOptoList(lSortedListIndex)
                    If lIdListChanIndex < saOPdlistAlphas.Length Then
                        With tvSourceSelect.Nodes.Add(saOPdlistAlphas(iaOPdlistSortR(lIdListChanIndex)))
                            .Tag = gcNOTDEFINED
                            .ToolTipText = ""
                            lIDListChanCount = OPdlist(lIdListChanIndex).iChanCount
                            For lListIndex = 0 To (lIDListChanCount - 1)
                                lChan = OPdlist(lIdListChanIndex).chan(lListIndex)
                                If lChan >= sysinfo.iNumOptos Then
                                    RecordError("LoadTree", "Invalid Channel(" & (lChan + 1) & ") In Display List(" & lIdListChanIndex & ")", eLogMessageType.scINFO)
                                    iInvalidChanFlag = 1
                                Else
                                    lListChanIndex = iaOptoSortR(lChan)
                                    sListAlpha = saOptoAlphas(lListChanIndex)
                                    If sListAlpha.StartsWith("{") = False Then
                                        With .Nodes.Add(sListAlpha)
                                            .Tag = lChan
                                            .ToolTipText = "Click left mouse button to select"
                                            .ImageIndex = 0
                                            .SelectedImageIndex = 0
                                        End With
                                    End If
                                End If
                            Next
                        End With
                    End If
                Next
                With tvSourceSelect.Nodes.Add("  OFF  ")
                    .Tag = sysinfo.iNumOptos
                    .ToolTipText = "Click left mouse button to select"
                    .ImageIndex = 4
                    .SelectedImageIndex = 4
                End With
            ' Built the same way, using the relay lists; no OFF node is added for relays.
            Case gcALPHAS_RELAY
                For lSortedListIndex = 0 To (lDisplayListCount - 1)
                    lIdListChanIndex = groups.group(lPanelUserGroupIndex).iaRelayList(lSortedListIndex)
                    If lIdListChanIndex < saRdlistAlphas.Length Then
                        With tvSourceSelect.Nodes.Add(saRdlistAlphas(iaRdlistSortR(lIdListChanIndex)))
                            .Tag = gcNOTDEFINED
                            .ToolTipText = ""
                            lIDListChanCount = Rdlist(lIdListChanIndex).iChanCount
                            For lListIndex = 0 To (lIDListChanCount - 1)
                                lChan = Rdlist(lIdListChanIndex).chan(lListIndex)
                                If lChan >= sysinfo.iNumRelays Then
                                    RecordError("LoadTree", "Invalid Channel(" & (lChan + 1) & ") In Display List(" & lIdListChanIndex & ")", eLogMessageType.scINFO)
                                    iInvalidChanFlag = 1
                                Else
                                    lListChanIndex = iaRelaySortR(lChan)
                                    sListAlpha = saRelayAlphas(lListChanIndex)
                                    If sListAlpha.StartsWith("{") = False Then
                                        With .Nodes.Add(sListAlpha)
                                            .Tag = lChan
                                            .ToolTipText = "Click left mouse button to select"
                                            .ImageIndex = 0
                                            .SelectedImageIndex = 0
                                        End With
                                    End If
                                End If
                            Next
                        End With
                    End If
                Next
            Case Else
                Exit Sub
        End Select

        ' Preselects the panel's current choice: the preset for inputs and optos, and the
        ' controlled output or relay for outputs and relays.
        Select Case iCurrentLabelSelectionType
            Case gcALPHAS_INPT
                tvSourceSelect.SelectedNode = SourceExplorer_FindChanNode(tvSourceSelect, pnlinfo(iServicingPanelIndex).iPresetChan)
            Case gcALPHAS_OUTPT
                tvSourceSelect.SelectedNode = SourceExplorer_FindChanNode(tvSourceSelect, pnlinfo(iServicingPanelIndex).iOutpt)
            Case gcALPHAS_OPTO
                tvSourceSelect.SelectedNode = SourceExplorer_FindChanNode(tvSourceSelect, pnlinfo(iServicingPanelIndex).iPresetChan)
            Case gcALPHAS_RELAY
                tvSourceSelect.SelectedNode = SourceExplorer_FindChanNode(tvSourceSelect, pnlinfo(iServicingPanelIndex).iOutpt)
            Case Else
                tvSourceSelect.SelectedNode = SourceExplorer_FindChanNode(tvSourceSelect, gcNOTDEFINED)
        End Select

        tvSourceSelect.EndUpdate()

        ' Shown once, however many invalid channels were found.
        If iInvalidChanFlag = 1 Then
            sMessage = "Invalid channel numbers were detected in the display lists " & vbCrLf
            sMessage = sMessage & "used to create this channel selection window and those channels " & vbCrLf
            sMessage = sMessage & "are not displayed in the selection lists. This normally means " & vbCrLf
            sMessage = sMessage & "that the display lists were created while the system was sized " & vbCrLf
            sMessage = sMessage & "larger then it currently is. Please review the display lists in " & vbCrLf
            sMessage = sMessage & "the admin program and remove any invalid channels." & vbCrLf
            MsgBox(sMessage, vbExclamation, "Error Detected")
        End If

        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            sMessage = "Error # " & Str(Err.Number) & " was generated by " _
                       & Err.Source & vbCrLf & Err.Description
            RecordError("LoadTree", sMessage, scERROR)
        End If
        ' Lets drawing resume if an error happened after BeginUpdate.
        tvSourceSelect.EndUpdate()
    End Sub

    ''' <summary>
    ''' Searches the top-level nodes and their direct children for a Tag equal to iChan and returns
    ''' the first match. When iChan is gcNOTDEFINED or nothing matches, it falls back to the first
    ''' child of the first group that has one, and then to the first top-level node. On an empty
    ''' tree the index access throws, and Nothing is returned.
    ''' </summary>
    Private Function SourceExplorer_FindChanNode(ByVal aTreeView As TreeView, ByVal iChan As Integer) As TreeNode
        Dim NthNode As TreeNode
        Dim NthTopNode As TreeNode

        Try
            If iChan <> gcNOTDEFINED Then
                For Each NthTopNode In Me.tvSourceSelect.Nodes
                    ' Group nodes are tagged gcNOTDEFINED, which the outer test rules out, so at
                    ' this level only the OFF node can match.
                    If NthTopNode.Tag = iChan Then
                        Return NthTopNode
                    End If
                    For Each NthNode In NthTopNode.Nodes
                        If NthNode.Tag = iChan Then
                            Return NthNode
                        End If
                    Next NthNode
                Next NthTopNode
            End If

            ' Returns on the first child it meets, which selects the first listed channel.
            For Each NthTopNode In Me.tvSourceSelect.Nodes
                For Each NthNode In NthTopNode.Nodes
                    Return NthNode
                Next NthNode
            Next NthTopNode

            ' Reached only when no group has children, for example a tree that holds just the OFF
            ' node.
            NthNode = aTreeView.Nodes(0)
            Return NthNode
        Catch ex As Exception
            NthNode = Nothing
        End Try

        Return NthNode
    End Function

    Private Sub TagAllNodes(ByVal aTreeView As TreeView)
        Dim NthTopNode As TreeNode
        For Each NthTopNode In aTreeView.Nodes
            RecursiveNodeWalk(NthTopNode)
        Next
    End Sub

    Private Sub RecursiveNodeWalk(ByVal n As TreeNode)
        Dim n2 As TreeNode
        For Each n2 In n.Nodes
            RecursiveNodeWalk(n2)
        Next
    End Sub
End Class
