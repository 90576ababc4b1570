''' <summary>
''' One panel on the workbench: the settings it was built from (as PanelCreateInfo holds them) and the
''' controls its builder made. Every panel holds every control, hidden where its type does not show it.
''' </summary>
Public Class PanelInformation
    Public sPanelName As String
    Public iUserGroup As Integer
    Public iBtnTemplate As Integer
    Public iBtnCount As Integer
    Public iPanelType As Integer
    Public iDisplaySignalPresent As Integer
    Public bPanelActive As Byte
    Public bDisplayGainFader As Boolean
    Public bDisplayOptRelTest As Boolean
    Public bDisplayButtonSymbols As Boolean
    Public bDisplayAlphaSrcSel As Boolean
    Public bAutoTake As Boolean
    Public bPresetExchange As Boolean
    Public bXpointGainReset As Boolean
    Public bAllowSumming As Boolean
    Public bDisplayPanelName As Boolean
    Public bDisplayOutputControlled As Boolean
    Public bTrackFaderPosition As Boolean
    Public iInpt As Integer = gcNOTDEFINED
    Public iOutpt As Integer = gcNOTDEFINED
    Public iDevID As Integer = gcNOTDEFINED
    Public iControlMode As Integer
    Public iPresetChan As Integer = gcNOTDEFINED
    Public iActiveChan As Integer = gcNOTDEFINED
    Public iLastSICOutChanSelected As Integer = gcNOTDEFINED
    Public iGainFaderMax As Integer = gcMAXGAIN
    Public iGainFaderMin As Integer
    Public iLocX As Integer
    Public iLocY As Integer
    Public iCtlXposOffset As Integer
    Public AssocBusOutpts() As Integer = {gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, _
                                          gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED}

    ' The panel's controls
    Public pnlPanel As System.Windows.Forms.Panel
    Public tbGainFader As System.Windows.Forms.TrackBar
    Public lblGain As System.Windows.Forms.Label
    Public lblPresetChan As System.Windows.Forms.Label
    Public lblActiveChan As System.Windows.Forms.Label
    Public lblCurrentCtlChan As System.Windows.Forms.Label
    Public lblSignalPresent As System.Windows.Forms.Label
    Public btnGainSetToZero As System.Windows.Forms.Button
    Public btnOptoTest As System.Windows.Forms.Button
    Public btnRelayTest As System.Windows.Forms.Button
    Public rbSumBtn As System.Windows.Forms.RadioButton
    Public Buttons() As System.Windows.Forms.Button = {}

    ''' <summary>
    ''' Shows again the names that come from the alpha table iType (10 inputs, 20 outputs, 30 optos,
    ''' 40 relays) that has just changed.
    ''' </summary>
    Public Sub UpdateLabels(ByVal iType As Integer)
        Dim iCtlTable As Integer            'Table of the controlled channel (0 = device ID)
        Dim iChanTable As Integer           'Table of the preset and active channels
        Dim ctl As System.Windows.Forms.Control

        ' Runs for every panel in a loop whose errors stop at a MsgBox, so nothing may escape
        Try
            ' Which table each label comes from, by panel type and control mode
            If iPanelType = gcPNLTYPE_STDOPTRELASSOC Then
                iCtlTable = gcALPHAS_RELAY
                iChanTable = gcALPHAS_OPTO
            ElseIf iPanelType = gcPNLTYPE_STDXYALPHASEL Or iControlMode = gcPANEL_ASSOC_OUTPUT Then
                iCtlTable = gcALPHAS_OUTPT
                iChanTable = gcALPHAS_INPT
            ElseIf iControlMode = gcPANEL_ASSOC_INPUT Then
                iCtlTable = gcALPHAS_INPT
                iChanTable = gcALPHAS_OUTPT
            Else
                iCtlTable = 0
                iChanTable = gcALPHAS_INPT
            End If

            If iCtlTable = 0 Then
                If iDevID >= 0 And iDevID < gcMAXDEVICEIDS Then
                    SetLabelText(lblCurrentCtlChan, "ID[" & String.Format("{0:D4}", iDevID) & "]")
                Else
                    SetLabelText(lblCurrentCtlChan, "  None  ")
                End If
            ElseIf iType = iCtlTable Then
                SetLabelText(lblCurrentCtlChan, LookupAlpha(iType, IIf(iCtlTable = gcALPHAS_INPT, iInpt, iOutpt), False))
            End If

            If iType = iChanTable Then
                SetLabelText(lblPresetChan, LookupAlpha(iType, iPresetChan, False))
                ' Output mode shows the even member of a stereo-linked input pair, as Panels.vb does
                SetLabelText(lblActiveChan, LookupAlpha(iType, iActiveChan, iControlMode = gcPANEL_ASSOC_OUTPUT And iChanTable = gcALPHAS_INPT))
            End If

            If pnlPanel IsNot Nothing Then
                ctl = pnlPanel.Controls("lblPanelName")
                If ctl IsNot Nothing Then ctl.Text = sPanelName
            End If
        Catch ex As Exception
            RecordError("PanelInformation.UpdateLabels", ex.Message, eLogMessageType.scINFO)
        End Try
    End Sub

    ''' <summary>
    ''' Shows outchan(iOutpt).cSilenceDetStatus as iDisplaySignalPresent asks.
    ''' </summary>
    Public Sub UpdateSignalPresentlabels()
        Dim iStatus As Integer = &HFF       'No information unless the output has a status

        ' Runs on the general timer, so nothing may escape
        Try
            If lblSignalPresent Is Nothing Then Exit Sub

            ' Opto/relay panels hold a relay in iOutpt and show no signal status
            If iDisplaySignalPresent = gcPANEL_SIGNALPRESENT_NO Or iPanelType = gcPNLTYPE_STDOPTRELASSOC Then
                lblSignalPresent.Visible = False
                Exit Sub
            End If

            If outchan IsNot Nothing Then
                If iOutpt >= 0 And iOutpt < outchan.Length Then iStatus = outchan(iOutpt).cSilenceDetStatus
            End If

            ' The one place that maps the server's silence detect status to the label
            Select Case iStatus
                Case &HFF
                    'No information
                    lblSignalPresent.Text = "No Info"
                    lblSignalPresent.ForeColor = Color.Silver
                Case 0
                    'No silence detected
                    lblSignalPresent.Text = "Signal"
                    lblSignalPresent.ForeColor = Color.GreenYellow
                Case Else
                    'Silence detected; the flashing option follows the global flash colour
                    lblSignalPresent.Text = "No Signal"
                    If iDisplaySignalPresent = gcPANEL_SIGNALPRESENT_FLASH And iNoSignalLabelColor = gcNOSIGALCOLOR_GREY Then
                        lblSignalPresent.ForeColor = Color.Silver
                    Else
                        lblSignalPresent.ForeColor = Color.Red
                    End If
            End Select
            lblSignalPresent.Visible = True
        Catch ex As Exception
            RecordError("PanelInformation.UpdateSignalPresentlabels", ex.Message, eLogMessageType.scINFO)
        End Try
    End Sub

    ''' <summary>
    ''' Name of channel iChan in alpha table iTable, looked up as Panels.vb does: &amp;H3FFF and other
    ''' values past the last channel give the Off/None entry, a missing sort entry "No Label", a
    ''' table not yet received "NoSystem".
    ''' </summary>
    Private Function LookupAlpha(ByVal iTable As Integer, ByVal iChan As Integer, ByVal bSlinkPair As Boolean) As String
        Dim saAlphas() As String
        Dim iaSortR() As Integer
        Dim iNumChans As Integer
        Dim iSort As Integer

        Select Case iTable
            Case gcALPHAS_INPT
                saAlphas = saInptAlphas
                iaSortR = iaInptSortR
                iNumChans = sysinfo.iNumIns
            Case gcALPHAS_OUTPT
                saAlphas = saOutptAlphas
                iaSortR = iaOutptSortR
                iNumChans = sysinfo.iNumOuts
            Case gcALPHAS_OPTO
                saAlphas = saOptoAlphas
                iaSortR = iaOptoSortR
                iNumChans = sysinfo.iNumOptos
            Case Else
                saAlphas = saRelayAlphas
                iaSortR = iaRelaySortR
                iNumChans = sysinfo.iNumRelays
        End Select
        If saAlphas Is Nothing Or iaSortR Is Nothing Then Return "NoSystem"
        If saAlphas.Length = 0 Then Return "NoSystem"

        'Super Low Channel (0x3FFF)
        If iChan < 0 Or iChan > iNumChans Then iChan = iNumChans
        ' Relays have no Off/None entry
        If iTable = gcALPHAS_RELAY And iChan >= iNumChans Then Return "  None  "

        If bSlinkPair And iChan < iNumChans And inchan IsNot Nothing Then
            If iChan < inchan.Length Then
                If inchan(iChan).cSlink = 1 Then iChan = iChan And &HFFFE
            End If
        End If

        If iChan >= iaSortR.Length Then Return "No Label"
        iSort = iaSortR(iChan)
        If iSort < 0 Or iSort >= saAlphas.Length Then Return "No Label"
        Return saAlphas(iSort)
    End Function

    Private Sub SetLabelText(ByVal lbl As System.Windows.Forms.Label, ByVal sText As String)
        If lbl IsNot Nothing Then lbl.Text = sText
    End Sub
End Class
