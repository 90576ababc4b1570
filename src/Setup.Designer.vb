Partial Class Setup
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tpPrgSettings = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbNKLS_IPport_BK = New System.Windows.Forms.TextBox()
        Me.lblIPport_BK = New System.Windows.Forms.Label()
        Me.btnSrvConnectCtl_BK = New System.Windows.Forms.Button()
        Me.lblServerIP_BK = New System.Windows.Forms.Label()
        Me.tbServerPort_BK = New System.Windows.Forms.TextBox()
        Me.lblServerPort_BK = New System.Windows.Forms.Label()
        Me.tbServerIP_BK = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnLoadNewPnlCfg = New System.Windows.Forms.Button()
        Me.lblCurrentPnlCfgFile2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.chkboxAllowWorkbenchColorChange = New System.Windows.Forms.CheckBox()
        Me.chkboxAllowManualServerSwap = New System.Windows.Forms.CheckBox()
        Me.gbLicenseOptions = New System.Windows.Forms.GroupBox()
        Me.lblLicOptDivLine = New System.Windows.Forms.Label()
        Me.lblLicenseOptionsNote = New System.Windows.Forms.Label()
        Me.rbNoKey = New System.Windows.Forms.RadioButton()
        Me.llblNetTimeout = New System.Windows.Forms.Label()
        Me.rbLclKey = New System.Windows.Forms.RadioButton()
        Me.tbNKLS_NetTimeout = New System.Windows.Forms.TextBox()
        Me.rbNetKey = New System.Windows.Forms.RadioButton()
        Me.chkboxChkCfgFileExtAtStartup = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSrvConnectCtl = New System.Windows.Forms.Button()
        Me.lblServerIP = New System.Windows.Forms.Label()
        Me.tbServerPort = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbServerIP = New System.Windows.Forms.TextBox()
        Me.tbNKLS_IPport = New System.Windows.Forms.TextBox()
        Me.lblIPport = New System.Windows.Forms.Label()
        Me.tpPanelSetup = New System.Windows.Forms.TabPage()
        Me.gbPanelEditPanelSettings = New System.Windows.Forms.GroupBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cbCtlInpt = New System.Windows.Forms.ComboBox()
        Me.lblInputToControl = New System.Windows.Forms.Label()
        Me.cbCtlDevID = New System.Windows.Forms.ComboBox()
        Me.lblDevIDToControl = New System.Windows.Forms.Label()
        Me.tbPanelName = New System.Windows.Forms.TextBox()
        Me.lblPanelName = New System.Windows.Forms.Label()
        Me.chkboxDispChanControlled = New System.Windows.Forms.CheckBox()
        Me.chkboxDispPanelName = New System.Windows.Forms.CheckBox()
        Me.cbPanelType = New System.Windows.Forms.ComboBox()
        Me.lblPanelType = New System.Windows.Forms.Label()
        Me.cbUserGroup = New System.Windows.Forms.ComboBox()
        Me.lblUserGroup = New System.Windows.Forms.Label()
        Me.cbCtlOutpt = New System.Windows.Forms.ComboBox()
        Me.lblOutputToControl = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkBoxEnableFaderTracking = New System.Windows.Forms.CheckBox()
        Me.btnAssocBusSel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkboxEnableButtonSymbols = New System.Windows.Forms.CheckBox()
        Me.cbSignalPresentOptions = New System.Windows.Forms.ComboBox()
        Me.lblSignalPresentOptions = New System.Windows.Forms.Label()
        Me.cbPanelOpMode = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkboxAlphaChanSelectVisible = New System.Windows.Forms.CheckBox()
        Me.chkboxEnableTakeSumOption = New System.Windows.Forms.CheckBox()
        Me.chkboxAutoTake = New System.Windows.Forms.CheckBox()
        Me.chkboxEnableOptoRelayTestBtns = New System.Windows.Forms.CheckBox()
        Me.chkboxXptGainReset = New System.Windows.Forms.CheckBox()
        Me.chkboxEnablePresetExchange = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cbBtnTemplate = New System.Windows.Forms.ComboBox()
        Me.lblBtnTemplate = New System.Windows.Forms.Label()
        Me.cbBtnCount = New System.Windows.Forms.ComboBox()
        Me.lblBtnCount = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cbMaxGain = New System.Windows.Forms.ComboBox()
        Me.cbMinGain = New System.Windows.Forms.ComboBox()
        Me.chkboxGainFaderVisible = New System.Windows.Forms.CheckBox()
        Me.lblMinGain = New System.Windows.Forms.Label()
        Me.lblMaxGain = New System.Windows.Forms.Label()
        Me.btnCancelChanges = New System.Windows.Forms.Button()
        Me.btnSaveAsChanges = New System.Windows.Forms.Button()
        Me.btnSaveChanges = New System.Windows.Forms.Button()
        Me.gbPnlCfgFile = New System.Windows.Forms.GroupBox()
        Me.lblCurrentPnlCfgFile = New System.Windows.Forms.Label()
        Me.gbPanelEditCtls = New System.Windows.Forms.GroupBox()
        Me.btnDeletePanel = New System.Windows.Forms.Button()
        Me.btnCreateNewPanel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbExistingPanels = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tpPrgSettings.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbLicenseOptions.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpPanelSetup.SuspendLayout()
        Me.gbPanelEditPanelSettings.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.gbPnlCfgFile.SuspendLayout()
        Me.gbPanelEditCtls.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(515, 402)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'tpPrgSettings
        '
        Me.tpPrgSettings.Controls.Add(Me.GroupBox3)
        Me.tpPrgSettings.Controls.Add(Me.GroupBox5)
        Me.tpPrgSettings.Controls.Add(Me.GroupBox1)
        Me.tpPrgSettings.Controls.Add(Me.GroupBox2)
        Me.tpPrgSettings.Location = New System.Drawing.Point(4, 22)
        Me.tpPrgSettings.Name = "tpPrgSettings"
        Me.tpPrgSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPrgSettings.Size = New System.Drawing.Size(661, 332)
        Me.tpPrgSettings.TabIndex = 1
        Me.tpPrgSettings.Text = "Program Settings"
        Me.tpPrgSettings.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbNKLS_IPport_BK)
        Me.GroupBox3.Controls.Add(Me.lblIPport_BK)
        Me.GroupBox3.Controls.Add(Me.btnSrvConnectCtl_BK)
        Me.GroupBox3.Controls.Add(Me.lblServerIP_BK)
        Me.GroupBox3.Controls.Add(Me.tbServerPort_BK)
        Me.GroupBox3.Controls.Add(Me.lblServerPort_BK)
        Me.GroupBox3.Controls.Add(Me.tbServerIP_BK)
        Me.GroupBox3.Location = New System.Drawing.Point(333, 113)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(320, 104)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GARRETRA Server Module Settings (Backup)"
        '
        'tbNKLS_IPport_BK
        '
        Me.tbNKLS_IPport_BK.Enabled = False
        Me.tbNKLS_IPport_BK.Location = New System.Drawing.Point(116, 77)
        Me.tbNKLS_IPport_BK.Name = "tbNKLS_IPport_BK"
        Me.tbNKLS_IPport_BK.Size = New System.Drawing.Size(92, 20)
        Me.tbNKLS_IPport_BK.TabIndex = 16
        '
        'lblIPport_BK
        '
        Me.lblIPport_BK.AutoSize = True
        Me.lblIPport_BK.Location = New System.Drawing.Point(10, 80)
        Me.lblIPport_BK.Name = "lblIPport_BK"
        Me.lblIPport_BK.Size = New System.Drawing.Size(100, 13)
        Me.lblIPport_BK.TabIndex = 17
        Me.lblIPport_BK.Text = "License Server Port"
        '
        'btnSrvConnectCtl_BK
        '
        Me.btnSrvConnectCtl_BK.Location = New System.Drawing.Point(234, 25)
        Me.btnSrvConnectCtl_BK.Name = "btnSrvConnectCtl_BK"
        Me.btnSrvConnectCtl_BK.Size = New System.Drawing.Size(80, 22)
        Me.btnSrvConnectCtl_BK.TabIndex = 12
        Me.btnSrvConnectCtl_BK.Tag = "1"
        Me.btnSrvConnectCtl_BK.Text = "Disconnect"
        Me.btnSrvConnectCtl_BK.UseVisualStyleBackColor = True
        '
        'lblServerIP_BK
        '
        Me.lblServerIP_BK.AutoSize = True
        Me.lblServerIP_BK.Location = New System.Drawing.Point(6, 28)
        Me.lblServerIP_BK.Name = "lblServerIP_BK"
        Me.lblServerIP_BK.Size = New System.Drawing.Size(64, 13)
        Me.lblServerIP_BK.TabIndex = 6
        Me.lblServerIP_BK.Text = "I.P. Address"
        '
        'tbServerPort_BK
        '
        Me.tbServerPort_BK.Location = New System.Drawing.Point(76, 51)
        Me.tbServerPort_BK.Name = "tbServerPort_BK"
        Me.tbServerPort_BK.Size = New System.Drawing.Size(133, 20)
        Me.tbServerPort_BK.TabIndex = 11
        '
        'lblServerPort_BK
        '
        Me.lblServerPort_BK.AutoSize = True
        Me.lblServerPort_BK.Location = New System.Drawing.Point(25, 54)
        Me.lblServerPort_BK.Name = "lblServerPort_BK"
        Me.lblServerPort_BK.Size = New System.Drawing.Size(45, 13)
        Me.lblServerPort_BK.TabIndex = 8
        Me.lblServerPort_BK.Text = "I.P. Port"
        '
        'tbServerIP_BK
        '
        Me.tbServerIP_BK.Location = New System.Drawing.Point(76, 25)
        Me.tbServerIP_BK.Name = "tbServerIP_BK"
        Me.tbServerIP_BK.Size = New System.Drawing.Size(133, 20)
        Me.tbServerIP_BK.TabIndex = 10
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnLoadNewPnlCfg)
        Me.GroupBox5.Controls.Add(Me.lblCurrentPnlCfgFile2)
        Me.GroupBox5.Location = New System.Drawing.Point(333, 220)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(320, 104)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Panel Configuration File In Use"
        '
        'btnLoadNewPnlCfg
        '
        Me.btnLoadNewPnlCfg.Location = New System.Drawing.Point(234, 76)
        Me.btnLoadNewPnlCfg.Name = "btnLoadNewPnlCfg"
        Me.btnLoadNewPnlCfg.Size = New System.Drawing.Size(80, 22)
        Me.btnLoadNewPnlCfg.TabIndex = 14
        Me.btnLoadNewPnlCfg.Text = "Load New"
        Me.btnLoadNewPnlCfg.UseVisualStyleBackColor = True
        '
        'lblCurrentPnlCfgFile2
        '
        Me.lblCurrentPnlCfgFile2.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentPnlCfgFile2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentPnlCfgFile2.ForeColor = System.Drawing.Color.DarkSeaGreen
        Me.lblCurrentPnlCfgFile2.Location = New System.Drawing.Point(6, 18)
        Me.lblCurrentPnlCfgFile2.Name = "lblCurrentPnlCfgFile2"
        Me.lblCurrentPnlCfgFile2.Size = New System.Drawing.Size(212, 24)
        Me.lblCurrentPnlCfgFile2.TabIndex = 17
        Me.lblCurrentPnlCfgFile2.Text = "MultiPanel.saspcx"
        Me.lblCurrentPnlCfgFile2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTitle)
        Me.GroupBox1.Controls.Add(Me.txtTitle)
        Me.GroupBox1.Controls.Add(Me.chkboxAllowWorkbenchColorChange)
        Me.GroupBox1.Controls.Add(Me.chkboxAllowManualServerSwap)
        Me.GroupBox1.Controls.Add(Me.gbLicenseOptions)
        Me.GroupBox1.Controls.Add(Me.chkboxChkCfgFileExtAtStartup)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 318)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General Options"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(6, 96)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(30, 13)
        Me.lblTitle.TabIndex = 20
        Me.lblTitle.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(42, 93)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(156, 20)
        Me.txtTitle.TabIndex = 19
        '
        'chkboxAllowWorkbenchColorChange
        '
        Me.chkboxAllowWorkbenchColorChange.AutoSize = True
        Me.chkboxAllowWorkbenchColorChange.Location = New System.Drawing.Point(6, 70)
        Me.chkboxAllowWorkbenchColorChange.Name = "chkboxAllowWorkbenchColorChange"
        Me.chkboxAllowWorkbenchColorChange.Size = New System.Drawing.Size(218, 17)
        Me.chkboxAllowWorkbenchColorChange.TabIndex = 18
        Me.chkboxAllowWorkbenchColorChange.Text = "Allow User To Change Workbench Color"
        Me.chkboxAllowWorkbenchColorChange.UseVisualStyleBackColor = True
        '
        'chkboxAllowManualServerSwap
        '
        Me.chkboxAllowManualServerSwap.AutoSize = True
        Me.chkboxAllowManualServerSwap.Location = New System.Drawing.Point(6, 47)
        Me.chkboxAllowManualServerSwap.Name = "chkboxAllowManualServerSwap"
        Me.chkboxAllowManualServerSwap.Size = New System.Drawing.Size(234, 17)
        Me.chkboxAllowManualServerSwap.TabIndex = 13
        Me.chkboxAllowManualServerSwap.Text = "Allow User Manual Swap To Backup Server"
        Me.chkboxAllowManualServerSwap.UseVisualStyleBackColor = True
        '
        'gbLicenseOptions
        '
        Me.gbLicenseOptions.Controls.Add(Me.lblLicOptDivLine)
        Me.gbLicenseOptions.Controls.Add(Me.lblLicenseOptionsNote)
        Me.gbLicenseOptions.Controls.Add(Me.rbNoKey)
        Me.gbLicenseOptions.Controls.Add(Me.llblNetTimeout)
        Me.gbLicenseOptions.Controls.Add(Me.rbLclKey)
        Me.gbLicenseOptions.Controls.Add(Me.tbNKLS_NetTimeout)
        Me.gbLicenseOptions.Controls.Add(Me.rbNetKey)
        Me.gbLicenseOptions.Location = New System.Drawing.Point(7, 184)
        Me.gbLicenseOptions.Name = "gbLicenseOptions"
        Me.gbLicenseOptions.Size = New System.Drawing.Size(306, 127)
        Me.gbLicenseOptions.TabIndex = 17
        Me.gbLicenseOptions.TabStop = False
        Me.gbLicenseOptions.Text = "License Options"
        '
        'lblLicOptDivLine
        '
        Me.lblLicOptDivLine.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblLicOptDivLine.Location = New System.Drawing.Point(16, 73)
        Me.lblLicOptDivLine.Name = "lblLicOptDivLine"
        Me.lblLicOptDivLine.Size = New System.Drawing.Size(280, 1)
        Me.lblLicOptDivLine.TabIndex = 13
        Me.lblLicOptDivLine.Text = "Label1"
        '
        'lblLicenseOptionsNote
        '
        Me.lblLicenseOptionsNote.ForeColor = System.Drawing.Color.DarkSeaGreen
        Me.lblLicenseOptionsNote.Location = New System.Drawing.Point(5, 79)
        Me.lblLicenseOptionsNote.Name = "lblLicenseOptionsNote"
        Me.lblLicenseOptionsNote.Size = New System.Drawing.Size(298, 44)
        Me.lblLicenseOptionsNote.TabIndex = 12
        '
        'rbNoKey
        '
        Me.rbNoKey.AutoSize = True
        Me.rbNoKey.Checked = True
        Me.rbNoKey.Location = New System.Drawing.Point(215, 19)
        Me.rbNoKey.Name = "rbNoKey"
        Me.rbNoKey.Size = New System.Drawing.Size(88, 17)
        Me.rbNoKey.TabIndex = 2
        Me.rbNoKey.TabStop = True
        Me.rbNoKey.Text = "None - Demo"
        Me.rbNoKey.UseVisualStyleBackColor = True
        '
        'llblNetTimeout
        '
        Me.llblNetTimeout.AutoSize = True
        Me.llblNetTimeout.Location = New System.Drawing.Point(22, 45)
        Me.llblNetTimeout.Name = "llblNetTimeout"
        Me.llblNetTimeout.Size = New System.Drawing.Size(162, 13)
        Me.llblNetTimeout.TabIndex = 11
        Me.llblNetTimeout.Text = "License Server Network Timeout"
        Me.llblNetTimeout.Visible = False
        '
        'rbLclKey
        '
        Me.rbLclKey.AutoSize = True
        Me.rbLclKey.Location = New System.Drawing.Point(6, 19)
        Me.rbLclKey.Name = "rbLclKey"
        Me.rbLclKey.Size = New System.Drawing.Size(51, 17)
        Me.rbLclKey.TabIndex = 1
        Me.rbLclKey.Text = "Local"
        Me.rbLclKey.UseVisualStyleBackColor = True
        Me.rbLclKey.Visible = False
        '
        'tbNKLS_NetTimeout
        '
        Me.tbNKLS_NetTimeout.Enabled = False
        Me.tbNKLS_NetTimeout.Location = New System.Drawing.Point(190, 42)
        Me.tbNKLS_NetTimeout.Name = "tbNKLS_NetTimeout"
        Me.tbNKLS_NetTimeout.Size = New System.Drawing.Size(110, 20)
        Me.tbNKLS_NetTimeout.TabIndex = 10
        Me.tbNKLS_NetTimeout.Visible = False
        '
        'rbNetKey
        '
        Me.rbNetKey.AutoSize = True
        Me.rbNetKey.Location = New System.Drawing.Point(77, 19)
        Me.rbNetKey.Name = "rbNetKey"
        Me.rbNetKey.Size = New System.Drawing.Size(65, 17)
        Me.rbNetKey.TabIndex = 0
        Me.rbNetKey.Text = "Network"
        Me.rbNetKey.UseVisualStyleBackColor = True
        Me.rbNetKey.Visible = False
        '
        'chkboxChkCfgFileExtAtStartup
        '
        Me.chkboxChkCfgFileExtAtStartup.AutoSize = True
        Me.chkboxChkCfgFileExtAtStartup.Location = New System.Drawing.Point(6, 25)
        Me.chkboxChkCfgFileExtAtStartup.Name = "chkboxChkCfgFileExtAtStartup"
        Me.chkboxChkCfgFileExtAtStartup.Size = New System.Drawing.Size(208, 17)
        Me.chkboxChkCfgFileExtAtStartup.TabIndex = 11
        Me.chkboxChkCfgFileExtAtStartup.Text = "Check Config File Extension At Startup"
        Me.chkboxChkCfgFileExtAtStartup.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSrvConnectCtl)
        Me.GroupBox2.Controls.Add(Me.lblServerIP)
        Me.GroupBox2.Controls.Add(Me.tbServerPort)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.tbServerIP)
        Me.GroupBox2.Controls.Add(Me.tbNKLS_IPport)
        Me.GroupBox2.Controls.Add(Me.lblIPport)
        Me.GroupBox2.Location = New System.Drawing.Point(333, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 104)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GARRETRA Server Module Settings"
        '
        'btnSrvConnectCtl
        '
        Me.btnSrvConnectCtl.Location = New System.Drawing.Point(234, 25)
        Me.btnSrvConnectCtl.Name = "btnSrvConnectCtl"
        Me.btnSrvConnectCtl.Size = New System.Drawing.Size(80, 22)
        Me.btnSrvConnectCtl.TabIndex = 12
        Me.btnSrvConnectCtl.Tag = "0"
        Me.btnSrvConnectCtl.Text = "Disconnect"
        Me.btnSrvConnectCtl.UseVisualStyleBackColor = True
        '
        'lblServerIP
        '
        Me.lblServerIP.AutoSize = True
        Me.lblServerIP.Location = New System.Drawing.Point(6, 28)
        Me.lblServerIP.Name = "lblServerIP"
        Me.lblServerIP.Size = New System.Drawing.Size(64, 13)
        Me.lblServerIP.TabIndex = 6
        Me.lblServerIP.Text = "I.P. Address"
        '
        'tbServerPort
        '
        Me.tbServerPort.Location = New System.Drawing.Point(76, 51)
        Me.tbServerPort.Name = "tbServerPort"
        Me.tbServerPort.Size = New System.Drawing.Size(133, 20)
        Me.tbServerPort.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "I.P. Port"
        '
        'tbServerIP
        '
        Me.tbServerIP.Location = New System.Drawing.Point(76, 25)
        Me.tbServerIP.Name = "tbServerIP"
        Me.tbServerIP.Size = New System.Drawing.Size(133, 20)
        Me.tbServerIP.TabIndex = 10
        '
        'tbNKLS_IPport
        '
        Me.tbNKLS_IPport.Location = New System.Drawing.Point(116, 77)
        Me.tbNKLS_IPport.Name = "tbNKLS_IPport"
        Me.tbNKLS_IPport.Size = New System.Drawing.Size(92, 20)
        Me.tbNKLS_IPport.TabIndex = 8
        '
        'lblIPport
        '
        Me.lblIPport.AutoSize = True
        Me.lblIPport.Location = New System.Drawing.Point(10, 80)
        Me.lblIPport.Name = "lblIPport"
        Me.lblIPport.Size = New System.Drawing.Size(100, 13)
        Me.lblIPport.TabIndex = 9
        Me.lblIPport.Text = "License Server Port"
        '
        'tpPanelSetup
        '
        Me.tpPanelSetup.Controls.Add(Me.gbPanelEditPanelSettings)
        Me.tpPanelSetup.Controls.Add(Me.gbPnlCfgFile)
        Me.tpPanelSetup.Controls.Add(Me.gbPanelEditCtls)
        Me.tpPanelSetup.Location = New System.Drawing.Point(4, 22)
        Me.tpPanelSetup.Name = "tpPanelSetup"
        Me.tpPanelSetup.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPanelSetup.Size = New System.Drawing.Size(661, 332)
        Me.tpPanelSetup.TabIndex = 0
        Me.tpPanelSetup.Text = "Panel Setup"
        Me.tpPanelSetup.UseVisualStyleBackColor = True
        '
        'gbPanelEditPanelSettings
        '
        Me.gbPanelEditPanelSettings.Controls.Add(Me.TabControl2)
        Me.gbPanelEditPanelSettings.Controls.Add(Me.btnCancelChanges)
        Me.gbPanelEditPanelSettings.Controls.Add(Me.btnSaveAsChanges)
        Me.gbPanelEditPanelSettings.Controls.Add(Me.btnSaveChanges)
        Me.gbPanelEditPanelSettings.Location = New System.Drawing.Point(238, 10)
        Me.gbPanelEditPanelSettings.Name = "gbPanelEditPanelSettings"
        Me.gbPanelEditPanelSettings.Size = New System.Drawing.Size(416, 314)
        Me.gbPanelEditPanelSettings.TabIndex = 21
        Me.gbPanelEditPanelSettings.TabStop = False
        Me.gbPanelEditPanelSettings.Text = "Edit Panel Settings"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(7, 19)
        Me.TabControl2.Multiline = True
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(406, 229)
        Me.TabControl2.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cbCtlInpt)
        Me.TabPage1.Controls.Add(Me.lblInputToControl)
        Me.TabPage1.Controls.Add(Me.cbCtlDevID)
        Me.TabPage1.Controls.Add(Me.lblDevIDToControl)
        Me.TabPage1.Controls.Add(Me.tbPanelName)
        Me.TabPage1.Controls.Add(Me.lblPanelName)
        Me.TabPage1.Controls.Add(Me.chkboxDispChanControlled)
        Me.TabPage1.Controls.Add(Me.chkboxDispPanelName)
        Me.TabPage1.Controls.Add(Me.cbPanelType)
        Me.TabPage1.Controls.Add(Me.lblPanelType)
        Me.TabPage1.Controls.Add(Me.cbUserGroup)
        Me.TabPage1.Controls.Add(Me.lblUserGroup)
        Me.TabPage1.Controls.Add(Me.cbCtlOutpt)
        Me.TabPage1.Controls.Add(Me.lblOutputToControl)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(398, 203)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cbCtlInpt
        '
        Me.cbCtlInpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCtlInpt.FormattingEnabled = True
        Me.cbCtlInpt.Location = New System.Drawing.Point(164, 136)
        Me.cbCtlInpt.Name = "cbCtlInpt"
        Me.cbCtlInpt.Size = New System.Drawing.Size(150, 21)
        Me.cbCtlInpt.TabIndex = 22
        '
        'lblInputToControl
        '
        Me.lblInputToControl.AutoSize = True
        Me.lblInputToControl.Location = New System.Drawing.Point(162, 120)
        Me.lblInputToControl.Name = "lblInputToControl"
        Me.lblInputToControl.Size = New System.Drawing.Size(93, 13)
        Me.lblInputToControl.TabIndex = 23
        Me.lblInputToControl.Text = "Source To Control"
        '
        'cbCtlDevID
        '
        Me.cbCtlDevID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCtlDevID.FormattingEnabled = True
        Me.cbCtlDevID.Location = New System.Drawing.Point(9, 176)
        Me.cbCtlDevID.Name = "cbCtlDevID"
        Me.cbCtlDevID.Size = New System.Drawing.Size(150, 21)
        Me.cbCtlDevID.TabIndex = 20
        '
        'lblDevIDToControl
        '
        Me.lblDevIDToControl.AutoSize = True
        Me.lblDevIDToControl.Location = New System.Drawing.Point(7, 160)
        Me.lblDevIDToControl.Name = "lblDevIDToControl"
        Me.lblDevIDToControl.Size = New System.Drawing.Size(104, 13)
        Me.lblDevIDToControl.TabIndex = 21
        Me.lblDevIDToControl.Text = "DeviceID To Control"
        '
        'tbPanelName
        '
        Me.tbPanelName.Location = New System.Drawing.Point(9, 28)
        Me.tbPanelName.MaxLength = 41
        Me.tbPanelName.Name = "tbPanelName"
        Me.tbPanelName.Size = New System.Drawing.Size(150, 20)
        Me.tbPanelName.TabIndex = 0
        '
        'lblPanelName
        '
        Me.lblPanelName.AutoSize = True
        Me.lblPanelName.Location = New System.Drawing.Point(7, 12)
        Me.lblPanelName.Name = "lblPanelName"
        Me.lblPanelName.Size = New System.Drawing.Size(71, 13)
        Me.lblPanelName.TabIndex = 1
        Me.lblPanelName.Text = "Custom Label"
        '
        'chkboxDispChanControlled
        '
        Me.chkboxDispChanControlled.Location = New System.Drawing.Point(9, 70)
        Me.chkboxDispChanControlled.Name = "chkboxDispChanControlled"
        Me.chkboxDispChanControlled.Size = New System.Drawing.Size(150, 17)
        Me.chkboxDispChanControlled.TabIndex = 18
        Me.chkboxDispChanControlled.Text = "Display Chan Controlled"
        Me.chkboxDispChanControlled.UseVisualStyleBackColor = True
        '
        'chkboxDispPanelName
        '
        Me.chkboxDispPanelName.Location = New System.Drawing.Point(9, 54)
        Me.chkboxDispPanelName.Name = "chkboxDispPanelName"
        Me.chkboxDispPanelName.Size = New System.Drawing.Size(130, 17)
        Me.chkboxDispPanelName.TabIndex = 19
        Me.chkboxDispPanelName.Text = "Display Custom Label"
        Me.chkboxDispPanelName.UseVisualStyleBackColor = True
        '
        'cbPanelType
        '
        Me.cbPanelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPanelType.FormattingEnabled = True
        Me.cbPanelType.Location = New System.Drawing.Point(165, 27)
        Me.cbPanelType.Name = "cbPanelType"
        Me.cbPanelType.Size = New System.Drawing.Size(225, 21)
        Me.cbPanelType.TabIndex = 11
        '
        'lblPanelType
        '
        Me.lblPanelType.AutoSize = True
        Me.lblPanelType.Location = New System.Drawing.Point(163, 11)
        Me.lblPanelType.Name = "lblPanelType"
        Me.lblPanelType.Size = New System.Drawing.Size(61, 13)
        Me.lblPanelType.TabIndex = 12
        Me.lblPanelType.Text = "Panel Type"
        '
        'cbUserGroup
        '
        Me.cbUserGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUserGroup.FormattingEnabled = True
        Me.cbUserGroup.Location = New System.Drawing.Point(165, 67)
        Me.cbUserGroup.Name = "cbUserGroup"
        Me.cbUserGroup.Size = New System.Drawing.Size(225, 21)
        Me.cbUserGroup.TabIndex = 2
        '
        'lblUserGroup
        '
        Me.lblUserGroup.AutoSize = True
        Me.lblUserGroup.Location = New System.Drawing.Point(163, 51)
        Me.lblUserGroup.Name = "lblUserGroup"
        Me.lblUserGroup.Size = New System.Drawing.Size(61, 13)
        Me.lblUserGroup.TabIndex = 3
        Me.lblUserGroup.Text = "User Group"
        '
        'cbCtlOutpt
        '
        Me.cbCtlOutpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCtlOutpt.FormattingEnabled = True
        Me.cbCtlOutpt.Location = New System.Drawing.Point(9, 136)
        Me.cbCtlOutpt.Name = "cbCtlOutpt"
        Me.cbCtlOutpt.Size = New System.Drawing.Size(150, 21)
        Me.cbCtlOutpt.TabIndex = 4
        '
        'lblOutputToControl
        '
        Me.lblOutputToControl.AutoSize = True
        Me.lblOutputToControl.Location = New System.Drawing.Point(7, 120)
        Me.lblOutputToControl.Name = "lblOutputToControl"
        Me.lblOutputToControl.Size = New System.Drawing.Size(91, 13)
        Me.lblOutputToControl.TabIndex = 5
        Me.lblOutputToControl.Text = "Output To Control"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkBoxEnableFaderTracking)
        Me.TabPage2.Controls.Add(Me.btnAssocBusSel)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.chkboxEnableButtonSymbols)
        Me.TabPage2.Controls.Add(Me.cbSignalPresentOptions)
        Me.TabPage2.Controls.Add(Me.lblSignalPresentOptions)
        Me.TabPage2.Controls.Add(Me.cbPanelOpMode)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.chkboxAlphaChanSelectVisible)
        Me.TabPage2.Controls.Add(Me.chkboxEnableTakeSumOption)
        Me.TabPage2.Controls.Add(Me.chkboxAutoTake)
        Me.TabPage2.Controls.Add(Me.chkboxEnableOptoRelayTestBtns)
        Me.TabPage2.Controls.Add(Me.chkboxXptGainReset)
        Me.TabPage2.Controls.Add(Me.chkboxEnablePresetExchange)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(398, 203)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Options"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkBoxEnableFaderTracking
        '
        Me.chkBoxEnableFaderTracking.AutoSize = True
        Me.chkBoxEnableFaderTracking.Location = New System.Drawing.Point(6, 109)
        Me.chkBoxEnableFaderTracking.Name = "chkBoxEnableFaderTracking"
        Me.chkBoxEnableFaderTracking.Size = New System.Drawing.Size(134, 17)
        Me.chkBoxEnableFaderTracking.TabIndex = 35
        Me.chkBoxEnableFaderTracking.Text = "Enable Fader Tracking"
        Me.chkBoxEnableFaderTracking.UseVisualStyleBackColor = True
        '
        'btnAssocBusSel
        '
        Me.btnAssocBusSel.Location = New System.Drawing.Point(198, 144)
        Me.btnAssocBusSel.Name = "btnAssocBusSel"
        Me.btnAssocBusSel.Size = New System.Drawing.Size(120, 22)
        Me.btnAssocBusSel.TabIndex = 34
        Me.btnAssocBusSel.Text = "Select Assoc Buses"
        Me.btnAssocBusSel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(196, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Associated Console Buses"
        '
        'chkboxEnableButtonSymbols
        '
        Me.chkboxEnableButtonSymbols.AutoSize = True
        Me.chkboxEnableButtonSymbols.Location = New System.Drawing.Point(6, 86)
        Me.chkboxEnableButtonSymbols.Name = "chkboxEnableButtonSymbols"
        Me.chkboxEnableButtonSymbols.Size = New System.Drawing.Size(135, 17)
        Me.chkboxEnableButtonSymbols.TabIndex = 31
        Me.chkboxEnableButtonSymbols.Text = "Enable Button Symbols"
        Me.chkboxEnableButtonSymbols.UseVisualStyleBackColor = True
        '
        'cbSignalPresentOptions
        '
        Me.cbSignalPresentOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSignalPresentOptions.FormattingEnabled = True
        Me.cbSignalPresentOptions.Location = New System.Drawing.Point(199, 63)
        Me.cbSignalPresentOptions.Name = "cbSignalPresentOptions"
        Me.cbSignalPresentOptions.Size = New System.Drawing.Size(193, 21)
        Me.cbSignalPresentOptions.TabIndex = 29
        '
        'lblSignalPresentOptions
        '
        Me.lblSignalPresentOptions.AutoSize = True
        Me.lblSignalPresentOptions.Location = New System.Drawing.Point(197, 47)
        Me.lblSignalPresentOptions.Name = "lblSignalPresentOptions"
        Me.lblSignalPresentOptions.Size = New System.Drawing.Size(151, 13)
        Me.lblSignalPresentOptions.TabIndex = 30
        Me.lblSignalPresentOptions.Text = "Signal Present Display Options"
        '
        'cbPanelOpMode
        '
        Me.cbPanelOpMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPanelOpMode.FormattingEnabled = True
        Me.cbPanelOpMode.Location = New System.Drawing.Point(199, 19)
        Me.cbPanelOpMode.Name = "cbPanelOpMode"
        Me.cbPanelOpMode.Size = New System.Drawing.Size(193, 21)
        Me.cbPanelOpMode.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(197, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Panel Operating Mode"
        '
        'chkboxAlphaChanSelectVisible
        '
        Me.chkboxAlphaChanSelectVisible.AutoSize = True
        Me.chkboxAlphaChanSelectVisible.Location = New System.Drawing.Point(6, 6)
        Me.chkboxAlphaChanSelectVisible.Name = "chkboxAlphaChanSelectVisible"
        Me.chkboxAlphaChanSelectVisible.Size = New System.Drawing.Size(164, 17)
        Me.chkboxAlphaChanSelectVisible.TabIndex = 23
        Me.chkboxAlphaChanSelectVisible.Text = "Enable Alpha Channel Select"
        Me.chkboxAlphaChanSelectVisible.UseVisualStyleBackColor = True
        '
        'chkboxEnableTakeSumOption
        '
        Me.chkboxEnableTakeSumOption.AutoSize = True
        Me.chkboxEnableTakeSumOption.Location = New System.Drawing.Point(6, 46)
        Me.chkboxEnableTakeSumOption.Name = "chkboxEnableTakeSumOption"
        Me.chkboxEnableTakeSumOption.Size = New System.Drawing.Size(153, 17)
        Me.chkboxEnableTakeSumOption.TabIndex = 10
        Me.chkboxEnableTakeSumOption.Text = "Enable Take / Sum Option"
        Me.chkboxEnableTakeSumOption.UseVisualStyleBackColor = True
        '
        'chkboxAutoTake
        '
        Me.chkboxAutoTake.AutoSize = True
        Me.chkboxAutoTake.Location = New System.Drawing.Point(6, 128)
        Me.chkboxAutoTake.Name = "chkboxAutoTake"
        Me.chkboxAutoTake.Size = New System.Drawing.Size(103, 17)
        Me.chkboxAutoTake.TabIndex = 13
        Me.chkboxAutoTake.Text = "AutoTake Mode"
        Me.chkboxAutoTake.UseVisualStyleBackColor = True
        '
        'chkboxEnableOptoRelayTestBtns
        '
        Me.chkboxEnableOptoRelayTestBtns.AutoSize = True
        Me.chkboxEnableOptoRelayTestBtns.Location = New System.Drawing.Point(6, 66)
        Me.chkboxEnableOptoRelayTestBtns.Name = "chkboxEnableOptoRelayTestBtns"
        Me.chkboxEnableOptoRelayTestBtns.Size = New System.Drawing.Size(186, 17)
        Me.chkboxEnableOptoRelayTestBtns.TabIndex = 17
        Me.chkboxEnableOptoRelayTestBtns.Text = "Enable Opto / Relay Test Buttons"
        Me.chkboxEnableOptoRelayTestBtns.UseVisualStyleBackColor = True
        '
        'chkboxXptGainReset
        '
        Me.chkboxXptGainReset.AutoSize = True
        Me.chkboxXptGainReset.Location = New System.Drawing.Point(6, 148)
        Me.chkboxXptGainReset.Name = "chkboxXptGainReset"
        Me.chkboxXptGainReset.Size = New System.Drawing.Size(172, 17)
        Me.chkboxXptGainReset.TabIndex = 25
        Me.chkboxXptGainReset.Text = "Xpoint Changes Set Unity Gain"
        Me.chkboxXptGainReset.UseVisualStyleBackColor = True
        '
        'chkboxEnablePresetExchange
        '
        Me.chkboxEnablePresetExchange.AutoSize = True
        Me.chkboxEnablePresetExchange.Location = New System.Drawing.Point(6, 26)
        Me.chkboxEnablePresetExchange.Name = "chkboxEnablePresetExchange"
        Me.chkboxEnablePresetExchange.Size = New System.Drawing.Size(143, 17)
        Me.chkboxEnablePresetExchange.TabIndex = 24
        Me.chkboxEnablePresetExchange.Text = "Enable Preset Exchange"
        Me.chkboxEnablePresetExchange.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cbBtnTemplate)
        Me.TabPage3.Controls.Add(Me.lblBtnTemplate)
        Me.TabPage3.Controls.Add(Me.cbBtnCount)
        Me.TabPage3.Controls.Add(Me.lblBtnCount)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(398, 203)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Buttons"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cbBtnTemplate
        '
        Me.cbBtnTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBtnTemplate.FormattingEnabled = True
        Me.cbBtnTemplate.Location = New System.Drawing.Point(6, 27)
        Me.cbBtnTemplate.Name = "cbBtnTemplate"
        Me.cbBtnTemplate.Size = New System.Drawing.Size(182, 21)
        Me.cbBtnTemplate.TabIndex = 14
        '
        'lblBtnTemplate
        '
        Me.lblBtnTemplate.AutoSize = True
        Me.lblBtnTemplate.Location = New System.Drawing.Point(3, 11)
        Me.lblBtnTemplate.Name = "lblBtnTemplate"
        Me.lblBtnTemplate.Size = New System.Drawing.Size(85, 13)
        Me.lblBtnTemplate.TabIndex = 15
        Me.lblBtnTemplate.Text = "Button Template"
        '
        'cbBtnCount
        '
        Me.cbBtnCount.FormattingEnabled = True
        Me.cbBtnCount.Location = New System.Drawing.Point(114, 60)
        Me.cbBtnCount.Name = "cbBtnCount"
        Me.cbBtnCount.Size = New System.Drawing.Size(74, 21)
        Me.cbBtnCount.TabIndex = 21
        '
        'lblBtnCount
        '
        Me.lblBtnCount.AutoSize = True
        Me.lblBtnCount.Location = New System.Drawing.Point(3, 61)
        Me.lblBtnCount.Name = "lblBtnCount"
        Me.lblBtnCount.Size = New System.Drawing.Size(97, 13)
        Me.lblBtnCount.TabIndex = 22
        Me.lblBtnCount.Text = "Number Of Buttons"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.cbMaxGain)
        Me.TabPage4.Controls.Add(Me.cbMinGain)
        Me.TabPage4.Controls.Add(Me.chkboxGainFaderVisible)
        Me.TabPage4.Controls.Add(Me.lblMinGain)
        Me.TabPage4.Controls.Add(Me.lblMaxGain)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(398, 203)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Gain"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'cbMaxGain
        '
        Me.cbMaxGain.FormattingEnabled = True
        Me.cbMaxGain.Location = New System.Drawing.Point(6, 42)
        Me.cbMaxGain.Name = "cbMaxGain"
        Me.cbMaxGain.Size = New System.Drawing.Size(74, 21)
        Me.cbMaxGain.TabIndex = 31
        '
        'cbMinGain
        '
        Me.cbMinGain.FormattingEnabled = True
        Me.cbMinGain.Location = New System.Drawing.Point(114, 42)
        Me.cbMinGain.Name = "cbMinGain"
        Me.cbMinGain.Size = New System.Drawing.Size(74, 21)
        Me.cbMinGain.TabIndex = 30
        '
        'chkboxGainFaderVisible
        '
        Me.chkboxGainFaderVisible.AutoSize = True
        Me.chkboxGainFaderVisible.Location = New System.Drawing.Point(6, 6)
        Me.chkboxGainFaderVisible.Name = "chkboxGainFaderVisible"
        Me.chkboxGainFaderVisible.Size = New System.Drawing.Size(150, 17)
        Me.chkboxGainFaderVisible.TabIndex = 16
        Me.chkboxGainFaderVisible.Text = "Enable Gain Control Fader"
        Me.chkboxGainFaderVisible.UseVisualStyleBackColor = True
        '
        'lblMinGain
        '
        Me.lblMinGain.AutoSize = True
        Me.lblMinGain.Location = New System.Drawing.Point(111, 26)
        Me.lblMinGain.Name = "lblMinGain"
        Me.lblMinGain.Size = New System.Drawing.Size(49, 13)
        Me.lblMinGain.TabIndex = 27
        Me.lblMinGain.Text = "Min Gain"
        '
        'lblMaxGain
        '
        Me.lblMaxGain.AutoSize = True
        Me.lblMaxGain.Location = New System.Drawing.Point(3, 26)
        Me.lblMaxGain.Name = "lblMaxGain"
        Me.lblMaxGain.Size = New System.Drawing.Size(52, 13)
        Me.lblMaxGain.TabIndex = 26
        Me.lblMaxGain.Text = "Max Gain"
        '
        'btnCancelChanges
        '
        Me.btnCancelChanges.Location = New System.Drawing.Point(315, 286)
        Me.btnCancelChanges.Name = "btnCancelChanges"
        Me.btnCancelChanges.Size = New System.Drawing.Size(94, 22)
        Me.btnCancelChanges.TabIndex = 7
        Me.btnCancelChanges.Text = "Cancel Changes"
        Me.btnCancelChanges.UseVisualStyleBackColor = True
        '
        'btnSaveAsChanges
        '
        Me.btnSaveAsChanges.Location = New System.Drawing.Point(178, 286)
        Me.btnSaveAsChanges.Name = "btnSaveAsChanges"
        Me.btnSaveAsChanges.Size = New System.Drawing.Size(80, 22)
        Me.btnSaveAsChanges.TabIndex = 20
        Me.btnSaveAsChanges.Text = "Save As"
        Me.btnSaveAsChanges.UseVisualStyleBackColor = True
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.Location = New System.Drawing.Point(92, 286)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.Size = New System.Drawing.Size(80, 22)
        Me.btnSaveChanges.TabIndex = 6
        Me.btnSaveChanges.Text = "Save"
        Me.btnSaveChanges.UseVisualStyleBackColor = True
        '
        'gbPnlCfgFile
        '
        Me.gbPnlCfgFile.Controls.Add(Me.lblCurrentPnlCfgFile)
        Me.gbPnlCfgFile.Location = New System.Drawing.Point(7, 264)
        Me.gbPnlCfgFile.Name = "gbPnlCfgFile"
        Me.gbPnlCfgFile.Size = New System.Drawing.Size(224, 61)
        Me.gbPnlCfgFile.TabIndex = 14
        Me.gbPnlCfgFile.TabStop = False
        Me.gbPnlCfgFile.Text = "Panel Configuration File In Use"
        '
        'lblCurrentPnlCfgFile
        '
        Me.lblCurrentPnlCfgFile.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentPnlCfgFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentPnlCfgFile.ForeColor = System.Drawing.Color.DarkSeaGreen
        Me.lblCurrentPnlCfgFile.Location = New System.Drawing.Point(6, 32)
        Me.lblCurrentPnlCfgFile.Name = "lblCurrentPnlCfgFile"
        Me.lblCurrentPnlCfgFile.Size = New System.Drawing.Size(212, 24)
        Me.lblCurrentPnlCfgFile.TabIndex = 16
        Me.lblCurrentPnlCfgFile.Text = "MultiPanel.saspcx"
        Me.lblCurrentPnlCfgFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbPanelEditCtls
        '
        Me.gbPanelEditCtls.Controls.Add(Me.btnDeletePanel)
        Me.gbPanelEditCtls.Controls.Add(Me.btnCreateNewPanel)
        Me.gbPanelEditCtls.Controls.Add(Me.Label2)
        Me.gbPanelEditCtls.Controls.Add(Me.cbExistingPanels)
        Me.gbPanelEditCtls.Location = New System.Drawing.Point(7, 10)
        Me.gbPanelEditCtls.Name = "gbPanelEditCtls"
        Me.gbPanelEditCtls.Size = New System.Drawing.Size(225, 248)
        Me.gbPanelEditCtls.TabIndex = 13
        Me.gbPanelEditCtls.TabStop = False
        Me.gbPanelEditCtls.Text = "Panel Edit Controls"
        '
        'btnDeletePanel
        '
        Me.btnDeletePanel.Location = New System.Drawing.Point(6, 118)
        Me.btnDeletePanel.Name = "btnDeletePanel"
        Me.btnDeletePanel.Size = New System.Drawing.Size(118, 28)
        Me.btnDeletePanel.TabIndex = 9
        Me.btnDeletePanel.Text = "Delete Current Panel"
        Me.btnDeletePanel.UseVisualStyleBackColor = True
        '
        'btnCreateNewPanel
        '
        Me.btnCreateNewPanel.Location = New System.Drawing.Point(7, 85)
        Me.btnCreateNewPanel.Name = "btnCreateNewPanel"
        Me.btnCreateNewPanel.Size = New System.Drawing.Size(118, 28)
        Me.btnCreateNewPanel.TabIndex = 0
        Me.btnCreateNewPanel.Text = "Create New Panel"
        Me.btnCreateNewPanel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Select Panel To Edit"
        '
        'cbExistingPanels
        '
        Me.cbExistingPanels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExistingPanels.FormattingEnabled = True
        Me.cbExistingPanels.Location = New System.Drawing.Point(7, 49)
        Me.cbExistingPanels.Name = "cbExistingPanels"
        Me.cbExistingPanels.Size = New System.Drawing.Size(212, 21)
        Me.cbExistingPanels.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpPanelSetup)
        Me.TabControl1.Controls.Add(Me.tpPrgSettings)
        Me.TabControl1.Location = New System.Drawing.Point(3, 11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(669, 358)
        Me.TabControl1.TabIndex = 1
        '
        'Setup
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(673, 443)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SoftPanel EX - Setup"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tpPrgSettings.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbLicenseOptions.ResumeLayout(False)
        Me.gbLicenseOptions.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tpPanelSetup.ResumeLayout(False)
        Me.gbPanelEditPanelSettings.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.gbPnlCfgFile.ResumeLayout(False)
        Me.gbPanelEditCtls.ResumeLayout(False)
        Me.gbPanelEditCtls.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
