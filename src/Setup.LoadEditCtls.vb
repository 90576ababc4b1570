' Fills the Setup form's panel-editing controls, either from the stored panel record picked in
' cbExistingPanels or with defaults for a new panel, chosen by cNewPanel. For a stored panel it
' first copies the record's 16 crosspoint entries into iPendingSelectedList. A Select Case on the
' panel type then sets each control's value and enabled state, and the input, output, device and
' user group combos are mapped through Gvars reverse-sort tables. Last, cbBtnCount's item list is
' rebuilt. Any runtime error jumps to ErrHandler, which logs through FileIO.RecordError. Option
' Strict Off lets Object variables such as index be used as array subscripts and compared
' numerically through late binding.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class Setup
	Inherits System.Windows.Forms.Form
	'===========================================================================================
	Private Sub Setup_LoadEditCtls(ByVal cNewPanel As Byte)
		
		' Any runtime error raised below, such as assigning a SelectedIndex outside a combo's item
		' range, goes to ErrHandler. Controls already set before the failure keep their new
		' values, and the rest are left as they were.
		On Error GoTo ErrHandler

        Dim j As Integer    'Iterator
		Dim k As Integer
		' iMax is reused. In the button cases it first holds the template count, and later it
		' holds the top value of the rebuilt button-count list.
		Dim iMax As Integer
		' Declared as Object, so it holds the boxed SelectedIndex and every Gvars.pnlinfo(index)
		' access below is late bound.
		Dim index As Object
		
		index = cbExistingPanels.SelectedIndex
		' An existing-panel request whose index is past the last stored record returns at once and
		' leaves every control untouched. For example, with 4 records an index of 4 returns here.
		If (cNewPanel = gcNO) And (index >= Gvars.pnlinfo.Length) Then
			Return
		End If
		Dim iSelectedButtonCount As Integer
		Dim iSelectedButtonTemplate As Integer
		Dim varUsrGrp, varIn, varOut, varDev As Object


		'Check whether or not the current selection points to an existing panel or
		'the new panel cell.
		If (cNewPanel = gcNO) Then
			'Copy the panel's crosspoint info into iPendingSelectedList so that
			'each time an existing panel is selected  you are prompted with the correct
			'list of selected channels.
			For j = 0 To 15
				' Only slots 0 to 15 are copied. The new-panel branch fills the same 16 slots with
				' a fixed value, so no entries from a previously viewed panel remain.
				iPendingSelectedList(j) = Gvars.pnlinfo(index).AssocBusOutpts(j)
			Next j
			'Update All Other Controls To Reflect The Panels Current Status
			Select Case Gvars.pnlinfo(index).iPanelType
				' Fader tracking is only for type 120, so these two types disable it as the others do.
				Case gcPNLTYPE_STDSOCALPHASEL 'Single Bus Output Panel
					' MaxLength only limits what the user types, so the stored name assigned on
					' the next line is not cut to 41 characters. The three button-based types use
					' 20 instead.
					tbPanelName.MaxLength = 41
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					' Each case selects a fixed position in cbPanelType: 0 to 5 in the order of
					' the cases. Case Else also shows position 0.
					cbPanelType.SelectedIndex = 0
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = True
					' The stored fader limits are turned into list positions by
					' UTIL_LookupMinMaxGainIndex, not used as indexes directly.
					cbMaxGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMax)
					cbMinGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMin)
					chkboxAutoTake.Checked = Gvars.pnlinfo(index).bAutoTake
					chkboxAutoTake.Enabled = True
					chkboxXptGainReset.Checked = Gvars.pnlinfo(index).bXpointGainReset
					chkboxXptGainReset.Enabled = True
					cbSignalPresentOptions.Enabled = True
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = Gvars.pnlinfo(index).bPresetExchange
					chkboxEnablePresetExchange.Enabled = True
					chkboxEnableTakeSumOption.Checked = Gvars.pnlinfo(index).bAllowSumming
					' The stored summing flag is shown but cannot be edited for this type, because
					' the checkbox is disabled.
					chkboxEnableTakeSumOption.Enabled = False
					chkboxAlphaChanSelectVisible.Checked = True
					chkboxAlphaChanSelectVisible.Enabled = False
					chkboxEnableButtonSymbols.Enabled = False
					chkboxEnableButtonSymbols.Checked = False
					cbBtnTemplate.SelectedIndex = 0
					cbBtnTemplate.Enabled = False
					cbBtnCount.SelectedIndex = 0
					cbBtnCount.Enabled = False
					cbUserGroup.Enabled = True
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					chkboxGainFaderVisible.Enabled = True
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					' The min and max gain combos can only be used while the gain fader is shown.
					' The same rule is repeated in most cases below.
					If chkboxGainFaderVisible.Checked = True Then
						cbMaxGain.Enabled = True
						cbMinGain.Enabled = True
					Else
						cbMaxGain.Enabled = False
						cbMinGain.Enabled = False
					End If
					chkboxEnableOptoRelayTestBtns.Checked = False
					chkboxEnableOptoRelayTestBtns.Enabled = False
					chkBoxEnableFaderTracking.Enabled = False
				' This type differs from the single bus type in three ways. Op mode and auto take
				' are disabled, and the output and device combos are reset to item 0. The mapping
				' block after the Select skips this type, so those resets stand.
				Case gcPNLTYPE_STDXYALPHASEL 'Dual Bus Output Panel
					tbPanelName.MaxLength = 41
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					cbPanelType.SelectedIndex = 1
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = False
					cbMaxGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMax)
					cbMinGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMin)
					chkboxAutoTake.Checked = Gvars.pnlinfo(index).bAutoTake
					chkboxAutoTake.Enabled = False
					chkboxXptGainReset.Checked = Gvars.pnlinfo(index).bXpointGainReset
					chkboxXptGainReset.Enabled = True
					cbSignalPresentOptions.Enabled = True
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = Gvars.pnlinfo(index).bPresetExchange
					chkboxEnablePresetExchange.Enabled = True
					chkboxEnableTakeSumOption.Checked = Gvars.pnlinfo(index).bAllowSumming
					chkboxEnableTakeSumOption.Enabled = False
					chkboxAlphaChanSelectVisible.Checked = True
					chkboxAlphaChanSelectVisible.Enabled = False
					chkboxEnableButtonSymbols.Enabled = False
					chkboxEnableButtonSymbols.Checked = False
					cbBtnTemplate.SelectedIndex = 0
					cbBtnTemplate.Enabled = False
					cbBtnCount.SelectedIndex = 0
					cbBtnCount.Enabled = False
					cbUserGroup.Enabled = True
					' The single bus case does not reset these two combos, so for that type they
					' are set later by the mapping block.
					cbCtlOutpt.Enabled = False
					cbCtlOutpt.SelectedIndex = 0
					cbCtlDevID.Enabled = False
					cbCtlDevID.SelectedIndex = 0
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					chkboxGainFaderVisible.Enabled = True
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					If chkboxGainFaderVisible.Checked = True Then
						cbMaxGain.Enabled = True
						cbMinGain.Enabled = True
					Else
						cbMaxGain.Enabled = False
						cbMinGain.Enabled = False
					End If
					chkboxEnableOptoRelayTestBtns.Checked = False
					chkboxEnableOptoRelayTestBtns.Enabled = False
					chkBoxEnableFaderTracking.Enabled = False
				' The three button-based types share the 20-character name limit. They also share
				' the display rule below and the template selection logic.
				Case gcPNLTYPE_STDBUTTON 'IFB Buttonpad Templated Panel
					tbPanelName.MaxLength = 20
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					cbPanelType.SelectedIndex = 2
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = True
					cbMaxGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMax)
					cbMinGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMin)
					chkboxAutoTake.Checked = Gvars.pnlinfo(index).bAutoTake
					chkboxAutoTake.Enabled = True
					chkboxXptGainReset.Checked = Gvars.pnlinfo(index).bXpointGainReset
					chkboxXptGainReset.Enabled = True
					cbSignalPresentOptions.Enabled = True
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = Gvars.pnlinfo(index).bPresetExchange
					chkboxEnablePresetExchange.Enabled = True
					chkboxEnableTakeSumOption.Checked = Gvars.pnlinfo(index).bAllowSumming
					chkboxEnableTakeSumOption.Enabled = True
					chkboxAlphaChanSelectVisible.Checked = Gvars.pnlinfo(index).bDisplayAlphaSrcSel
					chkboxAlphaChanSelectVisible.Enabled = True
					chkboxEnableButtonSymbols.Enabled = True
					chkboxEnableButtonSymbols.Checked = Gvars.pnlinfo(index).bDisplayButtonSymbols
					chkboxGainFaderVisible.Enabled = True
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					If (chkboxGainFaderVisible.Checked = True) Then
						cbMaxGain.Enabled = True
						cbMinGain.Enabled = True
					Else
						cbMaxGain.Enabled = False
						cbMinGain.Enabled = False
					End If
					chkboxEnableOptoRelayTestBtns.Checked = False
					chkboxEnableOptoRelayTestBtns.Enabled = False
					cbUserGroup.Enabled = True
					chkBoxEnableFaderTracking.Enabled = False
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					' The two display options are kept exclusive, and the controlled channel wins.
					' If both stored flags are True, the panel name box ends up unchecked.
					If (chkboxDispChanControlled.Checked = True) Then
						chkboxDispPanelName.Checked = False
					ElseIf (chkboxDispPanelName.Checked = True) Then 
						chkboxDispChanControlled.Checked = False
					End If
					iSelectedButtonCount = Gvars.pnlinfo(index).iBtnCount
					' The count is clamped to this type's maximum. The list it indexes here is
					' whatever cbBtnCount holds now, since the list is rebuilt after the Select.
					If iSelectedButtonCount > gcMAXBUTTONS Then iSelectedButtonCount = gcMAXBUTTONS
					cbBtnCount.SelectedIndex = iSelectedButtonCount
					cbBtnCount.Enabled = True
					' iMax here is the number of button template records in Gvars.bdata.
					iMax = Gvars.bdata.Length
					iSelectedButtonTemplate = Gvars.pnlinfo(index).iBtnTemplate
					' With no templates the combo is only disabled. With one template it is fixed
					' at item 1, that template. Otherwise the stored template is used unless it
					' exceeds the template count, in which case item 0 is selected.
					If (iMax <= 0) Then
						' With no templates, only Enabled is changed and the combo keeps its
						' previous selection.
						cbBtnTemplate.Enabled = False
					ElseIf (iMax = 1) Then
						cbBtnTemplate.SelectedIndex = 1
						cbBtnTemplate.Enabled = False
					Else
						' The test is <=, so a stored template equal to the count is accepted. For
						' example, with 3 templates a stored 3 selects item 3, while a stored 5
						' selects item 0.
						If (iSelectedButtonTemplate <= iMax) Then
							cbBtnTemplate.SelectedIndex = iSelectedButtonTemplate
						Else
							cbBtnTemplate.SelectedIndex = 0
						End If
						cbBtnTemplate.Enabled = True
					End If
				' The gain combos are first forced to item 0 and disabled. The gain fader check
				' further down can enable them again, still at item 0, because no stored gain is
				' loaded for this type.
				Case gcPNLTYPE_BUTTONONLY 'IFB Top Row Templated Panel
					tbPanelName.MaxLength = 20
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					cbPanelType.SelectedIndex = 3
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = True
					' Auto take, crosspoint gain reset and preset exchange are also forced off and
					' disabled for this type, whatever the record holds.
					cbMaxGain.SelectedIndex = 0
					cbMinGain.SelectedIndex = 0
					cbMaxGain.Enabled = False
					cbMinGain.Enabled = False
					chkboxAutoTake.Checked = False
					chkboxAutoTake.Enabled = False
					chkboxXptGainReset.Checked = False
					chkboxXptGainReset.Enabled = False
					cbSignalPresentOptions.Enabled = True
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = False
					chkboxEnablePresetExchange.Enabled = False
					chkboxEnableTakeSumOption.Checked = Gvars.pnlinfo(index).bAllowSumming
					chkboxEnableTakeSumOption.Enabled = True
					chkboxAlphaChanSelectVisible.Checked = False
					chkboxAlphaChanSelectVisible.Enabled = False
					chkboxEnableButtonSymbols.Enabled = True
					chkboxEnableButtonSymbols.Checked = Gvars.pnlinfo(index).bDisplayButtonSymbols
					chkboxGainFaderVisible.Enabled = True
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					If (chkboxGainFaderVisible.Checked = True) Then
						cbMaxGain.Enabled = True
						cbMinGain.Enabled = True
					Else
						cbMaxGain.Enabled = False
						cbMinGain.Enabled = False
					End If
					chkboxEnableOptoRelayTestBtns.Checked = False
					chkboxEnableOptoRelayTestBtns.Enabled = False
					cbUserGroup.Enabled = True
					chkBoxEnableFaderTracking.Enabled = False
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					If (chkboxDispChanControlled.Checked = True) Then
						chkboxDispPanelName.Checked = False
					ElseIf (chkboxDispPanelName.Checked = True) Then 
						chkboxDispChanControlled.Checked = False
					End If
					iSelectedButtonCount = Gvars.pnlinfo(index).iBtnCount
					' This clamp uses gcMAXBUTTONS_ONLY. The same constant later sizes this type's
					' rebuilt count list, so the clamped value stays in range there.
					If iSelectedButtonCount > gcMAXBUTTONS_ONLY Then iSelectedButtonCount = gcMAXBUTTONS_ONLY
					cbBtnCount.SelectedIndex = iSelectedButtonCount
					cbBtnCount.Enabled = True
					iMax = Gvars.bdata.Length
					iSelectedButtonTemplate = Gvars.pnlinfo(index).iBtnTemplate
					If (iMax <= 0) Then
						cbBtnTemplate.Enabled = False
					ElseIf (iMax = 1) Then
						cbBtnTemplate.SelectedIndex = 1
						cbBtnTemplate.Enabled = False
					Else
						If (iSelectedButtonTemplate <= iMax) Then
							cbBtnTemplate.SelectedIndex = iSelectedButtonTemplate
						Else
							cbBtnTemplate.SelectedIndex = 0
						End If
						cbBtnTemplate.Enabled = True
					End If
				Case gcPNLTYPE_VERTBUTTON 'IFB Button GPI Panel
					tbPanelName.MaxLength = 20
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					cbPanelType.SelectedIndex = 4
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = True
					cbMaxGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMax)
					cbMinGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMin)
					chkboxAutoTake.Checked = Gvars.pnlinfo(index).bAutoTake
					chkboxAutoTake.Enabled = True
					chkboxXptGainReset.Checked = Gvars.pnlinfo(index).bXpointGainReset
					chkboxXptGainReset.Enabled = True
					cbSignalPresentOptions.Enabled = True
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = Gvars.pnlinfo(index).bPresetExchange
					chkboxEnablePresetExchange.Enabled = True
					chkboxEnableTakeSumOption.Checked = Gvars.pnlinfo(index).bAllowSumming
					chkboxEnableTakeSumOption.Enabled = True
					chkboxAlphaChanSelectVisible.Checked = Gvars.pnlinfo(index).bDisplayAlphaSrcSel
					chkboxAlphaChanSelectVisible.Enabled = True
					chkboxEnableButtonSymbols.Enabled = True
					chkboxEnableButtonSymbols.Checked = Gvars.pnlinfo(index).bDisplayButtonSymbols
					chkboxGainFaderVisible.Enabled = True
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					If (chkboxGainFaderVisible.Checked = True) Then
						cbMaxGain.Enabled = True
						cbMinGain.Enabled = True
					Else
						cbMaxGain.Enabled = False
						cbMinGain.Enabled = False
					End If
					' This is the only case that loads the stored fader tracking flag and enables
					' its checkbox. Every other case only disables it, leaving its check state
					' unchanged.
					chkBoxEnableFaderTracking.Checked = Gvars.pnlinfo(index).bTrackFaderPosition
					chkBoxEnableFaderTracking.Enabled = True
					chkboxEnableOptoRelayTestBtns.Checked = False
					chkboxEnableOptoRelayTestBtns.Enabled = False
					cbUserGroup.Enabled = True
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					If (chkboxDispChanControlled.Checked = True) Then
						chkboxDispPanelName.Checked = False
					ElseIf (chkboxDispPanelName.Checked = True) Then 
						chkboxDispChanControlled.Checked = False
					End If
					iSelectedButtonCount = Gvars.pnlinfo(index).iBtnCount
					' This clamp uses gcMAXBUTTONS_VERT. The rebuilt list for this type later goes
					' up to gcMAXBUTTONS.
					If iSelectedButtonCount > gcMAXBUTTONS_VERT Then iSelectedButtonCount = gcMAXBUTTONS_VERT
					cbBtnCount.SelectedIndex = iSelectedButtonCount
					cbBtnCount.Enabled = True
					iMax = Gvars.bdata.Length
					iSelectedButtonTemplate = Gvars.pnlinfo(index).iBtnTemplate
					If (iMax <= 0) Then
						cbBtnTemplate.Enabled = False
					ElseIf (iMax = 1) Then
						cbBtnTemplate.SelectedIndex = 1
						cbBtnTemplate.Enabled = False
					Else
						If (iSelectedButtonTemplate <= iMax) Then
							cbBtnTemplate.SelectedIndex = iSelectedButtonTemplate
						Else
							cbBtnTemplate.SelectedIndex = 0
						End If
						cbBtnTemplate.Enabled = True
					End If
				' For this type, the opto relay test checkbox is the only option loaded and
				' enabled. Most other settings are shown from the record but disabled.
				Case gcPNLTYPE_STDOPTRELASSOC 'Opto Relay Test Panel
					tbPanelName.MaxLength = 41
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					cbPanelType.SelectedIndex = 5
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = False
					cbMaxGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMax)
					cbMinGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMin)
					cbMaxGain.Enabled = False
					cbMinGain.Enabled = False
					chkboxAutoTake.Checked = Gvars.pnlinfo(index).bAutoTake
					chkboxAutoTake.Enabled = False
					chkboxXptGainReset.Checked = Gvars.pnlinfo(index).bXpointGainReset
					chkboxXptGainReset.Enabled = False
					cbSignalPresentOptions.Enabled = False
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = Gvars.pnlinfo(index).bPresetExchange
					chkboxEnablePresetExchange.Enabled = False
					chkboxEnableTakeSumOption.Checked = Gvars.pnlinfo(index).bAllowSumming
					chkboxEnableTakeSumOption.Enabled = False
					chkboxAlphaChanSelectVisible.Checked = True
					chkboxAlphaChanSelectVisible.Enabled = False
					chkboxEnableButtonSymbols.Enabled = False
					chkboxEnableButtonSymbols.Checked = False
					cbBtnTemplate.SelectedIndex = 0
					cbBtnTemplate.Enabled = False
					cbBtnCount.SelectedIndex = 0
					cbBtnCount.Enabled = False
					cbUserGroup.Enabled = True
					cbCtlOutpt.Enabled = False
					cbCtlOutpt.SelectedIndex = 0
					cbCtlDevID.Enabled = False
					cbCtlDevID.SelectedIndex = 0
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					' The gain fader checkbox shows the stored flag but is disabled, and the gain
					' combos were already disabled above regardless of that flag.
					chkboxGainFaderVisible.Enabled = False
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					chkboxEnableOptoRelayTestBtns.Checked = Gvars.pnlinfo(index).bDisplayOptRelTest
					chkboxEnableOptoRelayTestBtns.Enabled = True
					chkBoxEnableFaderTracking.Enabled = False
				' An unrecognised type is shown as type item 0, with summing forced off and the
				' button template and count combos disabled at item 0.
				Case Else
					tbPanelName.MaxLength = 41
					tbPanelName.Text = Gvars.pnlinfo(index).sPanelName
					cbPanelType.SelectedIndex = 0
					cbPanelOpMode.SelectedIndex = Gvars.pnlinfo(index).iControlMode
					cbPanelOpMode.Enabled = True
					cbMaxGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMax)
					cbMinGain.SelectedIndex = UTIL_LookupMinMaxGainIndex(Gvars.pnlinfo(index).iGainFaderMin)
					chkboxAutoTake.Checked = Gvars.pnlinfo(index).bAutoTake
					chkboxAutoTake.Enabled = True
					chkboxXptGainReset.Checked = Gvars.pnlinfo(index).bXpointGainReset
					chkboxXptGainReset.Enabled = True
					cbSignalPresentOptions.Enabled = True
					cbSignalPresentOptions.SelectedIndex = Gvars.pnlinfo(index).iDisplaySignalPresent
					chkboxEnablePresetExchange.Checked = Gvars.pnlinfo(index).bPresetExchange
					chkboxEnablePresetExchange.Enabled = True
					chkboxEnableTakeSumOption.Checked = False
					chkboxEnableTakeSumOption.Enabled = False
					chkboxAlphaChanSelectVisible.Checked = True
					chkboxAlphaChanSelectVisible.Enabled = False
					chkboxEnableButtonSymbols.Enabled = False
					chkboxEnableButtonSymbols.Checked = False
					chkboxGainFaderVisible.Enabled = True
					chkboxGainFaderVisible.Checked = Gvars.pnlinfo(index).bDisplayGainFader
					If chkboxGainFaderVisible.Checked = True Then
						cbMaxGain.Enabled = True
						cbMinGain.Enabled = True
					Else
						cbMaxGain.Enabled = False
						cbMinGain.Enabled = False
					End If
					chkboxEnableOptoRelayTestBtns.Checked = False
					chkboxEnableOptoRelayTestBtns.Enabled = False
					cbBtnTemplate.SelectedIndex = 0
					cbBtnTemplate.Enabled = False
					cbBtnCount.SelectedIndex = 0
					cbBtnCount.Enabled = False
					cbUserGroup.Enabled = True
					chkboxDispPanelName.Checked = Gvars.pnlinfo(index).bDisplayPanelName
					chkboxDispChanControlled.Checked = Gvars.pnlinfo(index).bDisplayOutputControlled
					chkBoxEnableFaderTracking.Enabled = False
			End Select
			' The dual bus and opto relay types skip this block. Their output and device combos
			' were reset in their cases, but cbCtlInpt is not touched for them and keeps its
			' earlier selection.
			If (Not (Gvars.pnlinfo(index).iPanelType = gcPNLTYPE_STDXYALPHASEL) And Not (Gvars.pnlinfo(index).iPanelType = gcPNLTYPE_STDOPTRELASSOC)) Then
				varIn = Gvars.pnlinfo(index).iInpt
				' A valid input number is converted to its sorted position through iaInptSortR,
				' then shifted by one because the combo's sorted entries start at item 1. For
				' example, if iaInptSortR(7) is 2, input 7 selects item 3. An input number or
				' position that is out of range falls back to item 0.
				If (varIn < Gvars.sysinfo.iNumIns) Then
					k = Gvars.iaInptSortR(varIn) 'the sorted index coincides 1 to 1 with dropdown menus, i.e. no Null until sort < 0
					k = k + 1
					If (cbCtlInpt.Items.Count > k) Then
						cbCtlInpt.SelectedIndex = k
					Else
						cbCtlInpt.SelectedIndex = 0
					End If
				Else
					cbCtlInpt.SelectedIndex = 0
				End If
				varOut = Gvars.pnlinfo(index).iOutpt
				' Outputs follow the same rule as inputs, using iaOutptSortR and the same one-item
				' offset.
				If (varOut < Gvars.sysinfo.iNumOuts) Then
					k = Gvars.iaOutptSortR(varOut) 'the sorted index coincides 1 to 1 with dropdown menus, i.e. no Null until sort < 0
					k = k + 1
					If (cbCtlOutpt.Items.Count > k) Then
						cbCtlOutpt.SelectedIndex = k
					Else
						cbCtlOutpt.SelectedIndex = 0
					End If
				Else
					cbCtlOutpt.SelectedIndex = 0
				End If
				varDev = Gvars.pnlinfo(index).iDevID
				' The device id is used directly as the combo position, with no sort table and no
				' offset. An id above gcMAXDEVICEIDS or past the item count selects item 0.
				If (varDev <= gcMAXDEVICEIDS) Then 'valid id euro main = 256 euro night 8192
					If (cbCtlDevID.Items.Count > varDev) Then
						cbCtlDevID.SelectedIndex = varDev
					Else
						cbCtlDevID.SelectedIndex = 0
					End If
				Else
					cbCtlDevID.SelectedIndex = 0
				End If
			End If
			' User groups run for every panel type. They are mapped through iaUgroupSortR with no
			' +1 offset, and unlike the combos above there is no fallback. An out-of-range group
			' or position leaves cbUserGroup's current selection in place.
			varUsrGrp = Gvars.pnlinfo(index).iUserGroup
			If (varUsrGrp < Gvars.groups.iCount) Then
				j = Gvars.iaUgroupSortR(varUsrGrp)
                'in case if we need to roll back from the highest possible group available in the dropdown, use this
				If (cbUserGroup.Items.Count > j) Then cbUserGroup.SelectedIndex = j
			End If
			' The selection is saved before clearing because Items.Clear resets SelectedIndex to
			' -1. This runs for every type, including those whose count was set to item 0 above.
			iSelectedButtonCount = cbBtnCount.SelectedIndex
			cbBtnCount.Items.Clear()
			If Gvars.pnlinfo(index).iPanelType = gcPNLTYPE_BUTTONONLY Then
				iMax = gcMAXBUTTONS_ONLY
			Else
				iMax = gcMAXBUTTONS
			End If
			' Only type 110 gets the 32 list. Types 100 and 120 were clamped to their 16 above.
			If (iSelectedButtonCount > iMax) Then iSelectedButtonCount = 0
			' The list holds the strings "0" through iMax, so there are iMax+1 items and each
			' item's position equals the button count it shows.
			For j = 0 To iMax
				cbBtnCount.Items.Add(j.ToString)
			Next j
			cbBtnCount.SelectedIndex = iSelectedButtonCount
			' Returning here keeps execution from falling into ErrHandler. Err.Number would be 0
			' there in any case, so nothing would be logged.
			Return
		Else
			' For a new panel, every one of the 16 pending slots gets the same value, 16383.
			For j = 0 To 15
				iPendingSelectedList(j) = 16383
			Next j
			' A new panel always gets the gcMAXBUTTONS list, because its type starts at item 0
			' rather than the top-row type.
			cbBtnCount.Items.Clear()
			For j = 0 To gcMAXBUTTONS
				cbBtnCount.Items.Add(j.ToString)
			Next j
			' The gain combos are preset to their default positions but stay disabled, because the
			' gain fader starts unchecked.
			cbMaxGain.SelectedIndex = gcMAXGAIN_INDEX
			cbMinGain.SelectedIndex = gcMINGAIN_INDEX
			chkboxGainFaderVisible.Enabled = True
			chkboxGainFaderVisible.Checked = False
			cbMaxGain.Enabled = False
			cbMinGain.Enabled = False
			chkboxEnableOptoRelayTestBtns.Enabled = False
			chkboxEnableOptoRelayTestBtns.Checked = False
			chkboxEnableTakeSumOption.Checked = False
			chkboxEnableTakeSumOption.Enabled = False
			chkboxAlphaChanSelectVisible.Checked = True
			chkboxAlphaChanSelectVisible.Enabled = False
			chkboxEnableButtonSymbols.Enabled = False
			chkboxEnableButtonSymbols.Checked = False
			chkboxAutoTake.Enabled = True
			chkboxAutoTake.Checked = False
			chkboxXptGainReset.Enabled = True
			chkboxXptGainReset.Checked = False
			cbSignalPresentOptions.Enabled = True
			cbSignalPresentOptions.SelectedIndex = 0
			chkboxEnablePresetExchange.Enabled = True
			chkboxEnablePresetExchange.Checked = False
			cbBtnTemplate.Enabled = False
			cbBtnCount.Enabled = False
			cbUserGroup.Enabled = True
			chkBoxEnableFaderTracking.Enabled = False
			tbPanelName.MaxLength = 41
			' The default name uses the current record count. For example, with 4 stored panels
			' the text becomes "Panel(4)".
			k = Gvars.pnlinfo.Length
			tbPanelName.Text = "Panel(" & CStr(k) & ")"
			' Each combo is checked for items before item 0 is assigned. Assigning index 0 to an
			' empty ComboBox would raise an error and jump to ErrHandler, leaving later defaults
			' unset.
			If cbCtlOutpt.Items.Count > 0 Then
				cbCtlOutpt.SelectedIndex = 0
			End If
			If cbCtlInpt.Items.Count > 0 Then
				cbCtlInpt.SelectedIndex = 0
			End If
			If cbCtlDevID.Items.Count > 0 Then
				cbCtlDevID.SelectedIndex = 0
			End If
			If cbUserGroup.Items.Count > 0 Then
				cbUserGroup.SelectedIndex = 0
			End If
			If cbPanelType.Items.Count > 0 Then
				cbPanelType.SelectedIndex = 0
			End If
			If cbPanelType.Items.Count > 0 Then
				cbPanelOpMode.SelectedIndex = 0
			End If
			If cbBtnTemplate.Items.Count > 0 Then
				cbBtnTemplate.SelectedIndex = 0
			End If
			If cbBtnCount.Items.Count > 0 Then
				cbBtnCount.SelectedIndex = 0
			End If
			' The new-panel display defaults follow the same exclusivity as the stored panels,
			' with the controlled channel shown and the panel name not shown.
			chkboxDispPanelName.Checked = False
			chkboxDispChanControlled.Checked = True
			' Giving focus and selecting all the text lets the user type over the generated name
			' directly.
			tbPanelName.Focus()
			tbPanelName.SelectAll()
			Return
		End If
		
		
' This is reached only when an error is raised, since both branches above return first. The
' procedure then ends without retrying or restoring controls.
ErrHandler: 
		If Err.Number Then
			Dim sMsg As String
			' The logged message combines the error number, its source and its description on two
			' lines. It is recorded under this procedure's name at scERROR level.
			sMsg = "Error # " & Str(Err.Number) & " was generated by " _
						& Err.Source & ControlChars.CrLf & Err.Description
			Call FileIO.RecordError("Setup_LoadEditCtls", sMsg, scERROR)
		End If
		
	End Sub


	
End Class
