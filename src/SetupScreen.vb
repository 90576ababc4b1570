' Saves the panel settings shown on the setup form, either into an existing entry of pnlinfo or
' into a new panel built from a PanelCreateInfo value. The name, panel-count, channel and
' user-group inputs are all validated before anything is written. For an existing panel, selected
' fields are captured before they are overwritten. The configuration is written, and the captured
' values are compared with the new ones to choose between rebuilding every panel from the file and
' a lighter button refresh. For a new panel, the panel is created and iPanelIndex is advanced
' before its labels, buttons and active channel are refreshed. Both configuration files are then
' written and the panel list is reloaded. Any runtime error jumps to HandleError, which only logs
' the error.
Partial Public Class Setup
    Inherits System.Windows.Forms.Form

    Public Sub Setup_ExecSaveChanges()
        Dim newpanel As PanelCreateInfo
        Dim i As Integer
        Dim oldiPanelType As Integer
        Dim olditControlMode As Integer
        Dim oldbAllowSumming As Boolean
        Dim oldbAutoTake As Boolean
        Dim oldbPresetExchange As Boolean
        Dim oldiBtnTemplate As Integer
        Dim olditBtnCount As Integer
        Dim oldiMaxGain As Integer
        Dim oldiMinGain As Integer
        Dim oldbDispGain As Boolean
        Dim olditCurrentSignalPresent As Integer
        Dim oldbDispOptRelTest As Boolean
        Dim oldbDispPanelName As Boolean
        Dim oldbDispOutputControlled As Boolean
        Dim oldbDispAlphaSrcSel As Boolean
        Dim oldbDispBtnSymbols As Boolean
        Dim ChangeThatRequireOptionReset As Boolean
        Dim PnlNumToEdit As Integer
        Dim varPanelCount As Object
        Dim panelloop As Integer
        Dim ErrDescription As String

        ' Every runtime error in the body lands at HandleError, including an out-of-range index
        ' into iaInptSort, iaOutptSort, iaUgroupSort or caMINMAXGAIN_XREF. The jump skips the
        ' block at the end that re-enables the form's buttons, so a failed save leaves the form in
        ' its editing state, and any pnlinfo fields already assigned keep their new values.
        On Error GoTo HandleError

        ' The name is checked first, so an empty name returns before any panel data or UI state is
        ' touched.
        If tbPanelName.Text = "" Then
            MsgBox("Please Specify a Name For This Panel", MsgBoxStyle.Exclamation)
            Return
        End If

        ' And binds tighter than Or, so this reads as iPanelIndex > gcMAXPANELS Or
        ' (bCreatingNewPanel And iPanelIndex = gcMAXPANELS). With gcMAXPANELS at 10 and
        ' iPanelIndex at 10, an edit passes but a create is rejected. Both sides are evaluated
        ' because Or and And do not short-circuit, which is harmless here because neither side has
        ' side effects.
        If iPanelIndex > gcMAXPANELS Or bCreatingNewPanel = True And iPanelIndex = gcMAXPANELS Then
            ' This check logs through RecordError instead of showing a message box as the other
            ' checks do, so the user sees no prompt.
            RecordError("btnSaveChanges_Click", "Maximum Number Of Panels Already Created", scERROR)
            Return
        End If

        ' Channel validation is skipped entirely when panel type index 1 is selected. The panel
        ' type cases below also never read the channel combos for that type.
        If Not cbPanelType.SelectedIndex = 1 Then
            ' Only the combo that matches the chosen operating mode (0, 1 or 2) is range-checked.
            ' The other two combos are still read by the panel type cases below without this
            ' check.
            If cbPanelOpMode.SelectedIndex = 0 Then
                ' The accepted range is 0 through iaOutptSort.Length - 1. Index 0 stores 16383
                ' below, and any other index n reads iaOutptSort(n - 1).
                If cbCtlOutpt.SelectedIndex >= iaOutptSort.Length Then
                    MsgBox("Invalid Output Channel Selected", MsgBoxStyle.Exclamation)
                    Exit Sub
                ElseIf cbCtlOutpt.SelectedIndex < 0 Then
                    MsgBox("Invalid Output Channel Selected", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            ElseIf cbPanelOpMode.SelectedIndex = 1 Then
                ' The same range rule applies to the input combo against iaInptSort.Length.
                If cbCtlInpt.SelectedIndex >= iaInptSort.Length Then
                    MsgBox("Invalid Input Channel Selected", MsgBoxStyle.Exclamation)
                    Exit Sub
                ElseIf cbCtlInpt.SelectedIndex < 0 Then
                    MsgBox("Invalid Input Channel Selected", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            ElseIf cbPanelOpMode.SelectedIndex = 2 Then
                ' The device combo index is stored directly as iDevID (except index 0), so
                ' accepted values run from 0 to gcMAXDEVICEIDS - 1.
                If cbCtlDevID.SelectedIndex >= gcMAXDEVICEIDS Then
                    MsgBox("Invalid DeviceID Selected", MsgBoxStyle.Exclamation)
                    Exit Sub
                ElseIf cbCtlDevID.SelectedIndex < 0 Then
                    MsgBox("Invalid DeviceID Selected", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        End If

        ' The user group index is later used directly, with no offset, as an index into
        ' iaUgroupSort, so it must fall between 0 and groups.iCount - 1.
        If cbUserGroup.SelectedIndex >= groups.iCount Then
            MsgBox("Invalid User Group Selected", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf cbUserGroup.SelectedIndex < 0 Then
            MsgBox("Invalid User Group Selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If bCreatingNewPanel = False Then
            'Get the selected panel number 
            PnlNumToEdit = cbExistingPanels.SelectedIndex
            ' These values are snapshotted before any pnlinfo field is overwritten, so the
            ' comparison chain after FileIO_WritePanelConfig can tell what changed. A field that
            ' is not captured here cannot trigger a reset.
            oldiPanelType = pnlinfo(PnlNumToEdit).iPanelType
            olditControlMode = pnlinfo(PnlNumToEdit).iControlMode
            oldbAllowSumming = pnlinfo(PnlNumToEdit).bAllowSumming
            oldbAutoTake = pnlinfo(PnlNumToEdit).bAutoTake
            oldbPresetExchange = pnlinfo(PnlNumToEdit).bPresetExchange
            oldiBtnTemplate = pnlinfo(PnlNumToEdit).iBtnTemplate
            olditBtnCount = pnlinfo(PnlNumToEdit).iBtnCount
            oldiMaxGain = pnlinfo(PnlNumToEdit).iGainFaderMax
            oldiMinGain = pnlinfo(PnlNumToEdit).iGainFaderMin
            oldbDispGain = pnlinfo(PnlNumToEdit).bDisplayGainFader
            olditCurrentSignalPresent = pnlinfo(PnlNumToEdit).iDisplaySignalPresent
            oldbDispOptRelTest = pnlinfo(PnlNumToEdit).bDisplayOptRelTest
            oldbDispPanelName = pnlinfo(PnlNumToEdit).bDisplayPanelName
            oldbDispOutputControlled = pnlinfo(PnlNumToEdit).bDisplayOutputControlled
            oldbDispAlphaSrcSel = pnlinfo(PnlNumToEdit).bDisplayAlphaSrcSel
            oldbDispBtnSymbols = pnlinfo(PnlNumToEdit).bDisplayButtonSymbols
            ' The common fields are assigned first, for every panel type. The Select Case below
            ' then overrides some of them for particular types, so a checkbox value written here
            ' may not survive.
            pnlinfo(PnlNumToEdit).sPanelName = tbPanelName.Text
            ' The combo index is mapped through iaUgroupSort to get the stored group number. For
            ' example, index 2 stores iaUgroupSort(2).
            pnlinfo(PnlNumToEdit).iUserGroup = iaUgroupSort(cbUserGroup.SelectedIndex)
            pnlinfo(PnlNumToEdit).bAutoTake = chkboxAutoTake.Checked
            pnlinfo(PnlNumToEdit).iControlMode = cbPanelOpMode.SelectedIndex
            pnlinfo(PnlNumToEdit).bXpointGainReset = chkboxXptGainReset.Checked
            pnlinfo(PnlNumToEdit).iDisplaySignalPresent = cbSignalPresentOptions.SelectedIndex
            pnlinfo(PnlNumToEdit).bPresetExchange = chkboxEnablePresetExchange.Checked
            pnlinfo(PnlNumToEdit).bAllowSumming = chkboxEnableTakeSumOption.Checked
            pnlinfo(PnlNumToEdit).bDisplayPanelName = chkboxDispPanelName.Checked
            pnlinfo(PnlNumToEdit).bDisplayOutputControlled = chkboxDispChanControlled.Checked
            ' This is the default for every type. Cases 2 and 4 replace it with the checkbox
            ' value, and case 3 forces it to False.
            pnlinfo(PnlNumToEdit).bDisplayAlphaSrcSel = True
            pnlinfo(PnlNumToEdit).bDisplayButtonSymbols = chkboxEnableButtonSymbols.Checked
            pnlinfo(PnlNumToEdit).bTrackFaderPosition = chkBoxEnableFaderTracking.Checked
            pnlinfo(PnlNumToEdit).bDisplayGainFader = chkboxGainFaderVisible.Checked
            ' Both gain limits are looked up through caMINMAXGAIN_XREF by combo index, with no
            ' bounds fallback, unlike the new-panel branch.
            pnlinfo(PnlNumToEdit).iGainFaderMin = caMINMAXGAIN_XREF(cbMinGain.SelectedIndex)
            pnlinfo(PnlNumToEdit).iGainFaderMax = caMINMAXGAIN_XREF(cbMaxGain.SelectedIndex)
            ' The live gain fader control is given the new limits immediately, before any reset or
            ' refresh runs.
            pnlinfo(PnlNumToEdit).tbGainFader.Minimum = pnlinfo(PnlNumToEdit).iGainFaderMin
            pnlinfo(PnlNumToEdit).tbGainFader.Maximum = pnlinfo(PnlNumToEdit).iGainFaderMax
            ' The preset channel is cleared to 16383 on every save of an existing panel, whatever
            ' type is chosen.
            pnlinfo(PnlNumToEdit).iPresetChan = 16383
            ' The combo index maps to a type constant; the cases are listed out of numeric order,
            ' with 4 before 3. An index with no case, such as -1 or 6, falls through to Case Else
            ' and is saved as gcPNLTYPE_STDSOCALPHASEL.
            Select Case cbPanelType.SelectedIndex
                Case 0
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_STDSOCALPHASEL
                    pnlinfo(PnlNumToEdit).iBtnTemplate = 0
                    pnlinfo(PnlNumToEdit).iBtnCount = 0
                    pnlinfo(PnlNumToEdit).bAllowSumming = False
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = False
                    pnlinfo(PnlNumToEdit).bDisplayButtonSymbols = False
                    ' Index 0 stores 16383; any other index n reads the sorted table at n - 1. For
                    ' example, an input combo index of 3 stores iaInptSort(2).
                    If cbCtlInpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iInpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iOutpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iDevID = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iDevID = cbCtlDevID.SelectedIndex
                    End If
                ' This case does not assign iInpt, iOutpt or iDevID, so an edited panel keeps
                ' whatever channel values it already had.
                Case 1
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_STDXYALPHASEL
                    pnlinfo(PnlNumToEdit).iBtnTemplate = 0
                    pnlinfo(PnlNumToEdit).iBtnCount = 0
                    ' bAutoTake is forced off here even though it was copied from chkboxAutoTake
                    ' above.
                    pnlinfo(PnlNumToEdit).bAutoTake = False
                    pnlinfo(PnlNumToEdit).bAllowSumming = False
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = False
                    pnlinfo(PnlNumToEdit).bDisplayButtonSymbols = False

                Case 2
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_STDBUTTON
                    pnlinfo(PnlNumToEdit).iBtnTemplate = cbBtnTemplate.SelectedIndex
                    pnlinfo(PnlNumToEdit).iBtnCount = cbBtnCount.SelectedIndex
                    ' For button types, the alpha source selector visibility comes from its own
                    ' checkbox, overriding the True default set above.
                    pnlinfo(PnlNumToEdit).bDisplayAlphaSrcSel = chkboxAlphaChanSelectVisible.Checked
                    pnlinfo(PnlNumToEdit).bAllowSumming = chkboxEnableTakeSumOption.Checked
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iInpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iOutpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iDevID = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iDevID = cbCtlDevID.SelectedIndex
                    End If
                Case 4
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_VERTBUTTON
                    pnlinfo(PnlNumToEdit).iBtnTemplate = cbBtnTemplate.SelectedIndex
                    pnlinfo(PnlNumToEdit).iBtnCount = cbBtnCount.SelectedIndex
                    pnlinfo(PnlNumToEdit).bDisplayAlphaSrcSel = chkboxAlphaChanSelectVisible.Checked
                    pnlinfo(PnlNumToEdit).bAllowSumming = chkboxEnableTakeSumOption.Checked
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = False
                    ' This repeats the fader tracking assignment already made above, so the stored
                    ' value does not change.
                    pnlinfo(PnlNumToEdit).bTrackFaderPosition = chkBoxEnableFaderTracking.Checked
                    If cbCtlInpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iInpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iOutpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iDevID = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iDevID = cbCtlDevID.SelectedIndex
                    End If
                Case 3
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_BUTTONONLY
                    pnlinfo(PnlNumToEdit).iBtnTemplate = cbBtnTemplate.SelectedIndex
                    pnlinfo(PnlNumToEdit).iBtnCount = cbBtnCount.SelectedIndex
                    ' The button-only type never shows the alpha source selector, whatever the
                    ' checkbox says.
                    pnlinfo(PnlNumToEdit).bDisplayAlphaSrcSel = False
                    pnlinfo(PnlNumToEdit).bAllowSumming = chkboxEnableTakeSumOption.Checked
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iInpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iOutpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iDevID = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iDevID = cbCtlDevID.SelectedIndex
                    End If
                ' This type overrides several common fields set above: auto take, crosspoint gain
                ' reset, signal present display, preset exchange, summing and the gain fader. The
                ' matching checkboxes therefore have no effect here. Like case 1, it leaves the
                ' channel fields untouched.
                Case 5
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_STDOPTRELASSOC
                    pnlinfo(PnlNumToEdit).iBtnTemplate = 0
                    pnlinfo(PnlNumToEdit).iBtnCount = 0
                    pnlinfo(PnlNumToEdit).bAutoTake = False
                    pnlinfo(PnlNumToEdit).bXpointGainReset = False
                    pnlinfo(PnlNumToEdit).iDisplaySignalPresent = gcPANEL_SIGNALPRESENT_NO
                    pnlinfo(PnlNumToEdit).bPresetExchange = False
                    pnlinfo(PnlNumToEdit).bAllowSumming = False
                    pnlinfo(PnlNumToEdit).bDisplayGainFader = False
                    pnlinfo(PnlNumToEdit).bDisplayButtonSymbols = False
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = chkboxEnableOptoRelayTestBtns.Checked
                Case Else
                    pnlinfo(PnlNumToEdit).iPanelType = gcPNLTYPE_STDSOCALPHASEL
                    pnlinfo(PnlNumToEdit).iBtnTemplate = 0
                    pnlinfo(PnlNumToEdit).iBtnCount = 0
                    pnlinfo(PnlNumToEdit).bAllowSumming = False
                    ' Unlike case 0, the fallback case also hides the gain fader.
                    pnlinfo(PnlNumToEdit).bDisplayGainFader = False
                    pnlinfo(PnlNumToEdit).bDisplayOptRelTest = False
                    pnlinfo(PnlNumToEdit).bDisplayButtonSymbols = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iInpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iOutpt = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        pnlinfo(PnlNumToEdit).iDevID = 16383
                    Else
                        pnlinfo(PnlNumToEdit).iDevID = cbCtlDevID.SelectedIndex
                    End If
            End Select
            ' All sixteen pending entries are copied into the panel, so both AssocBusOutpts and
            ' iPendingSelectedList must hold indices 0 through 15.
            For i = 0 To 15
                pnlinfo(PnlNumToEdit).AssocBusOutpts(i) = iPendingSelectedList(i)
            Next
            ' The configuration is written before the comparison. That way, if a reset follows,
            ' FileIO_ReadPanelConfig rebuilds the panels from the values just saved.
            FileIO_WritePanelConfig()
            ChangeThatRequireOptionReset = False
            ' The ElseIf chain stops at the first field that differs, so its order decides the
            ' outcome. Every change that sets the reset flag comes ahead of the symbols and template
            ' changes, which only refresh buttons. Name, user group, channels, crosspoint gain reset
            ' and fader tracking are never compared, so changing only those never forces a reset.
            If Not oldiPanelType = pnlinfo(PnlNumToEdit).iPanelType Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbAllowSumming = pnlinfo(PnlNumToEdit).bAllowSumming Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbAutoTake = pnlinfo(PnlNumToEdit).bAutoTake Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbPresetExchange = pnlinfo(PnlNumToEdit).bPresetExchange Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbDispGain = pnlinfo(PnlNumToEdit).bDisplayGainFader Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbDispOptRelTest = pnlinfo(PnlNumToEdit).bDisplayOptRelTest Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbDispPanelName = pnlinfo(PnlNumToEdit).bDisplayPanelName Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbDispOutputControlled = pnlinfo(PnlNumToEdit).bDisplayOutputControlled Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbDispAlphaSrcSel = pnlinfo(PnlNumToEdit).bDisplayAlphaSrcSel Then
                ChangeThatRequireOptionReset = True
            ElseIf Not olditCurrentSignalPresent = pnlinfo(PnlNumToEdit).iDisplaySignalPresent Then
                ChangeThatRequireOptionReset = True
            ElseIf Not olditBtnCount = pnlinfo(PnlNumToEdit).iBtnCount Then
                ChangeThatRequireOptionReset = True
            ElseIf Not olditControlMode = pnlinfo(PnlNumToEdit).iControlMode Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldiMaxGain = pnlinfo(PnlNumToEdit).iGainFaderMax Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldiMinGain = pnlinfo(PnlNumToEdit).iGainFaderMin Then
                ChangeThatRequireOptionReset = True
            ElseIf Not oldbDispBtnSymbols = pnlinfo(PnlNumToEdit).bDisplayButtonSymbols Then
                ' A change to button symbols alone only refreshes tallies, and the later full
                ' refresh repeats this call.
                Buttons_UpdateButtonTally(16383, gcTALLY_UPDATE_ALL, 16383)
            ElseIf Not oldiBtnTemplate = pnlinfo(PnlNumToEdit).iBtnTemplate Then
                Buttons_UpdateButtonData(16383)
                Buttons_UpdateButtonTally(16383, gcTALLY_UPDATE_ALL, 16383)
            End If
            ' A reset removes every panel and reloads all of them from the configuration file, not
            ' just the edited one.
            If ChangeThatRequireOptionReset = True Then
                Panels_RemoveAll()
                FileIO_ReadPanelConfig()
            End If
            ' These refreshes run for every edit, whether or not a reset happened, and 16383 is
            ' passed in place of a single panel index.
            Buttons_UpdateButtonData(16383)
            Buttons_UpdateButtonTally(16383, gcTALLY_UPDATE_ALL, 16383)
            Panels_UpdateOptoAssoc(16383)
            ' The active channel is cleared before Panels_UpdateActiveChannel runs, so the panel
            ' does not keep the channel it had before the edit.
            pnlinfo(PnlNumToEdit).iActiveChan = 16383
            Panels_UpdateActiveChannel(16383, 16383, 16383, 7)
            ' Labels are refreshed for each of the four alpha kinds (input, output, opto and
            ' relay), across panels rather than for one panel.
            Panels_UpdatePanelAlphas(gcALPHAS_INPT)
            Panels_UpdatePanelAlphas(gcALPHAS_OUTPT)
            Panels_UpdatePanelAlphas(gcALPHAS_OPTO)
            Panels_UpdatePanelAlphas(gcALPHAS_RELAY)
            ' The gain refresh uses the panel's output after the edit, which case 1 and case 5
            ' leave as it was.
            Panels_UpdateGainValue(pnlinfo(PnlNumToEdit).iOutpt)
            Panels_UpdateSignalPresentStatus(16383)
            RecordSysLogItem("Setup_ExecSaveChanges", "Existing Panel had option changes saved", eLogMessageType.scINFO)
        Else
            ' The new panel takes slot iPanelIndex, which the check near the top has already kept
            ' within gcMAXPANELS.
            newpanel.iIndex = iPanelIndex
            newpanel.sPanelName = tbPanelName.Text
            newpanel.iUserGroup = iaUgroupSort(cbUserGroup.SelectedIndex)
            newpanel.iBtnTemplate = 0
            newpanel.iBtnCount = 0
            ' New panels are placed in a cascade from their slot number. Slot 2, for example,
            ' opens at (100, 200).
            newpanel.iLocX = iPanelIndex * 50
            newpanel.iLocY = iPanelIndex * 100
            newpanel.bPresetExchange = chkboxEnablePresetExchange.Checked
            newpanel.bDisplayAlphaSrcSel = True
            newpanel.bDisplayPanelName = chkboxDispPanelName.Checked
            newpanel.bDisplayOutputControlled = chkboxDispChanControlled.Checked
            newpanel.iDisplaySignalPresent = cbSignalPresentOptions.SelectedIndex
            newpanel.bDisplayButtonSymbols = chkboxEnableButtonSymbols.Checked
            newpanel.bXpointGainReset = chkboxXptGainReset.Checked
            newpanel.bTrackFader = chkBoxEnableFaderTracking.Checked
            ' All channel fields start at 16383. Only the cases that read the channel combos
            ' replace them, so types 1 and 5 are created with 16383 for input, output and device.
            newpanel.iActiveChan = 16383
            newpanel.iPresetChan = 16383
            newpanel.iInpt = 16383
            newpanel.iOutpt = 16383
            newpanel.iDevID = 16383
            newpanel.iControlMode = cbPanelOpMode.SelectedIndex
            ' The array is allocated with upper bound 15, giving the sixteen entries the copy loop
            ' fills.
            ReDim newpanel.AssocBusOutpts(15)
            For i = 0 To 15
                newpanel.AssocBusOutpts(i) = iPendingSelectedList(i)
            Next
            ' An index above gcMINGAIN_INDEX falls back to the constant gcMINGAIN instead of a
            ' table lookup.
            If cbMinGain.SelectedIndex <= gcMINGAIN_INDEX Then
                newpanel.iGainFaderMin = caMINMAXGAIN_XREF(cbMinGain.SelectedIndex)
            Else
                newpanel.iGainFaderMin = gcMINGAIN
            End If
            ' The maximum is bounded by gcMINGAIN_INDEX as well. Above it, the value comes from
            ' the table entry at gcMAXGAIN_INDEX.
            If cbMaxGain.SelectedIndex <= gcMINGAIN_INDEX Then
                newpanel.iGainFaderMax = caMINMAXGAIN_XREF(cbMaxGain.SelectedIndex)
            Else
                newpanel.iGainFaderMax = caMINMAXGAIN_XREF(gcMAXGAIN_INDEX)
            End If
            Select Case cbPanelType.SelectedIndex
                Case 0
                    newpanel.iPanelType = gcPNLTYPE_STDSOCALPHASEL
                    newpanel.bAutoTake = chkboxAutoTake.Checked
                    newpanel.bAllowSumming = False
                    newpanel.bDisplayGainFader = chkboxGainFaderVisible.Checked
                    newpanel.bDisplayOptRelTest = False
                    newpanel.bDisplayButtonSymbols = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        newpanel.iInpt = 16383
                    Else
                        newpanel.iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        newpanel.iOutpt = 16383
                    Else
                        newpanel.iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        newpanel.iDevID = 16383
                    Else
                        newpanel.iDevID = cbCtlDevID.SelectedIndex
                    End If
                ' Auto take is off for this type, and the channel combos are not read.
                Case 1
                    newpanel.iPanelType = gcPNLTYPE_STDXYALPHASEL
                    newpanel.bAutoTake = False
                    newpanel.bAllowSumming = False
                    newpanel.bDisplayGainFader = chkboxGainFaderVisible.Checked
                    newpanel.bDisplayOptRelTest = False
                    newpanel.bDisplayButtonSymbols = False
                Case 2
                    newpanel.iPanelType = gcPNLTYPE_STDBUTTON
                    newpanel.iBtnTemplate = cbBtnTemplate.SelectedIndex
                    newpanel.iBtnCount = cbBtnCount.SelectedIndex
                    newpanel.bAutoTake = chkboxAutoTake.Checked
                    newpanel.bAllowSumming = chkboxEnableTakeSumOption.Checked
                    newpanel.bDisplayAlphaSrcSel = chkboxAlphaChanSelectVisible.Checked
                    newpanel.bDisplayGainFader = chkboxGainFaderVisible.Checked
                    newpanel.bDisplayOptRelTest = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        newpanel.iInpt = 16383
                    Else
                        newpanel.iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        newpanel.iOutpt = 16383
                    Else
                        newpanel.iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        newpanel.iDevID = 16383
                    Else
                        newpanel.iDevID = cbCtlDevID.SelectedIndex
                    End If
                Case 4
                    newpanel.iPanelType = gcPNLTYPE_VERTBUTTON
                    newpanel.iBtnTemplate = cbBtnTemplate.SelectedIndex
                    newpanel.iBtnCount = cbBtnCount.SelectedIndex
                    newpanel.bAutoTake = chkboxAutoTake.Checked
                    newpanel.bAllowSumming = chkboxEnableTakeSumOption.Checked
                    newpanel.bDisplayAlphaSrcSel = chkboxAlphaChanSelectVisible.Checked
                    newpanel.bDisplayGainFader = chkboxGainFaderVisible.Checked
                    newpanel.bDisplayOptRelTest = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        newpanel.iInpt = 16383
                    Else
                        newpanel.iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        newpanel.iOutpt = 16383
                    Else
                        newpanel.iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        newpanel.iDevID = 16383
                    Else
                        newpanel.iDevID = cbCtlDevID.SelectedIndex
                    End If
                ' The button-only type gets no auto take, no alpha source selector and no gain
                ' fader.
                Case 3
                    newpanel.iPanelType = gcPNLTYPE_BUTTONONLY
                    newpanel.iBtnTemplate = cbBtnTemplate.SelectedIndex
                    newpanel.iBtnCount = cbBtnCount.SelectedIndex
                    newpanel.bAutoTake = False
                    newpanel.bAllowSumming = chkboxEnableTakeSumOption.Checked
                    newpanel.bDisplayAlphaSrcSel = False
                    newpanel.bDisplayGainFader = False
                    newpanel.bDisplayOptRelTest = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        newpanel.iInpt = 16383
                    Else
                        newpanel.iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        newpanel.iOutpt = 16383
                    Else
                        newpanel.iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        newpanel.iDevID = 16383
                    Else
                        newpanel.iDevID = cbCtlDevID.SelectedIndex
                    End If
                ' As in the edit branch, this type overrides the preset exchange, signal present
                ' and crosspoint gain reset values set above.
                Case 5
                    newpanel.iPanelType = gcPNLTYPE_STDOPTRELASSOC
                    newpanel.bAutoTake = False
                    newpanel.bXpointGainReset = False
                    newpanel.bAllowSumming = False
                    newpanel.bDisplayGainFader = False
                    newpanel.bXpointGainReset = False
                    newpanel.iDisplaySignalPresent = gcPANEL_SIGNALPRESENT_NO
                    newpanel.bPresetExchange = False
                    newpanel.bDisplayButtonSymbols = False
                    newpanel.bDisplayOptRelTest = chkboxEnableOptoRelayTestBtns.Checked
                Case Else
                    newpanel.iPanelType = gcPNLTYPE_STDSOCALPHASEL
                    newpanel.bAutoTake = chkboxAutoTake.Checked
                    newpanel.bAllowSumming = False
                    newpanel.bDisplayGainFader = False
                    newpanel.bDisplayOptRelTest = False
                    newpanel.bDisplayButtonSymbols = False
                    If cbCtlInpt.SelectedIndex = 0 Then
                        newpanel.iInpt = 16383
                    Else
                        newpanel.iInpt = iaInptSort(cbCtlInpt.SelectedIndex - 1)
                    End If
                    If cbCtlOutpt.SelectedIndex = 0 Then
                        newpanel.iOutpt = 16383
                    Else
                        newpanel.iOutpt = iaOutptSort(cbCtlOutpt.SelectedIndex - 1)
                    End If
                    If cbCtlDevID.SelectedIndex = 0 Then
                        newpanel.iDevID = 16383
                    Else
                        newpanel.iDevID = cbCtlDevID.SelectedIndex
                    End If
            End Select
            ' The panel is created before iPanelIndex is advanced. Every later access to
            ' pnlinfo(newpanel.iIndex) relies on the panel existing at that slot.
            Panels_CreatePanel(newpanel)
            ' Advancing the index makes the next create use the following slot, and it counts the
            ' new panel in the limit check at the top.
            iPanelIndex = iPanelIndex + 1
            Panels_SetInitialChans(newpanel.iIndex)
            Panels_UpdateOptoAssoc(16383)
            ' Unlike the edit branch, labels, button data and tallies are refreshed only for the
            ' new panel's index.
            pnlinfo(newpanel.iIndex).UpdateLabels(gcALPHAS_INPT)
            pnlinfo(newpanel.iIndex).UpdateLabels(gcALPHAS_OUTPT)
            pnlinfo(newpanel.iIndex).UpdateLabels(gcALPHAS_OPTO)
            pnlinfo(newpanel.iIndex).UpdateLabels(gcALPHAS_RELAY)
            Buttons_UpdateButtonData(newpanel.iIndex)
            Buttons_UpdateButtonTally(newpanel.iIndex, gcTALLY_UPDATE_ALL, 16383)
            Panels_UpdateSignalPresentStatus(16383)
            ' The initial active channel follows the control mode: device for mode 2, input for
            ' mode 1, output otherwise. Any other mode value, such as -1 from an empty combo, is
            ' rewritten to 0 and treated as output mode.
            If pnlinfo(newpanel.iIndex).iControlMode = 2 Then
                Panels_UpdateActiveChannel(16383, 16383, newpanel.iDevID, 4)
            ElseIf pnlinfo(newpanel.iIndex).iControlMode = 1 Then
                Panels_UpdateActiveChannel(newpanel.iInpt, 16383, 16383, 2)
            Else
                pnlinfo(newpanel.iIndex).iControlMode = 0
                Panels_UpdateActiveChannel(16383, newpanel.iOutpt, 16383, 1)
            End If
            ' Both the panel and program configurations are written, since iPanelIndex has
            ' changed.
            FileIO_WritePanelConfig()
            FileIO_WriteProgConfig()
            ' The existing-panel list is rebuilt from pnlinfo and the last entry is selected. The
            ' form therefore returns to editing the entry at index pnlinfo.Length - 1.
            cbExistingPanels.Items.Clear()
            ' varPanelCount is declared as Object, so the loop bound and the SelectedIndex
            ' assignment depend on late-bound conversion of the Length value.
            varPanelCount = pnlinfo.Length
            For panelloop = 0 To varPanelCount - 1
                cbExistingPanels.Items.Add(pnlinfo(panelloop).sPanelName)
            Next
            cbExistingPanels.SelectedIndex = varPanelCount - 1
            RecordSysLogItem("Setup_ExecSaveChanges", "New Panel was saved", eLogMessageType.scINFO)
        End If
        ' This runs only after a successful save. It leaves creation mode and disables the save
        ' and cancel buttons, and it re-enables navigation, panel list selection and tab access.
        bCreatingNewPanel = False
        btnSaveChanges.Enabled = False
        btnSaveAsChanges.Enabled = False
        btnCancelChanges.Enabled = False
        cbExistingPanels.Enabled = True
        btnCreateNewPanel.Enabled = True
        btnDeletePanel.Enabled = True
        OK_Button.Enabled = True
        Cancel_Button.Enabled = True
        bAllowAccessToAllTabs = True
        ' Exit Sub keeps a normal completion from falling into the error handler.
        Exit Sub

HandleError:
        ' This guard leaves immediately if the handler is reached with no error set.
        If Err.Number = 0 Then Exit Sub
        ' The message combines the error number, source and description, and it is recorded under
        ' this method's name.
        ErrDescription = "Error # " & Str(Err.Number) & " was generated by " _
        & Err.Source & vbCrLf & Err.Description
        RecordError("Setup_ExecSaveChanges", ErrDescription, scERROR)

    End Sub
End Class
