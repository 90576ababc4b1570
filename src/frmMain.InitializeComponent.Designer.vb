Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tmrRecvDecode = New System.Windows.Forms.Timer(Me.components)
        Me.tmrGeneral = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMainContainer = New System.Windows.Forms.Panel()
        Me.pnlBtnRootPanel = New System.Windows.Forms.Panel()
        Me.lblBtnCurrentCtlChanID = New System.Windows.Forms.Label()
        Me.btnUserBtn1 = New System.Windows.Forms.Button()
        Me.ilBtnPanelBtns2 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblBtnPresetChanID = New System.Windows.Forms.Label()
        Me.lblBtnPresetChanDivLine = New System.Windows.Forms.Label()
        Me.btnBtnTake = New System.Windows.Forms.Button()
        Me.lblBtnPresetChannel = New System.Windows.Forms.Label()
        Me.btnBtnPreset = New System.Windows.Forms.Button()
        Me.btnBtnGainSetToZero = New System.Windows.Forms.Button()
        Me.lblBtnPanelNameID = New System.Windows.Forms.Label()
        Me.lblBtnPanelNameDivLine = New System.Windows.Forms.Label()
        Me.lblBtnGain = New System.Windows.Forms.Label()
        Me.lblBtnMove = New System.Windows.Forms.Label()
        Me.gbBtnActiveChan = New System.Windows.Forms.GroupBox()
        Me.lblBtnActChanID = New System.Windows.Forms.Label()
        Me.rbTakeMain = New System.Windows.Forms.RadioButton()
        Me.lblBtnActiveChannel = New System.Windows.Forms.Label()
        Me.rbSumMain = New System.Windows.Forms.RadioButton()
        Me.tbBtnGainFader = New System.Windows.Forms.TrackBar()
        Me.lblBtnControlChan = New System.Windows.Forms.Label()
        Me.lblBtnPanelName = New System.Windows.Forms.Label()
        Me.pnlXYRootPanel = New System.Windows.Forms.Panel()
        Me.btnXYGainSetToZero = New System.Windows.Forms.Button()
        Me.lblXYMove = New System.Windows.Forms.Label()
        Me.lblXYPanelNameID = New System.Windows.Forms.Label()
        Me.lblXYPanelNameDivLine = New System.Windows.Forms.Label()
        Me.lblXYPresetSrcID = New System.Windows.Forms.Label()
        Me.lblXYPanelName = New System.Windows.Forms.Label()
        Me.lblXYPresetSrcDivLine = New System.Windows.Forms.Label()
        Me.lblXYGain = New System.Windows.Forms.Label()
        Me.lblXYPresetSource = New System.Windows.Forms.Label()
        Me.lblXYActSrcID = New System.Windows.Forms.Label()
        Me.btnXYTake = New System.Windows.Forms.Button()
        Me.btnXYPreset = New System.Windows.Forms.Button()
        Me.btnRelayTest = New System.Windows.Forms.Button()
        Me.lblXYCurrentCtlChanIDDivLine = New System.Windows.Forms.Label()
        Me.btnOptoTest = New System.Windows.Forms.Button()
        Me.lblXYActiveChanDivLine = New System.Windows.Forms.Label()
        Me.lblXYCurrentOutptID = New System.Windows.Forms.Label()
        Me.lblXYActiveSource = New System.Windows.Forms.Label()
        Me.tbXYGainFader = New System.Windows.Forms.TrackBar()
        Me.btnOutptSel = New System.Windows.Forms.Button()
        Me.lblXYCurrentOutpt = New System.Windows.Forms.Label()
        Me.pnlRootPanel = New System.Windows.Forms.Panel()
        Me.btnGainSetToZero = New System.Windows.Forms.Button()
        Me.lblCurrentCtlChanIDDivLine = New System.Windows.Forms.Label()
        Me.lblCurrentCtlChanID = New System.Windows.Forms.Label()
        Me.lblCurrentControlChan = New System.Windows.Forms.Label()
        Me.lblPresetChanID = New System.Windows.Forms.Label()
        Me.lblPresetChanDivLine = New System.Windows.Forms.Label()
        Me.lblMove = New System.Windows.Forms.Label()
        Me.lblPanelNameID = New System.Windows.Forms.Label()
        Me.lblPanelNameDivLine = New System.Windows.Forms.Label()
        Me.lblGain = New System.Windows.Forms.Label()
        Me.lblActChanID = New System.Windows.Forms.Label()
        Me.lblActiveChanDivLine = New System.Windows.Forms.Label()
        Me.btnTake = New System.Windows.Forms.Button()
        Me.lblPresetChannel = New System.Windows.Forms.Label()
        Me.btnPreset = New System.Windows.Forms.Button()
        Me.lblPanelName = New System.Windows.Forms.Label()
        Me.tbGainFader = New System.Windows.Forms.TrackBar()
        Me.lblActiveChannel = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslServerStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslStatusIndication = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslServerIPAdr = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslCfgFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslCfgFileName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslSpacer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllowPanelMoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreventPanelOverlapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectPrimarySrvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectBackupSrvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.msMainMenu = New System.Windows.Forms.MenuStrip()
        Me.pnlMainContainer.SuspendLayout()
        Me.pnlBtnRootPanel.SuspendLayout()
        Me.gbBtnActiveChan.SuspendLayout()
        CType(Me.tbBtnGainFader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlXYRootPanel.SuspendLayout()
        CType(Me.tbXYGainFader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRootPanel.SuspendLayout()
        CType(Me.tbGainFader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.msMainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMainContainer
        '
        Me.pnlMainContainer.AutoScroll = True
        Me.pnlMainContainer.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlMainContainer.Controls.Add(Me.pnlBtnRootPanel)
        Me.pnlMainContainer.Controls.Add(Me.pnlXYRootPanel)
        Me.pnlMainContainer.Controls.Add(Me.pnlRootPanel)
        Me.pnlMainContainer.Location = New System.Drawing.Point(0, 24)
        Me.pnlMainContainer.Name = "pnlMainContainer"
        Me.pnlMainContainer.Size = New System.Drawing.Size(898, 791)
        Me.pnlMainContainer.TabIndex = 4
        '
        'pnlBtnRootPanel
        '
        Me.pnlBtnRootPanel.BackgroundImage = My.Resources.SoftPanel_Button_Panel_Blank
        Me.pnlBtnRootPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnCurrentCtlChanID)
        Me.pnlBtnRootPanel.Controls.Add(Me.btnUserBtn1)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnPresetChanID)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnPresetChanDivLine)
        Me.pnlBtnRootPanel.Controls.Add(Me.btnBtnTake)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnPresetChannel)
        Me.pnlBtnRootPanel.Controls.Add(Me.btnBtnPreset)
        Me.pnlBtnRootPanel.Controls.Add(Me.btnBtnGainSetToZero)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnPanelNameID)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnPanelNameDivLine)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnGain)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnMove)
        Me.pnlBtnRootPanel.Controls.Add(Me.gbBtnActiveChan)
        Me.pnlBtnRootPanel.Controls.Add(Me.tbBtnGainFader)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnControlChan)
        Me.pnlBtnRootPanel.Controls.Add(Me.lblBtnPanelName)
        Me.pnlBtnRootPanel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.pnlBtnRootPanel.Location = New System.Drawing.Point(42, 304)
        Me.pnlBtnRootPanel.Name = "pnlBtnRootPanel"
        Me.pnlBtnRootPanel.Size = New System.Drawing.Size(535, 155)
        Me.pnlBtnRootPanel.TabIndex = 3
        Me.pnlBtnRootPanel.Visible = False
        '
        'lblBtnCurrentCtlChanID
        '
        Me.lblBtnCurrentCtlChanID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblBtnCurrentCtlChanID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnCurrentCtlChanID.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblBtnCurrentCtlChanID.Location = New System.Drawing.Point(13, 8)
        Me.lblBtnCurrentCtlChanID.Name = "lblBtnCurrentCtlChanID"
        Me.lblBtnCurrentCtlChanID.Size = New System.Drawing.Size(86, 13)
        Me.lblBtnCurrentCtlChanID.TabIndex = 38
        Me.lblBtnCurrentCtlChanID.Text = "Control Output"
        Me.lblBtnCurrentCtlChanID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUserBtn1
        '
        Me.btnUserBtn1.BackColor = System.Drawing.Color.SteelBlue
        Me.btnUserBtn1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUserBtn1.ForeColor = System.Drawing.Color.Gray
        Me.btnUserBtn1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUserBtn1.ImageIndex = 1
        Me.btnUserBtn1.ImageList = Me.ilBtnPanelBtns2
        Me.btnUserBtn1.Location = New System.Drawing.Point(9, 43)
        Me.btnUserBtn1.Name = "btnUserBtn1"
        Me.btnUserBtn1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUserBtn1.Size = New System.Drawing.Size(85, 24)
        Me.btnUserBtn1.TabIndex = 32
        Me.btnUserBtn1.Text = "Inactive"
        Me.btnUserBtn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUserBtn1.UseVisualStyleBackColor = False
        Me.btnUserBtn1.Visible = False
        '
        'ilBtnPanelBtns2
        '
        Me.ilBtnPanelBtns2.ImageStream = CType(resources.GetObject("ilBtnPanelBtns2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilBtnPanelBtns2.TransparentColor = System.Drawing.Color.Transparent
        Me.ilBtnPanelBtns2.Images.SetKeyName(0, "ButtonOn.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(1, "ButtonOff.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(2, "ButtonOn_In.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(3, "ButtonOff_In.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(4, "ButtonOn_Out.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(5, "ButtonOff_Out.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(6, "ButtonOn_InOut.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(7, "ButtonOff_InOut.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(8, "ButtonOn_DevID.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(9, "ButtonOff_DevID.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(10, "ButtonOn_Opto.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(11, "ButtonOff_Opto.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(12, "ButtonOn_OptoRelay.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(13, "ButtonOff_OptoRelay.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(14, "ButtonOn_OptoOpto.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(15, "ButtonOff_OptoOpto.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(16, "ButtonOn_Relay.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(17, "ButtonOff_Relay.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(18, "ButtonOn_RelayOpto.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(19, "ButtonOff_RelayOpto.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(20, "ButtonOn_RelayRelay.bmp")
        Me.ilBtnPanelBtns2.Images.SetKeyName(21, "ButtonOff_RelayRelay.bmp")
        '
        'lblBtnPresetChanID
        '
        Me.lblBtnPresetChanID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblBtnPresetChanID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnPresetChanID.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblBtnPresetChanID.Location = New System.Drawing.Point(240, 8)
        Me.lblBtnPresetChanID.Name = "lblBtnPresetChanID"
        Me.lblBtnPresetChanID.Size = New System.Drawing.Size(86, 13)
        Me.lblBtnPresetChanID.TabIndex = 54
        Me.lblBtnPresetChanID.Text = "Preset Source"
        Me.lblBtnPresetChanID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBtnPresetChanDivLine
        '
        Me.lblBtnPresetChanDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblBtnPresetChanDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblBtnPresetChanDivLine.Location = New System.Drawing.Point(240, 8)
        Me.lblBtnPresetChanDivLine.Name = "lblBtnPresetChanDivLine"
        Me.lblBtnPresetChanDivLine.Size = New System.Drawing.Size(282, 1)
        Me.lblBtnPresetChanDivLine.TabIndex = 55
        '
        'btnBtnTake
        '
        Me.btnBtnTake.BackColor = System.Drawing.Color.White
        Me.btnBtnTake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBtnTake.ForeColor = System.Drawing.Color.Firebrick
        Me.btnBtnTake.Image = My.Resources.TakeButton
        Me.btnBtnTake.Location = New System.Drawing.Point(456, 25)
        Me.btnBtnTake.Name = "btnBtnTake"
        Me.btnBtnTake.Size = New System.Drawing.Size(66, 30)
        Me.btnBtnTake.TabIndex = 53
        Me.btnBtnTake.Text = "  TAKE"
        Me.btnBtnTake.UseVisualStyleBackColor = False
        '
        'lblBtnPresetChannel
        '
        Me.lblBtnPresetChannel.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnPresetChannel.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnPresetChannel.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblBtnPresetChannel.Location = New System.Drawing.Point(238, 25)
        Me.lblBtnPresetChannel.Name = "lblBtnPresetChannel"
        Me.lblBtnPresetChannel.Size = New System.Drawing.Size(152, 33)
        Me.lblBtnPresetChannel.TabIndex = 52
        Me.lblBtnPresetChannel.Text = "NoSystem"
        '
        'btnBtnPreset
        '
        Me.btnBtnPreset.BackColor = System.Drawing.Color.White
        Me.btnBtnPreset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBtnPreset.ForeColor = System.Drawing.Color.DimGray
        Me.btnBtnPreset.Location = New System.Drawing.Point(402, 25)
        Me.btnBtnPreset.Name = "btnBtnPreset"
        Me.btnBtnPreset.Size = New System.Drawing.Size(52, 30)
        Me.btnBtnPreset.TabIndex = 51
        Me.btnBtnPreset.Text = "Select"
        Me.btnBtnPreset.UseVisualStyleBackColor = False
        '
        'btnBtnGainSetToZero
        '
        Me.btnBtnGainSetToZero.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnBtnGainSetToZero.FlatAppearance.BorderSize = 4
        Me.btnBtnGainSetToZero.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBtnGainSetToZero.Location = New System.Drawing.Point(220, 44)
        Me.btnBtnGainSetToZero.Name = "btnBtnGainSetToZero"
        Me.btnBtnGainSetToZero.Size = New System.Drawing.Size(12, 12)
        Me.btnBtnGainSetToZero.TabIndex = 50
        Me.btnBtnGainSetToZero.UseVisualStyleBackColor = True
        '
        'lblBtnPanelNameID
        '
        Me.lblBtnPanelNameID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblBtnPanelNameID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnPanelNameID.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblBtnPanelNameID.Location = New System.Drawing.Point(13, 8)
        Me.lblBtnPanelNameID.Name = "lblBtnPanelNameID"
        Me.lblBtnPanelNameID.Size = New System.Drawing.Size(86, 13)
        Me.lblBtnPanelNameID.TabIndex = 45
        Me.lblBtnPanelNameID.Text = "Panel Name"
        Me.lblBtnPanelNameID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBtnPanelNameDivLine
        '
        Me.lblBtnPanelNameDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblBtnPanelNameDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblBtnPanelNameDivLine.Location = New System.Drawing.Point(13, 8)
        Me.lblBtnPanelNameDivLine.Name = "lblBtnPanelNameDivLine"
        Me.lblBtnPanelNameDivLine.Size = New System.Drawing.Size(175, 1)
        Me.lblBtnPanelNameDivLine.TabIndex = 46
        '
        'lblBtnGain
        '
        Me.lblBtnGain.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnGain.ForeColor = System.Drawing.Color.Silver
        Me.lblBtnGain.Location = New System.Drawing.Point(176, 11)
        Me.lblBtnGain.Name = "lblBtnGain"
        Me.lblBtnGain.Size = New System.Drawing.Size(50, 13)
        Me.lblBtnGain.TabIndex = 37
        Me.lblBtnGain.Text = "0db"
        Me.lblBtnGain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBtnMove
        '
        Me.lblBtnMove.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnMove.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnMove.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblBtnMove.Location = New System.Drawing.Point(490, 10)
        Me.lblBtnMove.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBtnMove.Name = "lblBtnMove"
        Me.lblBtnMove.Size = New System.Drawing.Size(40, 14)
        Me.lblBtnMove.TabIndex = 14
        Me.lblBtnMove.Text = "MOVE"
        Me.lblBtnMove.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'gbBtnActiveChan
        '
        Me.gbBtnActiveChan.BackColor = System.Drawing.Color.Transparent
        Me.gbBtnActiveChan.Controls.Add(Me.lblBtnActChanID)
        Me.gbBtnActiveChan.Controls.Add(Me.rbTakeMain)
        Me.gbBtnActiveChan.Controls.Add(Me.lblBtnActiveChannel)
        Me.gbBtnActiveChan.Controls.Add(Me.rbSumMain)
        Me.gbBtnActiveChan.ForeColor = System.Drawing.Color.Silver
        Me.gbBtnActiveChan.Location = New System.Drawing.Point(242, 52)
        Me.gbBtnActiveChan.Name = "gbBtnActiveChan"
        Me.gbBtnActiveChan.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.gbBtnActiveChan.Size = New System.Drawing.Size(280, 90)
        Me.gbBtnActiveChan.TabIndex = 24
        Me.gbBtnActiveChan.TabStop = False
        '
        'lblBtnActChanID
        '
        Me.lblBtnActChanID.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblBtnActChanID.Location = New System.Drawing.Point(193, 10)
        Me.lblBtnActChanID.Name = "lblBtnActChanID"
        Me.lblBtnActChanID.Size = New System.Drawing.Size(86, 13)
        Me.lblBtnActChanID.TabIndex = 24
        Me.lblBtnActChanID.Text = "Active Source"
        '
        'rbTakeMain
        '
        Me.rbTakeMain.AutoSize = True
        Me.rbTakeMain.BackColor = System.Drawing.Color.Transparent
        Me.rbTakeMain.Enabled = False
        Me.rbTakeMain.ForeColor = System.Drawing.Color.Silver
        Me.rbTakeMain.Location = New System.Drawing.Point(6, 20)
        Me.rbTakeMain.Name = "rbTakeMain"
        Me.rbTakeMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbTakeMain.Size = New System.Drawing.Size(103, 17)
        Me.rbTakeMain.TabIndex = 23
        Me.rbTakeMain.Text = "Take/Replace"
        Me.rbTakeMain.UseVisualStyleBackColor = False
        '
        'lblBtnActiveChannel
        '
        Me.lblBtnActiveChannel.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnActiveChannel.Font = New System.Drawing.Font("Courier New", 32.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnActiveChannel.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblBtnActiveChannel.Location = New System.Drawing.Point(52, 42)
        Me.lblBtnActiveChannel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBtnActiveChannel.Name = "lblBtnActiveChannel"
        Me.lblBtnActiveChannel.Size = New System.Drawing.Size(230, 44)
        Me.lblBtnActiveChannel.TabIndex = 20
        Me.lblBtnActiveChannel.Text = "NoSystem"
        '
        'rbSumMain
        '
        Me.rbSumMain.AutoSize = True
        Me.rbSumMain.BackColor = System.Drawing.Color.Transparent
        Me.rbSumMain.Enabled = False
        Me.rbSumMain.ForeColor = System.Drawing.Color.Silver
        Me.rbSumMain.Location = New System.Drawing.Point(6, 39)
        Me.rbSumMain.Name = "rbSumMain"
        Me.rbSumMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbSumMain.Size = New System.Drawing.Size(51, 17)
        Me.rbSumMain.TabIndex = 22
        Me.rbSumMain.Text = "Sum"
        Me.rbSumMain.UseVisualStyleBackColor = False
        '
        'tbBtnGainFader
        '
        Me.tbBtnGainFader.BackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.tbBtnGainFader.LargeChange = 10
        Me.tbBtnGainFader.Location = New System.Drawing.Point(190, 18)
        Me.tbBtnGainFader.Margin = New System.Windows.Forms.Padding(0)
        Me.tbBtnGainFader.Maximum = 1264
        Me.tbBtnGainFader.Name = "tbBtnGainFader"
        Me.tbBtnGainFader.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbBtnGainFader.Size = New System.Drawing.Size(45, 132)
        Me.tbBtnGainFader.TabIndex = 36
        Me.tbBtnGainFader.TickFrequency = 150
        Me.tbBtnGainFader.Value = 1024
        '
        'lblBtnControlChan
        '
        Me.lblBtnControlChan.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnControlChan.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnControlChan.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblBtnControlChan.Location = New System.Drawing.Point(13, 19)
        Me.lblBtnControlChan.Name = "lblBtnControlChan"
        Me.lblBtnControlChan.Size = New System.Drawing.Size(133, 26)
        Me.lblBtnControlChan.TabIndex = 7
        Me.lblBtnControlChan.Text = "NoSystem"
        Me.lblBtnControlChan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBtnPanelName
        '
        Me.lblBtnPanelName.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnPanelName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnPanelName.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblBtnPanelName.Location = New System.Drawing.Point(13, 23)
        Me.lblBtnPanelName.Name = "lblBtnPanelName"
        Me.lblBtnPanelName.Size = New System.Drawing.Size(182, 16)
        Me.lblBtnPanelName.TabIndex = 47
        Me.lblBtnPanelName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlXYRootPanel
        '
        Me.pnlXYRootPanel.BackgroundImage = My.Resources.SoftPanel_Blank_Panel_Blank
        Me.pnlXYRootPanel.Controls.Add(Me.btnXYGainSetToZero)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYMove)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYPanelNameID)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYPanelNameDivLine)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYPresetSrcID)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYPanelName)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYPresetSrcDivLine)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYGain)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYPresetSource)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYActSrcID)
        Me.pnlXYRootPanel.Controls.Add(Me.btnXYTake)
        Me.pnlXYRootPanel.Controls.Add(Me.btnXYPreset)
        Me.pnlXYRootPanel.Controls.Add(Me.btnRelayTest)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYCurrentCtlChanIDDivLine)
        Me.pnlXYRootPanel.Controls.Add(Me.btnOptoTest)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYActiveChanDivLine)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYCurrentOutptID)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYActiveSource)
        Me.pnlXYRootPanel.Controls.Add(Me.tbXYGainFader)
        Me.pnlXYRootPanel.Controls.Add(Me.btnOutptSel)
        Me.pnlXYRootPanel.Controls.Add(Me.lblXYCurrentOutpt)
        Me.pnlXYRootPanel.Location = New System.Drawing.Point(26, 150)
        Me.pnlXYRootPanel.Name = "pnlXYRootPanel"
        Me.pnlXYRootPanel.Size = New System.Drawing.Size(535, 128)
        Me.pnlXYRootPanel.TabIndex = 15
        Me.pnlXYRootPanel.Tag = "3"
        Me.pnlXYRootPanel.Visible = False
        '
        'btnXYGainSetToZero
        '
        Me.btnXYGainSetToZero.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnXYGainSetToZero.FlatAppearance.BorderSize = 4
        Me.btnXYGainSetToZero.Location = New System.Drawing.Point(220, 39)
        Me.btnXYGainSetToZero.Name = "btnXYGainSetToZero"
        Me.btnXYGainSetToZero.Size = New System.Drawing.Size(12, 12)
        Me.btnXYGainSetToZero.TabIndex = 49
        Me.btnXYGainSetToZero.UseVisualStyleBackColor = True
        '
        'lblXYMove
        '
        Me.lblXYMove.BackColor = System.Drawing.Color.Transparent
        Me.lblXYMove.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYMove.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblXYMove.Location = New System.Drawing.Point(490, 10)
        Me.lblXYMove.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXYMove.Name = "lblXYMove"
        Me.lblXYMove.Size = New System.Drawing.Size(40, 14)
        Me.lblXYMove.TabIndex = 28
        Me.lblXYMove.Text = "MOVE"
        '
        'lblXYPanelNameID
        '
        Me.lblXYPanelNameID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYPanelNameID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYPanelNameID.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblXYPanelNameID.Location = New System.Drawing.Point(13, 8)
        Me.lblXYPanelNameID.Name = "lblXYPanelNameID"
        Me.lblXYPanelNameID.Size = New System.Drawing.Size(86, 13)
        Me.lblXYPanelNameID.TabIndex = 43
        Me.lblXYPanelNameID.Text = "Panel Name"
        Me.lblXYPanelNameID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXYPanelNameDivLine
        '
        Me.lblXYPanelNameDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYPanelNameDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblXYPanelNameDivLine.Location = New System.Drawing.Point(13, 8)
        Me.lblXYPanelNameDivLine.Name = "lblXYPanelNameDivLine"
        Me.lblXYPanelNameDivLine.Size = New System.Drawing.Size(175, 1)
        Me.lblXYPanelNameDivLine.TabIndex = 44
        '
        'lblXYPresetSrcID
        '
        Me.lblXYPresetSrcID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYPresetSrcID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYPresetSrcID.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblXYPresetSrcID.Location = New System.Drawing.Point(240, 8)
        Me.lblXYPresetSrcID.Name = "lblXYPresetSrcID"
        Me.lblXYPresetSrcID.Size = New System.Drawing.Size(86, 13)
        Me.lblXYPresetSrcID.TabIndex = 41
        Me.lblXYPresetSrcID.Text = "Preset Source"
        Me.lblXYPresetSrcID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXYPanelName
        '
        Me.lblXYPanelName.BackColor = System.Drawing.Color.Transparent
        Me.lblXYPanelName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYPanelName.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblXYPanelName.Location = New System.Drawing.Point(13, 23)
        Me.lblXYPanelName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXYPanelName.Name = "lblXYPanelName"
        Me.lblXYPanelName.Size = New System.Drawing.Size(182, 35)
        Me.lblXYPanelName.TabIndex = 47
        Me.lblXYPanelName.Text = "This is a panelname string"
        '
        'lblXYPresetSrcDivLine
        '
        Me.lblXYPresetSrcDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYPresetSrcDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblXYPresetSrcDivLine.Location = New System.Drawing.Point(240, 8)
        Me.lblXYPresetSrcDivLine.Name = "lblXYPresetSrcDivLine"
        Me.lblXYPresetSrcDivLine.Size = New System.Drawing.Size(282, 1)
        Me.lblXYPresetSrcDivLine.TabIndex = 42
        '
        'lblXYGain
        '
        Me.lblXYGain.BackColor = System.Drawing.Color.Transparent
        Me.lblXYGain.ForeColor = System.Drawing.Color.Silver
        Me.lblXYGain.Location = New System.Drawing.Point(180, 10)
        Me.lblXYGain.Name = "lblXYGain"
        Me.lblXYGain.Size = New System.Drawing.Size(50, 13)
        Me.lblXYGain.TabIndex = 40
        Me.lblXYGain.Text = "0db"
        Me.lblXYGain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXYPresetSource
        '
        Me.lblXYPresetSource.BackColor = System.Drawing.Color.Transparent
        Me.lblXYPresetSource.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYPresetSource.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblXYPresetSource.Location = New System.Drawing.Point(238, 25)
        Me.lblXYPresetSource.Name = "lblXYPresetSource"
        Me.lblXYPresetSource.Size = New System.Drawing.Size(152, 33)
        Me.lblXYPresetSource.TabIndex = 30
        Me.lblXYPresetSource.Text = "NoSystem"
        '
        'lblXYActSrcID
        '
        Me.lblXYActSrcID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYActSrcID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYActSrcID.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblXYActSrcID.Location = New System.Drawing.Point(240, 60)
        Me.lblXYActSrcID.Name = "lblXYActSrcID"
        Me.lblXYActSrcID.Size = New System.Drawing.Size(86, 13)
        Me.lblXYActSrcID.TabIndex = 25
        Me.lblXYActSrcID.Text = "Active Source"
        Me.lblXYActSrcID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnXYTake
        '
        Me.btnXYTake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXYTake.ForeColor = System.Drawing.Color.Firebrick
        Me.btnXYTake.Image = CType(resources.GetObject("btnXYTake.Image"), System.Drawing.Image)
        Me.btnXYTake.Location = New System.Drawing.Point(456, 25)
        Me.btnXYTake.Name = "btnXYTake"
        Me.btnXYTake.Size = New System.Drawing.Size(66, 30)
        Me.btnXYTake.TabIndex = 38
        Me.btnXYTake.Tag = "3"
        Me.btnXYTake.Text = "  TAKE"
        Me.btnXYTake.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnXYTake.UseVisualStyleBackColor = True
        '
        'btnXYPreset
        '
        Me.btnXYPreset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnXYPreset.ForeColor = System.Drawing.Color.DimGray
        Me.btnXYPreset.Location = New System.Drawing.Point(402, 25)
        Me.btnXYPreset.Name = "btnXYPreset"
        Me.btnXYPreset.Size = New System.Drawing.Size(52, 30)
        Me.btnXYPreset.TabIndex = 37
        Me.btnXYPreset.Tag = "3"
        Me.btnXYPreset.Text = "Select"
        Me.btnXYPreset.UseVisualStyleBackColor = True
        '
        'btnRelayTest
        '
        Me.btnRelayTest.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRelayTest.Image = My.Resources.OptRelTestOffSmall
        Me.btnRelayTest.Location = New System.Drawing.Point(157, 62)
        Me.btnRelayTest.Name = "btnRelayTest"
        Me.btnRelayTest.Size = New System.Drawing.Size(32, 13)
        Me.btnRelayTest.TabIndex = 36
        Me.btnRelayTest.Tag = "3"
        Me.btnRelayTest.UseVisualStyleBackColor = True
        '
        'lblXYCurrentCtlChanIDDivLine
        '
        Me.lblXYCurrentCtlChanIDDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYCurrentCtlChanIDDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblXYCurrentCtlChanIDDivLine.Location = New System.Drawing.Point(13, 60)
        Me.lblXYCurrentCtlChanIDDivLine.Name = "lblXYCurrentCtlChanIDDivLine"
        Me.lblXYCurrentCtlChanIDDivLine.Size = New System.Drawing.Size(175, 1)
        Me.lblXYCurrentCtlChanIDDivLine.TabIndex = 22
        '
        'btnOptoTest
        '
        Me.btnOptoTest.Image = My.Resources.OptRelTestOffSmall
        Me.btnOptoTest.Location = New System.Drawing.Point(490, 62)
        Me.btnOptoTest.Name = "btnOptoTest"
        Me.btnOptoTest.Size = New System.Drawing.Size(32, 13)
        Me.btnOptoTest.TabIndex = 35
        Me.btnOptoTest.Tag = "3"
        Me.btnOptoTest.UseVisualStyleBackColor = True
        '
        'lblXYActiveChanDivLine
        '
        Me.lblXYActiveChanDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYActiveChanDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblXYActiveChanDivLine.Location = New System.Drawing.Point(240, 60)
        Me.lblXYActiveChanDivLine.Name = "lblXYActiveChanDivLine"
        Me.lblXYActiveChanDivLine.Size = New System.Drawing.Size(282, 1)
        Me.lblXYActiveChanDivLine.TabIndex = 23
        '
        'lblXYCurrentOutptID
        '
        Me.lblXYCurrentOutptID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblXYCurrentOutptID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYCurrentOutptID.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblXYCurrentOutptID.Location = New System.Drawing.Point(13, 60)
        Me.lblXYCurrentOutptID.Name = "lblXYCurrentOutptID"
        Me.lblXYCurrentOutptID.Size = New System.Drawing.Size(86, 13)
        Me.lblXYCurrentOutptID.TabIndex = 24
        Me.lblXYCurrentOutptID.Text = "Current Output"
        Me.lblXYCurrentOutptID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXYActiveSource
        '
        Me.lblXYActiveSource.BackColor = System.Drawing.Color.Transparent
        Me.lblXYActiveSource.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYActiveSource.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblXYActiveSource.Location = New System.Drawing.Point(235, 68)
        Me.lblXYActiveSource.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXYActiveSource.Name = "lblXYActiveSource"
        Me.lblXYActiveSource.Size = New System.Drawing.Size(255, 54)
        Me.lblXYActiveSource.TabIndex = 27
        Me.lblXYActiveSource.Text = "NoSystem"
        '
        'tbXYGainFader
        '
        Me.tbXYGainFader.BackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.tbXYGainFader.LargeChange = 10
        Me.tbXYGainFader.Location = New System.Drawing.Point(190, 18)
        Me.tbXYGainFader.Margin = New System.Windows.Forms.Padding(0)
        Me.tbXYGainFader.Maximum = 1264
        Me.tbXYGainFader.Name = "tbXYGainFader"
        Me.tbXYGainFader.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbXYGainFader.Size = New System.Drawing.Size(45, 106)
        Me.tbXYGainFader.TabIndex = 39
        Me.tbXYGainFader.TickFrequency = 150
        Me.tbXYGainFader.Value = 1024
        '
        'btnOutptSel
        '
        Me.btnOutptSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOutptSel.ForeColor = System.Drawing.Color.DimGray
        Me.btnOutptSel.Location = New System.Drawing.Point(102, 62)
        Me.btnOutptSel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOutptSel.Name = "btnOutptSel"
        Me.btnOutptSel.Size = New System.Drawing.Size(51, 22)
        Me.btnOutptSel.TabIndex = 29
        Me.btnOutptSel.Tag = "3"
        Me.btnOutptSel.Text = "Select"
        Me.btnOutptSel.UseVisualStyleBackColor = True
        '
        'lblXYCurrentOutpt
        '
        Me.lblXYCurrentOutpt.BackColor = System.Drawing.Color.Transparent
        Me.lblXYCurrentOutpt.Font = New System.Drawing.Font("Courier New", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXYCurrentOutpt.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblXYCurrentOutpt.Location = New System.Drawing.Point(7, 82)
        Me.lblXYCurrentOutpt.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXYCurrentOutpt.Name = "lblXYCurrentOutpt"
        Me.lblXYCurrentOutpt.Size = New System.Drawing.Size(170, 36)
        Me.lblXYCurrentOutpt.TabIndex = 26
        Me.lblXYCurrentOutpt.Text = "NoSystem"
        '
        'pnlRootPanel
        '
        Me.pnlRootPanel.BackgroundImage = My.Resources.SoftPanel_Blank_Panel_Blank
        Me.pnlRootPanel.Controls.Add(Me.btnGainSetToZero)
        Me.pnlRootPanel.Controls.Add(Me.lblCurrentCtlChanIDDivLine)
        Me.pnlRootPanel.Controls.Add(Me.lblCurrentCtlChanID)
        Me.pnlRootPanel.Controls.Add(Me.lblCurrentControlChan)
        Me.pnlRootPanel.Controls.Add(Me.lblPresetChanID)
        Me.pnlRootPanel.Controls.Add(Me.lblPresetChanDivLine)
        Me.pnlRootPanel.Controls.Add(Me.lblMove)
        Me.pnlRootPanel.Controls.Add(Me.lblPanelNameID)
        Me.pnlRootPanel.Controls.Add(Me.lblPanelNameDivLine)
        Me.pnlRootPanel.Controls.Add(Me.lblGain)
        Me.pnlRootPanel.Controls.Add(Me.lblActChanID)
        Me.pnlRootPanel.Controls.Add(Me.lblActiveChanDivLine)
        Me.pnlRootPanel.Controls.Add(Me.btnTake)
        Me.pnlRootPanel.Controls.Add(Me.lblPresetChannel)
        Me.pnlRootPanel.Controls.Add(Me.btnPreset)
        Me.pnlRootPanel.Controls.Add(Me.lblPanelName)
        Me.pnlRootPanel.Controls.Add(Me.tbGainFader)
        Me.pnlRootPanel.Controls.Add(Me.lblActiveChannel)
        Me.pnlRootPanel.Location = New System.Drawing.Point(0, 0)
        Me.pnlRootPanel.Name = "pnlRootPanel"
        Me.pnlRootPanel.Size = New System.Drawing.Size(535, 128)
        Me.pnlRootPanel.TabIndex = 2
        Me.pnlRootPanel.Visible = False
        '
        'btnGainSetToZero
        '
        Me.btnGainSetToZero.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnGainSetToZero.FlatAppearance.BorderSize = 4
        Me.btnGainSetToZero.Location = New System.Drawing.Point(220, 39)
        Me.btnGainSetToZero.Name = "btnGainSetToZero"
        Me.btnGainSetToZero.Size = New System.Drawing.Size(12, 12)
        Me.btnGainSetToZero.TabIndex = 48
        Me.btnGainSetToZero.UseVisualStyleBackColor = True
        '
        'lblCurrentCtlChanIDDivLine
        '
        Me.lblCurrentCtlChanIDDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblCurrentCtlChanIDDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblCurrentCtlChanIDDivLine.Location = New System.Drawing.Point(13, 60)
        Me.lblCurrentCtlChanIDDivLine.Name = "lblCurrentCtlChanIDDivLine"
        Me.lblCurrentCtlChanIDDivLine.Size = New System.Drawing.Size(175, 1)
        Me.lblCurrentCtlChanIDDivLine.TabIndex = 46
        '
        'lblCurrentCtlChanID
        '
        Me.lblCurrentCtlChanID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblCurrentCtlChanID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentCtlChanID.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblCurrentCtlChanID.Location = New System.Drawing.Point(13, 60)
        Me.lblCurrentCtlChanID.Name = "lblCurrentCtlChanID"
        Me.lblCurrentCtlChanID.Size = New System.Drawing.Size(86, 13)
        Me.lblCurrentCtlChanID.TabIndex = 47
        Me.lblCurrentCtlChanID.Text = "Control Output"
        Me.lblCurrentCtlChanID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentControlChan
        '
        Me.lblCurrentControlChan.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentControlChan.Font = New System.Drawing.Font("Courier New", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentControlChan.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblCurrentControlChan.Location = New System.Drawing.Point(7, 82)
        Me.lblCurrentControlChan.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCurrentControlChan.Name = "lblCurrentControlChan"
        Me.lblCurrentControlChan.Size = New System.Drawing.Size(170, 36)
        Me.lblCurrentControlChan.TabIndex = 45
        Me.lblCurrentControlChan.Text = "NoSystem"
        '
        'lblPresetChanID
        '
        Me.lblPresetChanID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPresetChanID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresetChanID.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPresetChanID.Location = New System.Drawing.Point(240, 8)
        Me.lblPresetChanID.Name = "lblPresetChanID"
        Me.lblPresetChanID.Size = New System.Drawing.Size(86, 13)
        Me.lblPresetChanID.TabIndex = 43
        Me.lblPresetChanID.Text = "Preset Source"
        Me.lblPresetChanID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPresetChanDivLine
        '
        Me.lblPresetChanDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPresetChanDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblPresetChanDivLine.Location = New System.Drawing.Point(240, 8)
        Me.lblPresetChanDivLine.Name = "lblPresetChanDivLine"
        Me.lblPresetChanDivLine.Size = New System.Drawing.Size(282, 1)
        Me.lblPresetChanDivLine.TabIndex = 44
        '
        'lblMove
        '
        Me.lblMove.BackColor = System.Drawing.Color.Transparent
        Me.lblMove.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMove.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMove.Location = New System.Drawing.Point(490, 10)
        Me.lblMove.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(40, 14)
        Me.lblMove.TabIndex = 0
        Me.lblMove.Text = "MOVE"
        Me.lblMove.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPanelNameID
        '
        Me.lblPanelNameID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPanelNameID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelNameID.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPanelNameID.Location = New System.Drawing.Point(13, 8)
        Me.lblPanelNameID.Name = "lblPanelNameID"
        Me.lblPanelNameID.Size = New System.Drawing.Size(86, 13)
        Me.lblPanelNameID.TabIndex = 21
        Me.lblPanelNameID.Text = "Panel Name"
        Me.lblPanelNameID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPanelNameDivLine
        '
        Me.lblPanelNameDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPanelNameDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblPanelNameDivLine.Location = New System.Drawing.Point(13, 8)
        Me.lblPanelNameDivLine.Name = "lblPanelNameDivLine"
        Me.lblPanelNameDivLine.Size = New System.Drawing.Size(175, 1)
        Me.lblPanelNameDivLine.TabIndex = 22
        '
        'lblGain
        '
        Me.lblGain.BackColor = System.Drawing.Color.Transparent
        Me.lblGain.ForeColor = System.Drawing.Color.Silver
        Me.lblGain.Location = New System.Drawing.Point(180, 10)
        Me.lblGain.Name = "lblGain"
        Me.lblGain.Size = New System.Drawing.Size(50, 13)
        Me.lblGain.TabIndex = 20
        Me.lblGain.Text = "0db"
        Me.lblGain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblActChanID
        '
        Me.lblActChanID.BackColor = System.Drawing.Color.SteelBlue
        Me.lblActChanID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActChanID.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblActChanID.Location = New System.Drawing.Point(240, 60)
        Me.lblActChanID.Name = "lblActChanID"
        Me.lblActChanID.Size = New System.Drawing.Size(86, 13)
        Me.lblActChanID.TabIndex = 13
        Me.lblActChanID.Text = "Active Source"
        Me.lblActChanID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblActiveChanDivLine
        '
        Me.lblActiveChanDivLine.BackColor = System.Drawing.Color.SteelBlue
        Me.lblActiveChanDivLine.ForeColor = System.Drawing.Color.LightGray
        Me.lblActiveChanDivLine.Location = New System.Drawing.Point(240, 60)
        Me.lblActiveChanDivLine.Name = "lblActiveChanDivLine"
        Me.lblActiveChanDivLine.Size = New System.Drawing.Size(282, 1)
        Me.lblActiveChanDivLine.TabIndex = 18
        '
        'btnTake
        '
        Me.btnTake.BackColor = System.Drawing.Color.White
        Me.btnTake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTake.ForeColor = System.Drawing.Color.Firebrick
        Me.btnTake.Image = My.Resources.TakeButton
        Me.btnTake.Location = New System.Drawing.Point(456, 25)
        Me.btnTake.Name = "btnTake"
        Me.btnTake.Size = New System.Drawing.Size(66, 30)
        Me.btnTake.TabIndex = 5
        Me.btnTake.Text = "  TAKE"
        Me.btnTake.UseVisualStyleBackColor = False
        '
        'lblPresetChannel
        '
        Me.lblPresetChannel.BackColor = System.Drawing.Color.Transparent
        Me.lblPresetChannel.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresetChannel.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPresetChannel.Location = New System.Drawing.Point(238, 25)
        Me.lblPresetChannel.Name = "lblPresetChannel"
        Me.lblPresetChannel.Size = New System.Drawing.Size(152, 33)
        Me.lblPresetChannel.TabIndex = 4
        Me.lblPresetChannel.Text = "NoSystem"
        '
        'btnPreset
        '
        Me.btnPreset.BackColor = System.Drawing.Color.White
        Me.btnPreset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreset.ForeColor = System.Drawing.Color.DimGray
        Me.btnPreset.Location = New System.Drawing.Point(402, 25)
        Me.btnPreset.Name = "btnPreset"
        Me.btnPreset.Size = New System.Drawing.Size(52, 30)
        Me.btnPreset.TabIndex = 1
        Me.btnPreset.Text = "Select"
        Me.btnPreset.UseVisualStyleBackColor = False
        '
        'lblPanelName
        '
        Me.lblPanelName.BackColor = System.Drawing.Color.Transparent
        Me.lblPanelName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelName.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPanelName.Location = New System.Drawing.Point(13, 23)
        Me.lblPanelName.Name = "lblPanelName"
        Me.lblPanelName.Size = New System.Drawing.Size(182, 35)
        Me.lblPanelName.TabIndex = 6
        Me.lblPanelName.Text = "This is a panelname string"
        '
        'tbGainFader
        '
        Me.tbGainFader.BackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.tbGainFader.LargeChange = 10
        Me.tbGainFader.Location = New System.Drawing.Point(190, 18)
        Me.tbGainFader.Margin = New System.Windows.Forms.Padding(0)
        Me.tbGainFader.Maximum = 1264
        Me.tbGainFader.Name = "tbGainFader"
        Me.tbGainFader.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbGainFader.Size = New System.Drawing.Size(45, 106)
        Me.tbGainFader.TabIndex = 19
        Me.tbGainFader.TickFrequency = 150
        Me.tbGainFader.Value = 1024
        '
        'lblActiveChannel
        '
        Me.lblActiveChannel.BackColor = System.Drawing.Color.Transparent
        Me.lblActiveChannel.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActiveChannel.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblActiveChannel.Location = New System.Drawing.Point(235, 68)
        Me.lblActiveChannel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblActiveChannel.Name = "lblActiveChannel"
        Me.lblActiveChannel.Size = New System.Drawing.Size(255, 54)
        Me.lblActiveChannel.TabIndex = 2
        Me.lblActiveChannel.Text = "NoSystem"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslServerStatus, Me.tsslStatusIndication, Me.tsslServerIPAdr, Me.tsslCfgFile, Me.tsslCfgFileName, Me.tsslSpacer})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 816)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(898, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslServerStatus
        '
        Me.tsslServerStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tsslServerStatus.Name = "tsslServerStatus"
        Me.tsslServerStatus.Size = New System.Drawing.Size(42, 17)
        Me.tsslServerStatus.Text = "Status:"
        Me.tsslServerStatus.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'tsslStatusIndication
        '
        Me.tsslStatusIndication.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslStatusIndication.ForeColor = System.Drawing.Color.Red
        Me.tsslStatusIndication.Name = "tsslStatusIndication"
        Me.tsslStatusIndication.Size = New System.Drawing.Size(83, 17)
        Me.tsslStatusIndication.Text = "Disconnected"
        Me.tsslStatusIndication.ToolTipText = "Status TCP/IP Of Connection To GARRETRA Server Module"
        '
        'tsslServerIPAdr
        '
        Me.tsslServerIPAdr.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslServerIPAdr.Name = "tsslServerIPAdr"
        Me.tsslServerIPAdr.Size = New System.Drawing.Size(118, 17)
        Me.tsslServerIPAdr.Text = "Server Adr: 127.0.0.1"
        Me.tsslServerIPAdr.ToolTipText = "IP Address And Port Of GARRETRA Server Module Connection"
        '
        'tsslCfgFile
        '
        Me.tsslCfgFile.Name = "tsslCfgFile"
        Me.tsslCfgFile.Size = New System.Drawing.Size(61, 17)
        Me.tsslCfgFile.Text = "Config File:"
        '
        'tsslCfgFileName
        '
        Me.tsslCfgFileName.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslCfgFileName.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.tsslCfgFileName.Name = "tsslCfgFileName"
        Me.tsslCfgFileName.Size = New System.Drawing.Size(71, 17)
        Me.tsslCfgFileName.Text = "filename.xml"
        Me.tsslCfgFileName.ToolTipText = "Panel Configuration File Currently In Use"
        '
        'tsslSpacer
        '
        Me.tsslSpacer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslSpacer.ForeColor = System.Drawing.Color.Red
        Me.tsslSpacer.Name = "tsslSpacer"
        Me.tsslSpacer.Size = New System.Drawing.Size(508, 17)
        Me.tsslSpacer.Spring = True
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupOptionsToolStripMenuItem, Me.ColorChangeToolStripMenuItem, Me.AllowPanelMoveToolStripMenuItem, Me.PreventPanelOverlapToolStripMenuItem, Me.LoadProfileToolStripMenuItem, Me.ConnectPrimarySrvToolStripMenuItem, Me.ConnectBackupSrvToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'SetupOptionsToolStripMenuItem
        '
        Me.SetupOptionsToolStripMenuItem.Name = "SetupOptionsToolStripMenuItem"
        Me.SetupOptionsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SetupOptionsToolStripMenuItem.Text = "&Setup Options"
        '
        'ColorChangeToolStripMenuItem
        '
        Me.ColorChangeToolStripMenuItem.Name = "ColorChangeToolStripMenuItem"
        Me.ColorChangeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ColorChangeToolStripMenuItem.Text = "Set Workbench Color"
        '
        'AllowPanelMoveToolStripMenuItem
        '
        Me.AllowPanelMoveToolStripMenuItem.Name = "AllowPanelMoveToolStripMenuItem"
        Me.AllowPanelMoveToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AllowPanelMoveToolStripMenuItem.Text = "Allow Panel Move"
        '
        'PreventPanelOverlapToolStripMenuItem
        '
        Me.PreventPanelOverlapToolStripMenuItem.Name = "PreventPanelOverlapToolStripMenuItem"
        Me.PreventPanelOverlapToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PreventPanelOverlapToolStripMenuItem.Text = "Prevent Panel Overlap"
        '
        'LoadProfileToolStripMenuItem
        '
        Me.LoadProfileToolStripMenuItem.Name = "LoadProfileToolStripMenuItem"
        Me.LoadProfileToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.LoadProfileToolStripMenuItem.Text = "&Load Panel Config File"
        '
        'ConnectPrimarySrvToolStripMenuItem
        '
        Me.ConnectPrimarySrvToolStripMenuItem.Name = "ConnectPrimarySrvToolStripMenuItem"
        Me.ConnectPrimarySrvToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ConnectPrimarySrvToolStripMenuItem.Tag = "0"
        Me.ConnectPrimarySrvToolStripMenuItem.Text = "Connect To Primary GARRETRA Server"
        '
        'ConnectBackupSrvToolStripMenuItem
        '
        Me.ConnectBackupSrvToolStripMenuItem.Name = "ConnectBackupSrvToolStripMenuItem"
        Me.ConnectBackupSrvToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ConnectBackupSrvToolStripMenuItem.Tag = "0"
        Me.ConnectBackupSrvToolStripMenuItem.Text = "Connect To Backup GARRETRA Server"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'msMainMenu
        '
        Me.msMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.msMainMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMainMenu.Name = "msMainMenu"
        Me.msMainMenu.Size = New System.Drawing.Size(898, 24)
        Me.msMainMenu.TabIndex = 6
        Me.msMainMenu.Text = "Main Form Menu Strip"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(898, 838)
        Me.Controls.Add(Me.msMainMenu)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnlMainContainer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "GARRETRA MultiPanel EX"
        Me.pnlMainContainer.ResumeLayout(False)
        Me.pnlBtnRootPanel.ResumeLayout(False)
        Me.pnlBtnRootPanel.PerformLayout()
        Me.gbBtnActiveChan.ResumeLayout(False)
        Me.gbBtnActiveChan.PerformLayout()
        CType(Me.tbBtnGainFader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlXYRootPanel.ResumeLayout(False)
        Me.pnlXYRootPanel.PerformLayout()
        CType(Me.tbXYGainFader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRootPanel.ResumeLayout(False)
        Me.pnlRootPanel.PerformLayout()
        CType(Me.tbGainFader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.msMainMenu.ResumeLayout(False)
        Me.msMainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
