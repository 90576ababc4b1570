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
    Public iInpt As Integer = &H3FFF
    Public iOutpt As Integer = &H3FFF
    Public iDevID As Integer = &H3FFF
    Public iControlMode As Integer
    Public iPresetChan As Integer = &H3FFF
    Public iActiveChan As Integer = &H3FFF
    Public iLastSICOutChanSelected As Integer = &H3FFF
    Public iGainFaderMax As Integer = 1264
    Public iGainFaderMin As Integer
    Public iLocX As Integer
    Public iLocY As Integer
    Public iCtlXposOffset As Integer
    Public AssocBusOutpts() As Integer = {&H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, _
                                          &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF, &H3FFF}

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
    End Sub

    ''' <summary>
    ''' Shows outchan(iOutpt).cSilenceDetStatus as iDisplaySignalPresent asks.
    ''' </summary>
    Public Sub UpdateSignalPresentlabels()
    End Sub
End Class
