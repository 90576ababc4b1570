' Handles the main form's per-panel buttons and faders and its menu commands. The take,
' relay-test, opto-test and two gain handlers all run the same guard first: system status must be
' 1, the panel count must be below gcMAXPANELS, and the panel index read from the sender's Tag
' must be below that count. Each then fills an XpointInformation, IOConfigurationInfo or
' GainChangeInformation record and passes it to a MsgTx_ routine. The gain handlers also copy the
' new value onto every other panel that shows the same output or its stereo partner, and they call
' CheckForStereoSources to decide whether a selection-dependent link counts as stereo. The menu
' handlers toggle check marks, close the socket, or load a new panel profile and then rebuild the
' panels in a fixed order.
Option Strict Off
Option Explicit On
Imports System.Runtime.CompilerServices
Imports SocketTools

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "UI Events"
    ''' <summary>
    ''' Acts on the panel whose index is in the button's Tag. An opto/relay association panel sends
    ''' a configuration record. Otherwise the panel's control mode chooses what happens: a SIC take
    ''' for input association, a crosspoint take for output association, or a device-ID source
    ''' select.
    ''' </summary>
    Public Sub btnTake_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles btnTake.Click

        Dim iPresetInpt As Integer
        Dim iOutpt As Integer
        Dim iPanelCount As Integer
        Dim iChanOrig As Integer
        Dim oMouseBtn As Object
        Dim NewTie As XpointInformation
        Dim iPnlIndex As Integer
        Dim iDeviceID As Integer
        Dim strMessage As String
        Dim NewConfig As IOConfigurationInfo

        NewConfig = New IOConfigurationInfo
        NewTie = New XpointInformation
        ' While the next cast runs, errors go to TakeExit. If e is not a MouseEventArgs, as
        ' happens for a PerformClick or keyboard activation, the cast throws and the sub exits
        ' without acting and without logging.
        On Error GoTo TakeExit
        oMouseBtn = CType(e, System.Windows.Forms.MouseEventArgs).Button
On Error GoTo ErrHandler


        ' No command is built until the system reports status 1.
        If sysinfo.iStatus <> 1 Then
            MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' A count equal to gcMAXPANELS is already rejected here. The gain loops further down clamp
        ' to gcMAXPANELS instead.
        iPanelCount = pnlinfo.Length
        If iPanelCount >= gcMAXPANELS Then
            RecordError("btnTake_Click", "Invalid Number Of Panels Defined(" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        ' The panel's index is stored in the Tag of each panel button.
        iPnlIndex = CType(CType(sender, System.Windows.Forms.Button).Tag, Integer)
        If iPnlIndex >= iPanelCount Then
            RecordError("btnTake_Click", "Invalid Panel Index Value(" & iPnlIndex & "/" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        ' For this panel type, the panel's output is the relay and the preset channel, if it is in
        ' range, is the opto. iCtlOptions is 2 when an opto is linked and 1 when it is not. The
        ' sub exits once the record is sent, so the control-mode branches below are never reached.
        If pnlinfo(iPnlIndex).iPanelType = gcPNLTYPE_STDOPTRELASSOC Then
            NewConfig.iAssocOutpt = pnlinfo(iPnlIndex).iOutpt
            If NewConfig.iAssocOutpt >= sysinfo.iNumRelays Then Exit Sub

            If pnlinfo(iPnlIndex).iPresetChan < sysinfo.iNumOptos Then
                NewConfig.iAssocIO = pnlinfo(iPnlIndex).iPresetChan
                NewConfig.iCtlOptions = 2   'Enable optoport
            Else
                NewConfig.iAssocIO = gcNOTDEFINED
                NewConfig.iCtlOptions = 1
            End If

            Call MsgTx_LoadOptoRelayConfig(NewConfig)
            Exit Sub
        End If

        If pnlinfo(iPnlIndex).iControlMode = gcPANEL_ASSOC_INPUT Then
            Call Util_ExecSICTake(iPnlIndex)
            Exit Sub

        ElseIf pnlinfo(iPnlIndex).iControlMode = gcPANEL_ASSOC_OUTPUT Then
            'Get intended settings/targets
            NewTie.iInpt = pnlinfo(iPnlIndex).iPresetChan
            ' An output outside the system's range sends nothing.
            NewTie.iOutpt = pnlinfo(iPnlIndex).iOutpt
            If NewTie.iOutpt >= sysinfo.iNumOuts Then Exit Sub

            ' Preset exchange happens after NewTie.iInpt has captured the old preset, so the take
            ' uses the old preset and the active channel becomes the next one. Example: preset 5
            ' and active 2 send input 5, and then preset becomes 2. iaInptSortR maps a channel to
            ' its index in saInptAlphas for the label.
            If pnlinfo(iPnlIndex).bPresetExchange Then
                iPresetInpt = iaInptSortR(pnlinfo(iPnlIndex).iActiveChan)
                If iPresetInpt < sysinfo.iNumIns Then
                    pnlinfo(iPnlIndex).lblPresetChan.Text = saInptAlphas(iPresetInpt)
                    pnlinfo(iPnlIndex).iPresetChan = pnlinfo(iPnlIndex).iActiveChan
                End If
            End If

            'Set command options
            If NewTie.iInpt < sysinfo.iNumIns Then
                ' Any preset outside the input range, gcNOTDEFINED included, turns the take into
                ' an off command for this output.
                NewTie.iOptions = gcLP_TAKE_ON
            Else
                NewTie.iOptions = gcLP_TAKE_OFF
            End If

            Call MsgTx_LoadXpointCmnd(NewTie)

            ' Raises the panel's gain-reset button Click after the crosspoint command has been
            ' queued, so the gain change always follows the take.
            If pnlinfo(iPnlIndex).bXpointGainReset Then
                pnlinfo(iPnlIndex).btnGainSetToZero.PerformClick()
            End If

        ElseIf pnlinfo(iPnlIndex).iControlMode = gcPANEL_ASSOC_DEVID Then
            iChanOrig = pnlinfo(iPnlIndex).iPresetChan
            iDeviceID = pnlinfo(iPnlIndex).iDevID
            ' A double punch is caught before the preset exchange, so a rejected take leaves both
            ' the preset and the active channel as they were. It is logged at info level, not as
            ' an error.
            If AssocBusChanSel.CheckDoublePunch(iPnlIndex, iChanOrig) Then
                iPresetInpt = iaInptSortR(iChanOrig)
                MsgBox("The selected source (" & saInptAlphas(iPresetInpt) & ") is already on a bus that this panel has been associated with. This selection will not be executed.", MsgBoxStyle.Exclamation)
                strMessage = "Doublepunch Error Pnl(" & iPnlIndex & ") Source(" & saInptAlphas(iPresetInpt) & ")"
                Call RecordError("btnTake_Click", strMessage, eLogMessageType.scINFO)
                Exit Sub
            End If

            If pnlinfo(iPnlIndex).bPresetExchange Then
                iPresetInpt = iaInptSortR(pnlinfo(iPnlIndex).iActiveChan)
                If iPresetInpt < sysinfo.iNumIns Then
                    pnlinfo(iPnlIndex).lblPresetChan.Text = saInptAlphas(iPresetInpt)
                    pnlinfo(iPnlIndex).iPresetChan = pnlinfo(iPnlIndex).iActiveChan
                End If
            End If

            ' Uses iChanOrig, the preset captured before the exchange. A source that is out of
            ' range or a device ID at or above gcMAXDEVICEIDS sends nothing.
            If iChanOrig < sysinfo.iNumIns And iDeviceID < gcMAXDEVICEIDS Then
                MsgTx_LoadDevIDSrcSelCmnd(iDeviceID, iChanOrig)
                ' The command has already been sent. If either version check returns 1, the local
                ' devid active source and the panel tally are left unchanged. Otherwise they are
                ' updated straight away.
                If UTIL_CheckVersionOk(3, 2, 2, 2, 0) = 1 Then Exit Sub
                If UTIL_CheckVersionOk(2, 6, 40, 0, 0) = 1 Then Exit Sub
                devid(iDeviceID).iActiveSrc = iChanOrig
                Call Buttons_UpdateButtonTally(iPnlIndex, gcTALLY_UPDATE_DEVIDSRCSEL, iDeviceID)
            End If
        Else
            ' Any other control mode does nothing.
            Exit Sub
        End If
' Reached by normal fall-through and by a failed mouse-event cast. Both leave without logging.
TakeExit:
        Exit Sub
ErrHandler:
        ' Logs the error number, source and description under this handler's name.
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("btnTake_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the relay wired to this panel's output. The current state comes from relaycfg, and
    ''' the opposite state is requested in a crosspoint command.
    ''' </summary>
    Public Sub btnRelayTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRelayTest.Click
        On Error GoTo ErrHandler
        Dim iRelayNum As Integer
        Dim iPanelIndex As Integer
        Dim iPanelCount As Integer
        Dim switch As XpointInformation
        Dim alert As String
        Dim strMessage As String

        If sysinfo.iStatus <> 1 Then
            MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Check number of defined panels before using
        iPanelCount = pnlinfo.Length
        If iPanelCount >= gcMAXPANELS Then
            Call RecordError("btnRelayTest_Click", "Invalid Number Of Panels Defined(" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        iPanelIndex = CType(CType(sender, System.Windows.Forms.Button).Tag, Integer)
        If iPanelIndex >= iPanelCount Then
            Call RecordError("btnRelayTest_Click", "Invalid Panel Index Value(" & iPanelIndex & "/" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        iRelayNum = pnlinfo(iPanelIndex).iOutpt
        ' gcMAXRELAYS bounds the relaycfg array; iNumRelays bounds what the system actually has.
        If iRelayNum >= gcMAXRELAYS Then Exit Sub
        If iRelayNum >= sysinfo.iNumRelays Then Exit Sub

        switch = New XpointInformation
        switch.iInpt = 0
        switch.iOutpt = iRelayNum
        ' relaycfg is not changed here. Two clicks before it is updated elsewhere therefore send
        ' the same command twice.
        If relaycfg(iRelayNum).cState = 1 Then
            switch.iOptions = gcLP_RELAY_OFF
        Else
            switch.iOptions = gcLP_RELAY_ON
        End If
        Call MsgTx_LoadXpointCmnd(switch)

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("btnRelayTest_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as the relay test, but the opto number comes from the panel's active channel
    ''' rather than its output, and it goes in iInpt with iOutpt set to 0.
    ''' </summary>
    Public Sub btnOptoTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptoTest.Click
        On Error GoTo ErrHandler
        Dim iOptoNum As Integer
        Dim iPanelIndex As Integer
        Dim iPanelCount As Integer
        Dim switch As XpointInformation
        Dim alert As String
        Dim strMessage As String

        If sysinfo.iStatus <> 1 Then
            MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Check number of defined panels before using
        iPanelCount = pnlinfo.Length
        If iPanelCount >= gcMAXPANELS Then
            Call RecordError("btnOptoTest_Click", "Invalid Number Of Panels Defined(" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        iPanelIndex = CType(CType(sender, System.Windows.Forms.Button).Tag, Integer)
        If iPanelIndex >= iPanelCount Then
            Call RecordError("btnOptoTest_Click", "Invalid Panel Index Value(" & iPanelIndex & "/" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        ' Bounded by both the optocfg array size (gcMAXOPTOS) and the system's opto count.
        iOptoNum = pnlinfo(iPanelIndex).iActiveChan
        If iOptoNum >= gcMAXOPTOS Then Exit Sub
        If iOptoNum >= sysinfo.iNumOptos Then Exit Sub

        switch = New XpointInformation
        switch.iInpt = iOptoNum
        switch.iOutpt = 0
        ' A state of 1 requests off, and any other state requests on.
        If optocfg(iOptoNum).cState = 1 Then
            switch.iOptions = gcLP_OPTO_OFF
        Else
            switch.iOptions = gcLP_OPTO_ON
        End If
        Call MsgTx_LoadXpointCmnd(switch)

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("btnOptoTest_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Sends the fader's raw value as the gain for this panel's output, and for the output's stereo
    ''' partner when one is linked. It then updates this panel's label and mirrors the value onto
    ''' every other panel showing a fader for either channel.
    ''' </summary>
    Public Sub tbGainFader_Scroll(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles tbGainFader.Scroll
        On Error GoTo ErrHandler
        Dim NewGain As GainChangeInformation
        Dim iPanelCount As Integer
        Dim iPanelIndex As Integer
        Dim iPnlLoopIndex As Integer
        Dim iChan1 As Integer
        Dim iChan2 As Integer
        Dim iGainVal As Integer
        Dim iSlink As Byte
        Dim iSlinkChan As Integer
        Dim fGainVal As Single
        Dim strGainVal As String
        Dim strTemp As String
        Dim strMessage As String

        If sysinfo.iStatus <> 1 Then
            MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Check number of defined panels before using
        iPanelCount = pnlinfo.Length
        If iPanelCount >= gcMAXPANELS Then
            Call RecordError("tbGainFader_Scroll", "Invalid Number Of Panels Defined(" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        ' The fader's Tag holds the panel index, the same convention the buttons use.
        iPanelIndex = CInt(CType(sender, System.Windows.Forms.TrackBar).Tag)
        If iPanelIndex >= iPanelCount Then
            Call RecordError("tbGainFader_Scroll", "Invalid Panel Index Value(" & iPanelIndex & "/" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        'Suggest gain setting to output channel, link mate(s) and all panels using it
        iChan1 = pnlinfo(iPanelIndex).iOutpt
        If iChan1 >= sysinfo.iNumOuts Then Exit Sub

        ' Option bits 2 and gain stage 15 are fixed. iChan2 is left undefined, so each command
        ' names a single channel.
        NewGain.cOptionBits = 2
        NewGain.cGainStage = 15
        NewGain.iChan1 = iChan1
        NewGain.iChan2 = gcNOTDEFINED
        NewGain.iGain = pnlinfo(iPanelIndex).tbGainFader.Value
        NewGain.cRate = gcGAIN_DFLTFADERATE

        Call MsgTx_LoadGainCmnd(NewGain)

        ' The partner is found by flipping the lowest bit, which pairs outputs 0/1, 2/3 and so on.
        ' Output 6 maps to 7, and 7 maps to 6. The same record is resent with only iChan1 changed,
        ' and the partner is remembered for the panel loop.
        If outchan(iChan1).cSlink = gcSLINK_STEREO Then
            NewGain.iChan1 = iChan1 Xor 1
            Call MsgTx_LoadGainCmnd(NewGain)
            iSlink = 1
            iSlinkChan = NewGain.iChan1
        ElseIf outchan(iChan1).cSlink = gcSLINK_SELDPNDNT Then
            ' A selection-dependent link is treated as stereo only while a stereo input is routed
            ' to this output.
            If CheckForStereoSources(iChan1) = 1 Then
                NewGain.iChan1 = iChan1 Xor 1
                Call MsgTx_LoadGainCmnd(NewGain)
                iSlink = 1
                iSlinkChan = NewGain.iChan1
            End If
        Else
            iSlink = 0
        End If

        iGainFaderUpdateDelay = 10
        ' Fader units are tenths of a dB relative to gcUNITYGAIN. Example: gcUNITYGAIN+35 gives
        ' 3.5 and shows "+3.5db"; gcUNITYGAIN-60 gives -6 and shows "-6db"; unity shows "0db" with
        ' no plus sign. Anything below -99.9 shows "Off".
        fGainVal = (pnlinfo(iPanelIndex).tbGainFader.Value - gcUNITYGAIN) / 10
        If fGainVal < -99.9 Then
            strTemp = "Off"
        ElseIf fGainVal > 0 Then
            strTemp = "+" & CStr(fGainVal) & "db"
        Else
            strTemp = CStr(fGainVal) & "db"
        End If
        strGainVal = strTemp
        pnlinfo(iPanelIndex).lblGain.Text = strGainVal
        ' The count is re-read and clamped for the loop. After the earlier guard it is already
        ' below gcMAXPANELS.
        iPanelCount = pnlinfo.Length
        If iPanelCount > gcMAXPANELS Then iPanelCount = gcMAXPANELS
        If iPanelCount <= 0 Then Exit Sub

        For iPnlLoopIndex = 0 To iPanelCount - 1
            'Skip the panel whose fader was moved
            If iPnlLoopIndex <> iPanelIndex Then
                If pnlinfo(iPnlLoopIndex).bDisplayGainFader Then
                    'See if this panel needs to updated
                    If pnlinfo(iPnlLoopIndex).iOutpt = iChan1 OrElse _
                        (iSlink = 1 AndAlso pnlinfo(iPnlLoopIndex).iOutpt = iSlinkChan) Then
                        ' Each panel's fader can have its own range, so the value is clamped to
                        ' that panel's limits. A clamped panel gets a red label, while its text
                        ' still shows the gain that was actually sent. An in-range panel takes the
                        ' form's lblGain colour.
                        iGainVal = pnlinfo(iPanelIndex).tbGainFader.Value
                        If iGainVal > pnlinfo(iPnlLoopIndex).tbGainFader.Maximum Then
                            ' Setting Value in code does not raise the TrackBar's Scroll event, so
                            ' mirroring does not call this handler again.
                            pnlinfo(iPnlLoopIndex).tbGainFader.Value = pnlinfo(iPnlLoopIndex).tbGainFader.Maximum
                            pnlinfo(iPnlLoopIndex).lblGain.ForeColor = System.Drawing.Color.Red
                        ElseIf iGainVal < pnlinfo(iPnlLoopIndex).tbGainFader.Minimum Then
                            pnlinfo(iPnlLoopIndex).tbGainFader.Value = pnlinfo(iPnlLoopIndex).tbGainFader.Minimum
                            pnlinfo(iPnlLoopIndex).lblGain.ForeColor = System.Drawing.Color.Red
                        Else
                            pnlinfo(iPnlLoopIndex).tbGainFader.Value = iGainVal
                            pnlinfo(iPnlLoopIndex).lblGain.ForeColor = lblGain.ForeColor
                        End If
                        pnlinfo(iPnlLoopIndex).lblGain.Text = strGainVal
                    End If
                End If
            End If
        Next iPnlLoopIndex

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("tbGainFader_Scroll", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Sends gcUNITYGAIN to this panel's output and any linked partner, using the same pairing
    ''' rules as the fader handler. It then sets this panel's fader to unity and copies both the
    ''' value and the label to the other panels showing either channel.
    ''' </summary>
    Public Sub btnGainSetToZero_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles btnGainSetToZero.Click
        On Error GoTo ErrHandler
        Dim NewGain As GainChangeInformation
        Dim iPanelCount As Integer
        Dim iPanelIndex As Integer
        Dim iChan1 As Integer
        Dim iChan2 As Integer
        Dim iSlink As Byte
        Dim iSlinkChan As Integer
        Dim fGainVal As Single
        Dim strGainVal As String
        Dim strTemp As String
        Dim iPnlLoopIndex As Integer
        Dim strMessage As String

        If sysinfo.iStatus <> 1 Then
            MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Check number of defined panels before using
        iPanelCount = pnlinfo.Length
        If iPanelCount >= gcMAXPANELS Then
            Call RecordError("btnGainSetToZero_Click", "Invalid Number Of Panels Defined(" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        iPanelIndex = CType(CType(sender, System.Windows.Forms.Button).Tag, Integer)
        If iPanelIndex >= iPanelCount Then
            Call RecordError("btnGainSetToZero_Click", "Invalid Panel Index Value(" & iPanelIndex & "/" & iPanelCount & ")", scERROR)
            Exit Sub
        End If

        'Suggest gain setting to output channel, link mate(s) and all panels using it
        iChan1 = pnlinfo(iPanelIndex).iOutpt
        If iChan1 >= sysinfo.iNumOuts Then Exit Sub

        NewGain.cOptionBits = 2
        NewGain.cGainStage = 15
        NewGain.iChan1 = iChan1
        NewGain.iChan2 = gcNOTDEFINED
        ' A fixed unity gain replaces the fader value used by the Scroll handler.
        NewGain.iGain = gcUNITYGAIN
        NewGain.cRate = gcGAIN_DFLTFADERATE

        Call MsgTx_LoadGainCmnd(NewGain)

        If outchan(iChan1).cSlink = gcSLINK_STEREO Then
            NewGain.iChan1 = iChan1 Xor 1
            Call MsgTx_LoadGainCmnd(NewGain)
            iSlink = 1
            iSlinkChan = NewGain.iChan1
        ElseIf outchan(iChan1).cSlink = gcSLINK_SELDPNDNT Then
            If CheckForStereoSources(iChan1) = 1 Then
                NewGain.iChan1 = iChan1 Xor 1
                Call MsgTx_LoadGainCmnd(NewGain)
                iSlink = 1
                iSlinkChan = NewGain.iChan1
            End If
        Else
            iSlink = 0
        End If

        ' The fader is set before the label is formatted, so the computed gain is 0 and the label
        ' reads "0db".
        pnlinfo(iPanelIndex).tbGainFader.Value = gcUNITYGAIN
        iGainFaderUpdateDelay = 10
        fGainVal = (pnlinfo(iPanelIndex).tbGainFader.Value - gcUNITYGAIN) / 10
        If fGainVal < -99.9 Then
            strTemp = "Off"
        ElseIf fGainVal > 0 Then
            strTemp = "+" & CStr(fGainVal) & "db"
        Else
            strTemp = CStr(fGainVal) & "db"
        End If
        strGainVal = strTemp
        pnlinfo(iPanelIndex).lblGain.Text = strGainVal

        iPanelCount = pnlinfo.Length
        If iPanelCount > gcMAXPANELS Then iPanelCount = gcMAXPANELS
        If iPanelCount <= 0 Then Exit Sub

        For iPnlLoopIndex = 0 To iPanelCount - 1
            'Skip the panel whose button was clicked
            If iPnlLoopIndex <> iPanelIndex Then
                'See If this panel needs to updated
                If pnlinfo(iPnlLoopIndex).iOutpt = iChan1 OrElse _
                    (iSlink = 1 AndAlso pnlinfo(iPnlLoopIndex).iOutpt = iSlinkChan) Then
                    ' Unlike the Scroll handler, this loop does not clamp to each panel's range
                    ' and does not change label colour.
                    If pnlinfo(iPnlLoopIndex).bDisplayGainFader Then
                        pnlinfo(iPnlLoopIndex).tbGainFader.Value = pnlinfo(iPanelIndex).tbGainFader.Value
                        pnlinfo(iPnlLoopIndex).lblGain.Text = strGainVal
                    End If
                End If
            End If
        Next iPnlLoopIndex

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("btnGainSetToZero_Click", strMessage, scERROR)
        End If
    End Sub
#End Region

#Region "Local Functions"
    ''' <summary>
    ''' Returns 1 if any source routed to the output is a stereo-linked input. It returns 0 for an
    ''' out-of-range output, an output with no sources, or a list with no stereo input. Source
    ''' entries at or beyond the input count are skipped.
    ''' </summary>
    Public Function CheckForStereoSources(ByVal iOutpt As Integer) As Integer
        On Error GoTo ErrHandler
        Dim iSrcIndex As Integer
        Dim iSrc As Integer
        Dim iSrcCount As Integer
        Dim strMessage As String

        If iOutpt >= sysinfo.iNumOuts Then Return 0

        ' xmap.out holds, per output, a count and a list of the channels routed to it. Only the
        ' first iSrcCount entries are read.
        iSrcCount = xmap.out(iOutpt).iSrcCount
        If iSrcCount = 0 Then Return 0

        For iSrcIndex = 0 To iSrcCount - 1
            iSrc = xmap.out(iOutpt).chan(iSrcIndex)
            If iSrc < sysinfo.iNumIns Then
                If inchan(iSrc).cSlink = gcSLINK_STEREO Then Return 1
            End If
        Next iSrcIndex

        Return 0

' After logging, the function falls out without a Return, so the caller gets the Integer default
' of 0.
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("CheckForStereoSources", strMessage, scERROR)
        End If
    End Function
#End Region


    ''' <summary>
    ''' Shows the login form modally and disposes it once it closes. With the default form instance,
    ''' the next use creates a new form.
    ''' </summary>
    Private Sub SetupOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupOptionsToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim strMessage As String

        'Show the login form
        LoginForm1.ShowDialog()
        LoginForm1.Dispose()
        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("SetupOptionsToolStripMenuItem_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Flips the menu check mark, then recolours every panel's "lblMove" label: goldenrod when
    ''' moving is allowed and steel blue when it is not.
    ''' </summary>
    Private Sub AllowPanelMoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowPanelMoveToolStripMenuItem.Click
        Dim myControl As System.Windows.Forms.Control
        Dim iPnlIterator As Integer
        Dim iPanelCount As Integer
        Dim strMessage As String
        Dim moveColor As System.Drawing.Color
        moveColor = System.Drawing.Color.Goldenrod

        On Error GoTo ErrHandler

        If AllowPanelMoveToolStripMenuItem.Checked = False Then
            AllowPanelMoveToolStripMenuItem.Checked = True
            moveColor = System.Drawing.Color.Goldenrod
            Call RecordSysLogItem("AllowPanelMoveToolStripMenuItem_Click", "Enable Panel Move option was selected", eLogMessageType.scINFO)
        Else
            AllowPanelMoveToolStripMenuItem.Checked = False
            moveColor = System.Drawing.Color.SteelBlue
            Call RecordSysLogItem("AllowPanelMoveToolStripMenuItem_Click", "Disnable Panel Move option was selected", eLogMessageType.scINFO)
        End If

        iPanelCount = pnlinfo.Length
        ' Here only a count above gcMAXPANELS stops the sub, after the check mark has already
        ' changed, so no labels are recoloured.
        If iPanelCount > gcMAXPANELS Then Exit Sub

        For iPnlIterator = 0 To iPanelCount - 1
            ' Only direct children of each panel's pnlPanel are searched, matched by type and by
            ' the exact name "lblMove".
            For Each myControl In pnlinfo(iPnlIterator).pnlPanel.Controls
                If TypeOf (myControl) Is System.Windows.Forms.Label Then
                    If myControl.Name = "lblMove" Then myControl.ForeColor = moveColor
                End If
            Next
        Next iPnlIterator

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("AllowPanelMoveToolStripMenuItem_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Disconnects the socket, if it is connected, before the form closes.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim strMessage As String

        If sockClient.IsConnected Then
            sockClient.Disconnect()
        End If
        Me.Close()

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("ExitToolStripMenuItem_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Only the check mark and the log entry change here. Code that reads the check state decides
    ''' how panels behave.
    ''' </summary>
    Private Sub PreventPanelOverlapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreventPanelOverlapToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim strMessage As String

        If PreventPanelOverlapToolStripMenuItem.Checked = False Then
            PreventPanelOverlapToolStripMenuItem.Checked = True
            Call RecordSysLogItem("PreventPanelOverlapToolStripMenuItem_Click", "Prevent panel overlap option was selected", eLogMessageType.scINFO)
        Else
            PreventPanelOverlapToolStripMenuItem.Checked = False
            Call RecordSysLogItem("PreventPanelOverlapToolStripMenuItem_Click", "Allow panel overlap option was selected", eLogMessageType.scINFO)
        End If


        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("PreventPanelOverlapToolStripMenuItem_Click", strMessage, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick another panel profile, records it as the default, and rebuilds all panels
    ''' from it.
    ''' </summary>
    Private Sub LoadProfileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadProfileToolStripMenuItem.Click
        Dim ofdTemp As New OpenFileDialog
        Dim strPathFile As String = ""
        Dim strMessage As String

        On Error GoTo ErrHandler

        ' The dialog opens in the folder that holds the current panel configuration file.
        ofdTemp.InitialDirectory = IO.Path.GetDirectoryName(IO.Path.GetFullPath(sysinfo.strPanelCfgFile))
        ofdTemp.Filter = "saspcx (*.saspcx)|*.saspcx"
        ofdTemp.FilterIndex = 1
        ofdTemp.RestoreDirectory = True

        If ofdTemp.ShowDialog() = DialogResult.OK Then
            strPathFile = ofdTemp.FileName
            ' The dialog is disposed on both branches before any further work.
            ofdTemp.Dispose()

            'Prevent possible attempted reselection of the open file
            If strPathFile = IO.Path.GetFullPath(sysinfo.strPanelCfgFile) Then Exit Sub

        Else
            ofdTemp.Dispose()
            Exit Sub
        End If

        'See If the user selected an invalid file
        If FileIO.GetFileType(strPathFile) <> "Panel Config" Then
            MsgBox("Selected File Is Not A Panel Configuration File And Will Not Be Opened", MsgBoxStyle.Exclamation, "Incorrect Filetype Detected")
            Exit Sub

        Else
            'Set The Next Config File to be loaded By Next Archive Retrieval Trigger By Sys
            sysinfo.strPanelCfgPathFile = strPathFile
            ' The path and the parsed file name are stored before the program config is written,
            ' so the new profile becomes the default at startup. Existing panels are then removed
            ' before the new file is read, which keeps the old and new panel sets from coexisting.
            sysinfo.strPanelCfgFile = Util.Util_ParseFilename(sysinfo.strPanelCfgPathFile)

            'Update The Program Config File to contain new Default Config File On initialization
            FileIO_WriteProgConfig()

            'Terminate Active Panels
            Panels_RemoveAll()

            'Then Read The Panel Config File To Activate Panels
            FileIO_ReadPanelConfig()

            'Reset The Source Object.
            iActiveSrcIndex = 0

            'Reset all panel displayed items to make sure they are initialized properly
            Call Panels_SetInitialChans(gcNOTDEFINED)
            ' Each refresh runs after the panels have been re-read and is passed gcNOTDEFINED
            ' rather than a specific index. Input, output, opto and relay alphas are refreshed
            ' first, then the active channels, opto associations, button data, tallies and
            ' signal-present status.
            Call Panels_UpdatePanelAlphas(gcALPHAS_INPT)
            Call Panels_UpdatePanelAlphas(gcALPHAS_OUTPT)
            Call Panels_UpdatePanelAlphas(gcALPHAS_OPTO)
            Call Panels_UpdatePanelAlphas(gcALPHAS_RELAY)
            Call Panels_UpdateActiveChannel(gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, 7)
            Call Panels_UpdateOptoAssoc(gcNOTDEFINED)
            Call Buttons_UpdateButtonData(gcNOTDEFINED)
            Call Buttons_UpdateButtonTally(gcNOTDEFINED, gcTALLY_UPDATE_ALL, gcNOTDEFINED)
            Call Panels_UpdateSignalPresentStatus(gcNOTDEFINED)

            ' The log entry uses the parsed file name, not the full path.
            Call RecordSysLogItem("LoadProfileToolStripMenuItem_Click", "New panel configuration '" & sysinfo.strPanelCfgFile & " was loaded", eLogMessageType.scINFO)
        End If

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("LoadProfileToolStripMenuItem_Click", strMessage, scERROR)
        End If
    End Sub

    Private Sub ConnectPrimarySrvToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectPrimarySrvToolStripMenuItem.Click
        Dim strMessage As String

        On Error GoTo ErrHandler

        ' The backup-server flag is cleared before either socket call.
        sysinfo.bUsingBackupServer = False
        ' The menu item's Tag holds the connection state. A Tag of 0 calls
        ' Socket_Disconnect(True), which is logged as an open request. Any other value calls
        ' Socket_Disconnect(False), which is logged as a close request.
        If ConnectPrimarySrvToolStripMenuItem.Tag = CByte(0) Then
            Call Socket_Disconnect(True)
            Call RecordSysLogItem("ConnectPrimarySrvToolStripMenuItem_Click", "IP Connection Open Request Was Serviced", eLogMessageType.scINFO)

        Else
            Call Socket_Disconnect(False)
            Call RecordSysLogItem("ConnectPrimarySrvToolStripMenuItem_Click", "IP Connection Close Request Was Serviced", eLogMessageType.scINFO)
        End If

        Exit Sub
ErrHandler:
        If Err.Number <> 0 Then
            strMessage = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            Call RecordError("ConnectPrimarySrvToolStripMenuItem_Click", strMessage, scERROR)
        End If
    End Sub

End Class
