<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tmrRecvDecode As System.Windows.Forms.Timer
    Friend WithEvents tmrGeneral As System.Windows.Forms.Timer
    Friend WithEvents pnlMainContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlRootPanel As System.Windows.Forms.Panel
    Friend WithEvents lblMove As System.Windows.Forms.Label
    Friend WithEvents btnPreset As System.Windows.Forms.Button
    Friend WithEvents lblActiveChannel As System.Windows.Forms.Label
    Friend WithEvents lblPresetChannel As System.Windows.Forms.Label
    Friend WithEvents btnTake As System.Windows.Forms.Button
    Friend WithEvents lblPanelName As System.Windows.Forms.Label
    Friend WithEvents tbGainFader As System.Windows.Forms.TrackBar
    Friend WithEvents lblActiveChanDivLine As System.Windows.Forms.Label
    Friend WithEvents lblActChanID As System.Windows.Forms.Label
    Friend WithEvents lblGain As System.Windows.Forms.Label
    Friend WithEvents lblXYCurrentCtlChanIDDivLine As System.Windows.Forms.Label
    Friend WithEvents btnOptoTest As System.Windows.Forms.Button
    Friend WithEvents lblXYActiveChanDivLine As System.Windows.Forms.Label
    Friend WithEvents btnOutptSel As System.Windows.Forms.Button
    Friend WithEvents lblXYCurrentOutptID As System.Windows.Forms.Label
    Friend WithEvents lblXYCurrentOutpt As System.Windows.Forms.Label
    Friend WithEvents lblXYActiveSource As System.Windows.Forms.Label
    Friend WithEvents tbXYGainFader As System.Windows.Forms.TrackBar
    Friend WithEvents lblPanelNameID As System.Windows.Forms.Label
    Friend WithEvents lblPanelNameDivLine As System.Windows.Forms.Label
    Friend WithEvents lblPresetChanID As System.Windows.Forms.Label
    Friend WithEvents lblPresetChanDivLine As System.Windows.Forms.Label
    Friend WithEvents lblCurrentCtlChanIDDivLine As System.Windows.Forms.Label
    Friend WithEvents lblCurrentCtlChanID As System.Windows.Forms.Label
    Friend WithEvents lblCurrentControlChan As System.Windows.Forms.Label
    Friend WithEvents btnGainSetToZero As System.Windows.Forms.Button
    Friend WithEvents pnlXYRootPanel As System.Windows.Forms.Panel
    Friend WithEvents btnXYGainSetToZero As System.Windows.Forms.Button
    Friend WithEvents lblXYMove As System.Windows.Forms.Label
    Friend WithEvents lblXYPanelNameID As System.Windows.Forms.Label
    Friend WithEvents lblXYPanelNameDivLine As System.Windows.Forms.Label
    Friend WithEvents lblXYPresetSrcID As System.Windows.Forms.Label
    Friend WithEvents lblXYPanelName As System.Windows.Forms.Label
    Friend WithEvents lblXYPresetSrcDivLine As System.Windows.Forms.Label
    Friend WithEvents lblXYGain As System.Windows.Forms.Label
    Friend WithEvents lblXYPresetSource As System.Windows.Forms.Label
    Friend WithEvents lblXYActSrcID As System.Windows.Forms.Label
    Friend WithEvents btnXYTake As System.Windows.Forms.Button
    Friend WithEvents btnXYPreset As System.Windows.Forms.Button
    Friend WithEvents btnRelayTest As System.Windows.Forms.Button
    Friend WithEvents pnlBtnRootPanel As System.Windows.Forms.Panel
    Friend WithEvents lblBtnCurrentCtlChanID As System.Windows.Forms.Label
    Friend WithEvents btnUserBtn1 As System.Windows.Forms.Button
    Friend WithEvents lblBtnPresetChanID As System.Windows.Forms.Label
    Friend WithEvents lblBtnPresetChanDivLine As System.Windows.Forms.Label
    Friend WithEvents btnBtnTake As System.Windows.Forms.Button
    Friend WithEvents lblBtnPresetChannel As System.Windows.Forms.Label
    Friend WithEvents btnBtnPreset As System.Windows.Forms.Button
    Friend WithEvents btnBtnGainSetToZero As System.Windows.Forms.Button
    Friend WithEvents lblBtnPanelNameID As System.Windows.Forms.Label
    Friend WithEvents lblBtnPanelNameDivLine As System.Windows.Forms.Label
    Friend WithEvents lblBtnGain As System.Windows.Forms.Label
    Friend WithEvents lblBtnMove As System.Windows.Forms.Label
    Friend WithEvents gbBtnActiveChan As System.Windows.Forms.GroupBox
    Friend WithEvents rbTakeMain As System.Windows.Forms.RadioButton
    Friend WithEvents lblBtnActiveChannel As System.Windows.Forms.Label
    Friend WithEvents rbSumMain As System.Windows.Forms.RadioButton
    Friend WithEvents tbBtnGainFader As System.Windows.Forms.TrackBar
    Friend WithEvents lblBtnControlChan As System.Windows.Forms.Label
    Friend WithEvents lblBtnPanelName As System.Windows.Forms.Label
    Friend WithEvents lblBtnActChanID As System.Windows.Forms.Label
    Friend WithEvents ilBtnPanelBtns2 As System.Windows.Forms.ImageList
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslServerStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslStatusIndication As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslServerIPAdr As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslCfgFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslCfgFileName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslSpacer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorChangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllowPanelMoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreventPanelOverlapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectPrimarySrvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectBackupSrvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msMainMenu As System.Windows.Forms.MenuStrip
End Class
