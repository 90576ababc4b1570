Partial Class Setup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents lblCurrentPnlCfgFile2 As System.Windows.Forms.Label
    Friend WithEvents chkboxEnablePresetExchange As System.Windows.Forms.CheckBox
    Friend WithEvents chkboxXptGainReset As System.Windows.Forms.CheckBox
    Friend WithEvents lblMinGain As System.Windows.Forms.Label
    Friend WithEvents lblMaxGain As System.Windows.Forms.Label
    Friend WithEvents cbMaxGain As System.Windows.Forms.ComboBox
    Friend WithEvents cbMinGain As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSrvConnectCtl_BK As System.Windows.Forms.Button
    Friend WithEvents lblServerIP_BK As System.Windows.Forms.Label
    Friend WithEvents tbServerPort_BK As System.Windows.Forms.TextBox
    Friend WithEvents lblServerPort_BK As System.Windows.Forms.Label
    Friend WithEvents tbServerIP_BK As System.Windows.Forms.TextBox
    Friend WithEvents chkboxAllowManualServerSwap As System.Windows.Forms.CheckBox
    Friend WithEvents tbNKLS_IPport_BK As System.Windows.Forms.TextBox
    Friend WithEvents lblIPport_BK As System.Windows.Forms.Label
    Friend WithEvents chkboxAllowWorkbenchColorChange As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents cbCtlDevID As System.Windows.Forms.ComboBox
    Friend WithEvents lblDevIDToControl As System.Windows.Forms.Label
    Friend WithEvents gbPanelEditPanelSettings As System.Windows.Forms.GroupBox
    Friend WithEvents cbCtlInpt As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputToControl As System.Windows.Forms.Label
    Friend WithEvents cbPanelOpMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbSignalPresentOptions As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignalPresentOptions As System.Windows.Forms.Label
    Friend WithEvents chkboxEnableButtonSymbols As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAssocBusSel As System.Windows.Forms.Button
    Friend WithEvents chkBoxEnableFaderTracking As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
#End Region

End Class
