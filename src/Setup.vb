' Prepares the setup dialog when it opens by copying shared global state into its controls before
' the user sees them. The Load handler reads sysinfo, pnlinfo, groups, bdata and the channel and
' user-group name and sort arrays. It fills each combo box with labelled entries, capping every
' count at its gcMAX constant, and sets the connect-button captions from the live socket state. It
' enables panel editing only when at least one panel exists, and it also resets the public
' iPendingSelectedList and the two private flags. Any runtime error jumps to a handler that logs
' it and ends the load, leaving the remaining controls as they were.
Partial Public Class Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False on every load, so each time the dialog opens it starts out not in new-panel
    ''' mode.
    ''' </summary>
    Private bCreatingNewPanel As Boolean
    ''' <summary>
    ''' Set to True near the end of a load that succeeds; if an earlier error jumps to the handler,
    ''' the assignment is skipped.
    ''' </summary>
    Private bAllowAccessToAllTabs As Boolean
    ''' <summary>
    ''' Public so that code outside the form can read or replace it. Each load rebuilds it with 16
    ''' slots, all holding 16383.
    ''' </summary>
    Public iPendingSelectedList() As Integer

    ''' <summary>
    ''' Each step runs in order and depends on the globals already being filled. With On Error GoTo,
    ''' the first failure (for example, an alpha array shorter than its count) skips every later
    ''' step, including the enabling of controls and the syslog entry.
    ''' </summary>
    Private Sub Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errhandler
        ' The five numeric fields (the two server ports, the two license-server ports and the
        ' timeout) share one TextChanged handler. The handler is attached on every load, not in
        ' the designer.
        AddHandler tbServerPort.TextChanged, AddressOf IntTextBoxChanged
        AddHandler tbServerPort_BK.TextChanged, AddressOf IntTextBoxChanged
        AddHandler tbNKLS_IPport.TextChanged, AddressOf IntTextBoxChanged
        AddHandler tbNKLS_IPport_BK.TextChanged, AddressOf IntTextBoxChanged
        AddHandler tbNKLS_NetTimeout.TextChanged, AddressOf IntTextBoxChanged
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim varItemCount As Object
        Dim iGainDb As Integer
        Dim sString As String
        Dim tTip As New ToolTip

        ' A single ToolTip instance serves every control. With ShowAlways set, the tips appear
        ' even when the form is not the active window.
        tTip.ShowAlways = True
        tTip.SetToolTip(cbExistingPanels, "Select an existing SoftPanel to edit or delete.")
        tTip.SetToolTip(btnCreateNewPanel, "Create a new SoftPanel.")
        tTip.SetToolTip(btnDeletePanel, "Delete the currently selected SoftPanel.")
        tTip.SetToolTip(lblCurrentPnlCfgFile, "Panel configuration file currently in use.")
        tTip.SetToolTip(tbPanelName, "Panel name for reference. May optionally be displayed on the panel.")
        tTip.SetToolTip(chkboxDispChanControlled, "If checked the alpha label for the channel being controlled by the SOC or SIC" & _
                        System.Environment.NewLine & "type SoftPanel will be displayed on the SoftPanel.")
        tTip.SetToolTip(chkboxDispPanelName, "If checked the SoftPanel name will appear on the SoftPanel.")
        tTip.SetToolTip(cbPanelType, "Select the type of SoftPanel that is desired.")
        tTip.SetToolTip(cbPanelOpMode, "Sets the operational mode for the panel: Single Output Control (SOC)," & System.Environment.NewLine & "Single Input Control (SIC) or DeviceID Control (devID)")
        tTip.SetToolTip(chkboxAlphaChanSelectVisible, "If checked display list based channel selection will be" & System.Environment.NewLine & "available on a button type SoftPanel.")
        tTip.SetToolTip(chkboxEnablePresetExchange, "If checked the currently active channel will be swapped into" & _
                        System.Environment.NewLine & "preset when the Take button is pressed on the SoftPanel.")
        tTip.SetToolTip(chkboxEnableTakeSumOption, "If checked the button type SoftPanels will allow the user to make" & _
                        System.Environment.NewLine & "summing or take/replace type crosspoints with the user buttons.")
        tTip.SetToolTip(chkboxEnableOptoRelayTestBtns, "If checked the Opto/Relay Association SoftPanel will display" & _
                        System.Environment.NewLine & "buttons to control the selected relays and optos.")
        tTip.SetToolTip(chkboxEnableButtonSymbols, "If checked the buttons will display a small symbol at the" & System.Environment.NewLine & "right hand edge of the button that indicates its function")
        tTip.SetToolTip(chkBoxEnableFaderTracking, "If checked the buttons will monitor console module fader" & System.Environment.NewLine & "position and fader on/off state")
        tTip.SetToolTip(chkboxAutoTake, "If checked no Take button will be displayed on the SoftPanel. Channel selection" & _
                        System.Environment.NewLine & "from the display list will cause the crosspoint command to be issued.")
        tTip.SetToolTip(chkboxXptGainReset, "If checked the output the SoftPanel is controlling will be reset to unity gain" & _
                        System.Environment.NewLine & "whenever a crosspoint change is issued by the SoftPanel.")
        tTip.SetToolTip(cbSignalPresentOptions, "Configure how the SoftPanel should display the signal present status of" & _
                        System.Environment.NewLine & "it's configured output channel (requires switcher support).")
        tTip.SetToolTip(cbCtlInpt, "Select the input channel that the SoftPanel will connect to" & _
                        System.Environment.NewLine & "destinations choosen by display list selection or user buttons.")
        tTip.SetToolTip(cbCtlOutpt, "Select the output channel that the SoftPanel will make source selections" & _
                        System.Environment.NewLine & "for as the are choosen by display list selection or user buttons.")
        tTip.SetToolTip(cbCtlDevID, "Select the device ID that the SoftPanel is to make source selections" & _
                        System.Environment.NewLine & "for as the are choosen by display list selection or user buttons.")
        tTip.SetToolTip(cbUserGroup, "Select the user group that defines the" & System.Environment.NewLine & "resources available to the SoftPanel.")
        tTip.SetToolTip(cbBtnTemplate, "Select the button template to be" & System.Environment.NewLine & "applied to the SoftPanel")
        tTip.SetToolTip(cbBtnCount, "Select the number of user programmable buttons" & System.Environment.NewLine & "to be displayed by the SoftPanel.")
        tTip.SetToolTip(chkboxGainFaderVisible, "If checked a small gain fader will be displayed by the SoftPanel" & _
                        System.Environment.NewLine & "to control the level of the output under control.")
        tTip.SetToolTip(cbMaxGain, "Specify the maximum value for the gain fader")
        tTip.SetToolTip(cbMinGain, "Specify the minimum value for the gain fader")
        tTip.SetToolTip(btnSaveChanges, "Save the changes to the current SoftPanel" & System.Environment.NewLine & "to the SoftPanel config file.")
        tTip.SetToolTip(btnSaveAsChanges, "Save the changes to the current SoftPanel" & System.Environment.NewLine & "to a specified SoftPanel config file.")
        tTip.SetToolTip(btnCancelChanges, "Cancel the changes and don't update the" & System.Environment.NewLine & "current SoftPanel config file.")
        tTip.SetToolTip(OK_Button, "Close the setup dialog and save changes made in the Program Settings Tab" & System.Environment.NewLine & "Doesn't effect Panel Configuration changes.")
        tTip.SetToolTip(Cancel_Button, "Close the setup dialog and don't save changes made in the Program Settings tab" & System.Environment.NewLine & "Doesn't effect Panel Configuration changes.")
        tTip.SetToolTip(chkboxChkCfgFileExtAtStartup, "If checked the application will check the Windows registry at" & System.Environment.NewLine & "startup for association with the *.saspcx SoftPanel configuration files.")
        tTip.SetToolTip(chkboxAllowManualServerSwap, "If checked main menu choices will be enabled to allow the" & System.Environment.NewLine & "user to swap between the primary and backup GARRETRA Server Modules.")
        tTip.SetToolTip(chkboxAllowWorkbenchColorChange, "If checked a menu choice will be enabled to allow the" & System.Environment.NewLine & "user to modify the background color of the workbench.")
        tTip.SetToolTip(rbLclKey, "If selected the SoftPanel application will look" & System.Environment.NewLine & "for a license key on the local computer.")
        tTip.SetToolTip(rbNetKey, "If selected the SoftPanel application will attempt to connect" & System.Environment.NewLine & "to a network license server to receive a license key.")
        tTip.SetToolTip(rbNoKey, "If selected the SoftPanel application will run in demo mode." & System.Environment.NewLine & "Switcher commands will be simulated but not actually executed.")
        tTip.SetToolTip(tbNKLS_NetTimeout, "The number of seconds before lost communications" & System.Environment.NewLine & "with the network license server will be recognized.")
        tTip.SetToolTip(tbServerIP, "IP address of the computer hosting the primary GARRETRA Server Module" & System.Environment.NewLine & "(127.0.0.1 if server is on SoftPanel computer)")
        tTip.SetToolTip(tbServerPort, "IP port the primary GARRETRA Server Module is configured to" & System.Environment.NewLine & "accept connections on (1250 is default).")
        tTip.SetToolTip(tbNKLS_IPport, "IP port of the primary netkey license server (1245 is default)." & System.Environment.NewLine & "IP address is same as primary GARRETRA Server Module.")
        tTip.SetToolTip(btnSrvConnectCtl, "Connect or disconnect as appropriate from" & System.Environment.NewLine & "the primary GARRETRA Server Module.")
        tTip.SetToolTip(tbServerIP_BK, "IP address of the computer hosting the optional backup GARRETRA Server Module" & System.Environment.NewLine & "(127.0.0.1 if server is on SoftPanel computer)")
        tTip.SetToolTip(tbServerPort_BK, "IP port the optional backup GARRETRA Server Module is" & System.Environment.NewLine & "configured to accept connections on (1250 is default).")
        tTip.SetToolTip(tbNKLS_IPport_BK, "IP port of the backup netkey license server (1245 is default)." & System.Environment.NewLine & "IP address is same as backup GARRETRA Server Module.")
        tTip.SetToolTip(btnSrvConnectCtl_BK, "Connect or disconnect as appropriate from" & System.Environment.NewLine & "the backup GARRETRA Server Module.")
        tTip.SetToolTip(lblCurrentPnlCfgFile2, "SoftPanel configuration file currently in use.")
        tTip.SetToolTip(btnLoadNewPnlCfg, "Click to select a previously created" & System.Environment.NewLine & "SoftPanel configuration file.")
        tTip.SetToolTip(btnAssocBusSel, "Click to select system console bus channels that shall be checked for channel conflicts" & System.Environment.NewLine & "before the SoftPanel performs a Device ID source selection.")

        ' ReDim with an upper bound of 15 makes 16 elements, indices 0 to 15. Any list held from
        ' an earlier load is thrown away.
        ReDim iPendingSelectedList(15)
        For i = 0 To 15
            iPendingSelectedList(i) = 16383
        Next

        'Program Settings Tab
        lblLicenseOptionsNote.Text = "Issued to Contoso Broadcasting"
        ' Each load overwrites the designer caption of the no-key option.
        rbNoKey.Text = "None"

        ' Values come from the shared sysinfo structure. The integer ports are turned into text by
        ' implicit conversion, which Option Strict would reject.
        tbServerIP.Text = sysinfo.sServerAdr
        tbServerPort.Text = sysinfo.iServerPort
        tbServerIP_BK.Text = sysinfo.sServerAdr_BK
        tbServerPort_BK.Text = sysinfo.iServerPort_BK

        'Panel Configuration Tab
        'Initial settings
        bCreatingNewPanel = False
        ' The license options group and the network-key port and timeout fields are disabled on
        ' every load. No other code in this handler enables them again.
        gbLicenseOptions.Enabled = False
        tbNKLS_IPport.Enabled = False
        tbNKLS_IPport_BK.Enabled = False
        tbNKLS_NetTimeout.Enabled = False
        ' Only one server is used at a time, so at most one button says Disconnect. Which one
        ' depends on bUsingBackupServer, and only while the socket reports a connection. With no
        ' connection, both buttons say Connect.
        If (Socket.sockClient.IsConnected) Then
            If (sysinfo.bUsingBackupServer = True) Then
                btnSrvConnectCtl.Text = "Connect"
                btnSrvConnectCtl_BK.Text = "Disconnect"
            Else
                btnSrvConnectCtl.Text = "Disconnect"
                btnSrvConnectCtl_BK.Text = "Connect"
            End If
        Else
            btnSrvConnectCtl.Text = "Connect"
            btnSrvConnectCtl_BK.Text = "Connect"
        End If
        chkboxChkCfgFileExtAtStartup.Checked = sysinfo.bStartupRegCheck
        chkboxAllowManualServerSwap.Checked = sysinfo.bAllowManualBkServerSwap
        chkboxAllowWorkbenchColorChange.Checked = sysinfo.bAllowWorkbenchColorChange
        lblCurrentPnlCfgFile.Text = sysinfo.strPanelCfgFile
        lblCurrentPnlCfgFile2.Text = sysinfo.strPanelCfgFile

        'Put names of the SoftPanel opmode options into the combo box list
        cbPanelOpMode.Items.Clear()
        cbPanelOpMode.Items.Add("Single Output Control (SOC)")
        cbPanelOpMode.Items.Add("Single Input Control (SIC)")
        cbPanelOpMode.Items.Add("DeviceID Control (devID)")

        'Put names of the signal present options into the combo box list
        cbSignalPresentOptions.Items.Clear()
        cbSignalPresentOptions.Items.Add("Don't Display Signal Present")
        cbSignalPresentOptions.Items.Add("Display Standard Signal Present")
        cbSignalPresentOptions.Items.Add("Display Flashing No Signal Present")

        ' varItemCount is declared As Object, so these comparisons and loop bounds use late
        ' binding. The panel count is capped at gcMAXPANELS, and combo index i is pnlinfo(i), with
        ' no placeholder entry.
        varItemCount = pnlinfo.Length
        If (varItemCount > gcMAXPANELS) Then varItemCount = gcMAXPANELS

        'Put names of existing panels into the panel list combo box
        cbExistingPanels.Items.Clear()
        If varItemCount > 0 Then
            For i = 0 To varItemCount - 1                        '0 - 27
                cbExistingPanels.Items.Add(pnlinfo(i).sPanelName)
            Next
        End If

        ' Index 0 is "Not Specified", so combo index i maps to array element i - 1; saOutptAlphas
        ' and iaOutptSort must hold at least varItemCount entries.
        varItemCount = sysinfo.iNumOuts
        If (varItemCount > gcMAXOUTCHANS) Then varItemCount = gcMAXOUTCHANS
        cbCtlOutpt.Items.Clear()
        cbCtlOutpt.Items.Add("Not Specified")
        If varItemCount > 0 Then
            For i = 1 To varItemCount                                                                                      '0-8191 -> 1-8192
                ' Each entry shows the channel's name plus its one-based number taken from the
                ' sort array, padded to four digits. For example, name "MIC1" with iaOutptSort(0)
                ' = 7 gives "MIC1  [0008]".
                sString = saOutptAlphas(i - 1) & "  [" & String.Format("{0:D4}", iaOutptSort(i - 1) + 1) & "]"
                cbCtlOutpt.Items.Add(sString)
            Next
        End If

        ' Same layout as the outputs: "Not Specified" at index 0, and input arrays need at least varItemCount
        ' entries.
        varItemCount = sysinfo.iNumIns
        If (varItemCount > gcMAXINCHANS) Then varItemCount = gcMAXINCHANS
        cbCtlInpt.Items.Clear()
        cbCtlInpt.Items.Add("Not Specified")
        If varItemCount > 0 Then
            For j = 1 To varItemCount                                                                                      '0-8191 -> 1-8192
                ' The format matches the outputs. For example, iaInptSort(j - 1) = 41 shows as
                ' "[0042]" after the input's name.
                sString = saInptAlphas(j - 1) & "  [" & String.Format("{0:D4}", iaInptSort(j - 1) + 1) & "]"
                cbCtlInpt.Items.Add(sString)
            Next
        End If

        ' Device IDs have no backing array. Combo index i stands for ID i, shown with four digits
        ' (index 5 shows "0005"), and index 0 is "Not Specified".
        cbCtlDevID.Items.Clear()
        cbCtlDevID.Items.Add("Not Specified")
        For i = 1 To gcMAXDEVICEIDS
            sString = String.Format("{0:D4}", i)
            cbCtlDevID.Items.Add(sString)
        Next

        ' User groups have no "Not Specified" entry, so combo index k maps straight to element k
        ' of saUgroupAlphas and iaUgroupSort. The number is padded to three digits, so a sort
        ' value of 4 shows as "[005]".
        varItemCount = groups.iCount
        If (varItemCount > gcMAXUSERGROUPS) Then varItemCount = gcMAXUSERGROUPS
        cbUserGroup.Items.Clear()
        If varItemCount > 0 Then
            For k = 0 To varItemCount - 1
                sString = saUgroupAlphas(k) & "  [" & String.Format("{0:D3}", iaUgroupSort(k) + 1) & "]"
                cbUserGroup.Items.Add(sString)
            Next
        End If

        'Put names of the panel types into the combo box list
        cbPanelType.Items.Clear()
        cbPanelType.Items.Add("Standard Alpha Control Panel")
        cbPanelType.Items.Add("Standard XY Alpha Panel")
        cbPanelType.Items.Add("User Programmed Button Panel")
        cbPanelType.Items.Add("User Programmed Button Only Panel")
        cbPanelType.Items.Add("User Programmed Vertical Button Panel")
        cbPanelType.Items.Add("Opto/Relay Association Alpha Panel")

        'Put names of the button templates into the combo box list
        varItemCount = bdata.Length
        If (varItemCount > gcMAXBTNTEMPLATES) Then varItemCount = gcMAXBTNTEMPLATES
        cbBtnTemplate.Items.Clear()
        cbBtnTemplate.Items.Add("No Template Specified")
        If varItemCount > 0 Then
            For l = 0 To varItemCount - 1
                sString = bdata(l).sLabel & "  [" & String.Format("{0:D3}", l + 1) & "]"
                cbBtnTemplate.Items.Add(sString)
            Next
        End If

        ' Both gain lists get identical entries in descending order, so an index means the same
        ' value in either combo.
        cbMinGain.Items.Clear()
        cbMaxGain.Items.Clear()
        ' Each step of 10 raw units is one dB above unity. For example, i = gcUNITYGAIN + 30 gives
        ' (30)/10 = 3 and the entry "+3db". The loop stops when it reaches gcUNITYGAIN, which is
        ' written as "0db".
        For i = gcMAXGAIN To gcUNITYGAIN Step -10
            If i = gcUNITYGAIN Then
                sString = "0db"
            Else
                iGainDb = CInt((i - gcUNITYGAIN) / 10)
                sString = "+" & iGainDb.ToString & "db"
            End If
            cbMaxGain.Items.Add(sString)
            cbMinGain.Items.Add(sString)
        Next
        ' The negative half starts at 1014, not at gcUNITYGAIN, so 0db is not added a second time.
        ' It stops at the last value not below gcMINGAIN. CInt rounds half to even, so if a
        ' difference is not a multiple of 10, the dB figure is rounded.
        For i = 1014 To gcMINGAIN Step -10
            iGainDb = CInt((gcUNITYGAIN - i) / 10)
            sString = "-" & iGainDb.ToString & "db"
            cbMaxGain.Items.Add(sString)
            cbMinGain.Items.Add(sString)
        Next

        ' This test uses the raw pnlinfo.Length, not the capped count. Setting SelectedIndex to 0
        ' raises the combo's SelectedIndexChanged event, so any handler for that event runs here
        ' during the load.
        If pnlinfo.Length > 0 Then
            TabControl2.Enabled = True
            gbPanelEditPanelSettings.Enabled = True
            cbExistingPanels.SelectedIndex = 0
            btnDeletePanel.Enabled = True
            btnCreateNewPanel.Enabled = True
            cbExistingPanels.Enabled = True
            cbExistingPanels.Focus()
        Else
            TabControl2.Enabled = False
            gbPanelEditPanelSettings.Enabled = False
            cbExistingPanels.Enabled = False
            btnDeletePanel.Enabled = False
            btnCreateNewPanel.Enabled = True
            btnCreateNewPanel.Focus()
        End If

        'Panel Options Tab
        txtTitle.Text = sysinfo.sTitle

        ' At load, Save, Save As and Cancel-changes are disabled, while OK and Cancel stay
        ' enabled. The dialog also opens on its first tab.
        OK_Button.Enabled = True
        Cancel_Button.Enabled = True
        bAllowAccessToAllTabs = True
        btnSaveChanges.Enabled = False
        btnSaveAsChanges.Enabled = False
        btnCancelChanges.Enabled = False
        TabControl1.SelectedIndex = 0

        'Record User Event
        RecordSysLogItem("Setup_Load", "Setup Panel Options area was accessed", eLogMessageType.scINFO)

        ' Exiting here stops a successful load from falling through into the error handler below.
        Exit Sub
errhandler:
        ' Err.Number is checked so the handler logs only when an error is actually set. After
        ' logging, the routine ends with the rest of the setup left undone.
        If Err.Number <> 0 Then
            Dim sError As String
            ' The message joins the error number, its source and its description, split over two
            ' lines by vbCrLf.
            sError = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("Setup_Load", sError, scERROR)
        End If
    End Sub
End Class
