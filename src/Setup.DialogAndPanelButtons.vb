' Button handlers for the setup dialog. OK copies the server addresses, ports and option
' checkboxes into sysinfo, rebuilds the socket when the active server's address or port changed or
' was left blank, updates the main window's menu items and title, then writes the program
' configuration file. The panel buttons enter create mode by locking the dialog until a save or
' cancel of changes, delete a panel through the file layer and rebuild every panel from the file,
' or pick a new panel config file before running the shared save routine. Runtime errors in the
' handlers that have an error trap are logged through RecordError instead of being raised.
Partial Public Class Setup
    Inherits System.Windows.Forms.Form

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        On Error GoTo ErrorHandler

        Dim bDoResetSocket As Boolean
        Dim iPortCheck As Integer
        bDoResetSocket = False

        ' Only the server now in use decides on a reset. For example, on the primary with a stored
        ' port of 5000 and "5001" in the field, the socket is reset. A blank address or port for
        ' the active server also forces a reset. A non-numeric port makes CDbl raise here, before
        ' anything is stored.
        If sysinfo.bUsingBackupServer = True Then
            If tbServerIP_BK.Text <> ("") And tbServerPort_BK.Text <> ("") Then
                If sysinfo.sServerAdr_BK <> tbServerIP_BK.Text Or sysinfo.iServerPort_BK <> CDbl(tbServerPort_BK.Text) Then
                    bDoResetSocket = True
                End If
            Else
                bDoResetSocket = True
            End If
        Else
            If tbServerIP.Text <> ("") And tbServerPort.Text <> ("") Then
                If sysinfo.sServerAdr <> tbServerIP.Text Or sysinfo.iServerPort <> CDbl(tbServerPort.Text) Then
                    bDoResetSocket = True
                End If
            Else
                bDoResetSocket = True
            End If
        End If

        ' Both ports are converted before any setting is stored, so a non-numeric one for either
        ' server leaves every setting as it was.
        If tbServerPort.Text <> "" Then iPortCheck = CInt(tbServerPort.Text)
        If tbServerPort_BK.Text <> "" Then iPortCheck = CInt(tbServerPort_BK.Text)

        sysinfo.sServerAdr = tbServerIP.Text
        sysinfo.sServerAdr_BK = tbServerIP_BK.Text

        ' set the primary socket server port number value
        If tbServerPort.Text <> "" Then
            sysinfo.iServerPort = CInt(tbServerPort.Text)
        Else
            ' A blank port field stores gcDEFAULT_IPPORT rather than zero, and the backup port
            ' below follows the same rule.
            sysinfo.iServerPort = gcDEFAULT_IPPORT
        End If

        ' set the backup socket server port number value
        If tbServerPort_BK.Text <> "" Then
            sysinfo.iServerPort_BK = CInt(tbServerPort_BK.Text)
        Else
            sysinfo.iServerPort_BK = gcDEFAULT_IPPORT
        End If

        ' The new addresses and ports are already in sysinfo by this point, so they are in place
        ' before InitSocket runs. Panel labels are cleared, and iStatus and iState start again
        ' from zero.
        If bDoResetSocket = True Then
            If sockClient.IsConnected = True Then
                ' disconnect from server
                sockClient.Disconnect()
            End If
            InitSocket()
            Panels_ClearLabelInfo()
            sysinfo.iStatus = 0
            sysinfo.iState = 0
        End If

        sysinfo.bStartupRegCheck = chkboxChkCfgFileExtAtStartup.Checked
        sysinfo.bAllowManualBkServerSwap = chkboxAllowManualServerSwap.Checked
        sysinfo.bAllowWorkbenchColorChange = chkboxAllowWorkbenchColorChange.Checked
        frmMain.ColorChangeToolStripMenuItem.Visible = sysinfo.bAllowWorkbenchColorChange

        ' The backup-server menu item is shown only when manual swapping is allowed and the stored
        ' backup address passes CheckIPstringValid. Otherwise it is hidden.
        If sysinfo.bAllowManualBkServerSwap = True Then
            If CheckIPstringValid(sysinfo.sServerAdr_BK) = False Then
                frmMain.ConnectBackupSrvToolStripMenuItem.Visible = False
            Else
                frmMain.ConnectBackupSrvToolStripMenuItem.Visible = True
            End If
        Else
            frmMain.ConnectBackupSrvToolStripMenuItem.Visible = sysinfo.bAllowManualBkServerSwap
        End If

        sysinfo.iLicenseKeyType = 16383
        sysinfo.sTitle = txtTitle.Text
        Dim sTitleString As String
        sTitleString = "GARRETRA MultiPanel EX "
        ' The base text ends with a space, so a title of "Studio A" produces two spaces before the
        ' " - Studio A" suffix. A blank title leaves only the base text.
        If sysinfo.sTitle <> "" Then
            sTitleString = sTitleString & " - " & sysinfo.sTitle
        End If
        frmMain.Text = sTitleString

        ' write the program configuration file
        FileIO_WriteProgConfig()

        iDeviceIDTrackCount = GetDeviceIDTrackingList() ' set the Global DeviceID Array Size

        ' The result is set before Close so that the code which opened the dialog sees OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        RecordSysLogItem("OK_Button_Click", "Setup Options dialog was closed", eLogMessageType.scINFO)
        Me.Close()

        Exit Sub
' Any runtime error jumps here, so Close is never reached and the dialog stays open. Settings
' assigned before the failing line keep their new values.
ErrorHandler:
        If Err.Number <> 0 Then
            Dim strError As String
            strError = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("OK_Button_Click", strError, scERROR)
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        On Error GoTo ErrorHandler

        ' Nothing in sysinfo is touched here. The caller only receives Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        RecordSysLogItem("Cancel_Button_Click", "Setup Panel Options area was closed", eLogMessageType.scINFO)
        Me.Close()

        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            Dim strError As String
            strError = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("Cancel_Button_Click", strError, scERROR)
        End If
    End Sub

    Private Sub btnCreateNewPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateNewPanel.Click
        On Error GoTo ErrorHandler

        ' Creation is refused once iPanelIndex has reached gcMAXPANELS. The refusal is logged as
        ' an error and no control changes state.
        If iPanelIndex >= gcMAXPANELS Then
            RecordError("btnCreateNewPanel_Click", "Maximum Number Of Panels Already Created", scERROR)
            Exit Sub
        End If

        TabControl2.Enabled = True
        gbPanelEditPanelSettings.Enabled = True

        Setup_LoadEditCtls(gcYES) ' 1-specify that we're creating a new panel
        ' OK, Cancel, Create and Delete are all disabled, so the dialog cannot be closed mid-edit.
        ' Save, Save As and Cancel Changes are left as the ways out of create mode.
        bCreatingNewPanel = True
        btnSaveChanges.Enabled = True
        btnSaveAsChanges.Enabled = True
        btnCancelChanges.Enabled = True
        btnCreateNewPanel.Enabled = False
        btnDeletePanel.Enabled = False
        OK_Button.Enabled = False
        Cancel_Button.Enabled = False
        bAllowAccessToAllTabs = False

        RecordSysLogItem("btnCreateNewPanel_Click", "New Panel was created", eLogMessageType.scINFO)
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            Dim strError As String
            strError = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("btnCreateNewPanel_Click", strError, scERROR)
        End If
    End Sub

    Private Sub btnDeletePanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePanel.Click
        On Error GoTo ErrorHandler
        ' Because i is declared as Object, the comparisons and pnlinfo indexing below are
        ' late-bound. The two checks reject "no selection" (-1) and any index past the end of
        ' pnlinfo.
        Dim i As Object

        i = cbExistingPanels.SelectedIndex
        If i < 0 Then
            Exit Sub
        End If
        If i >= pnlinfo.Length Then
            Exit Sub
        End If

        ConfirmDialog1.Text = "Confirm Panel Delete"
        Dim sMsg As String
        sMsg = "About to delete '" & pnlinfo(i).sPanelName & "' SoftPanel. Please select Ok or Cancel to confirm."
        ConfirmDialog1.lblConfirmMsg.Text = sMsg

        Dim iResult As Integer
        ' Any answer other than OK leaves the panel and the file untouched.
        iResult = ConfirmDialog1.ShowDialog()
        If iResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' A result of 0 from the file layer stops here, before the panels are rebuilt, so the
        ' current display stays as it was.
        If FileIO_DeletePanel(i) = 0 Then
            Exit Sub
        End If

        ' The panels are rebuilt from the file, so pnlinfo and the list below reflect the
        ' deletion. The rebuilt panels then get the refreshes an edit save gives them.
        Panels_RemoveAll()
        FileIO_ReadPanelConfig()
        Buttons_UpdateButtonData(16383)
        Buttons_UpdateButtonTally(16383, gcTALLY_UPDATE_ALL, 16383)
        Panels_UpdateOptoAssoc(16383)
        Panels_UpdateActiveChannel(16383, 16383, 16383, 7)
        Panels_UpdatePanelAlphas(gcALPHAS_INPT)
        Panels_UpdatePanelAlphas(gcALPHAS_OUTPT)
        Panels_UpdatePanelAlphas(gcALPHAS_OPTO)
        Panels_UpdatePanelAlphas(gcALPHAS_RELAY)

        cbExistingPanels.Items.Clear()

        ' When panels remain, the list is refilled from pnlinfo and the first entry is selected.
        ' When none remain, the edit area is disabled and its controls are reset, with the button
        ' count at list index 8.
        i = pnlinfo.Length
        If i > 0 Then
            For j As Integer = 0 To i - 1
                cbExistingPanels.Items.Add(pnlinfo(j).sPanelName)
            Next
            cbExistingPanels.SelectedIndex = 0
            btnDeletePanel.Enabled = True
        Else
            TabControl2.Enabled = False
            gbPanelEditPanelSettings.Enabled = False
            btnDeletePanel.Enabled = False
            cbPanelOpMode.SelectedIndex = 0
            cbSignalPresentOptions.SelectedIndex = 0
            cbCtlInpt.SelectedIndex = -1
            cbCtlOutpt.SelectedIndex = -1
            cbCtlDevID.SelectedIndex = -1
            cbUserGroup.SelectedIndex = -1
            cbBtnTemplate.SelectedIndex = -1
            cbBtnCount.SelectedIndex = 8
            cbPanelType.SelectedIndex = -1
            tbPanelName.Text = ""
        End If

        cbExistingPanels.Focus()
        ' These buttons are re-enabled on both branches, whatever number of panels is left.
        btnCreateNewPanel.Enabled = True
        OK_Button.Enabled = True
        Cancel_Button.Enabled = True
        RecordSysLogItem("btnDeletePanel_Click", "Existing Panel was deleted", eLogMessageType.scINFO)
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            Dim strError As String
            strError = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("btnDeletePanel_Click", strError, scERROR)
        End If
    End Sub

    Private Sub btnSaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveChanges.Click
        ' Everything is delegated to Setup_ExecSaveChanges, and this handler has no error trap of
        ' its own.
        Setup_ExecSaveChanges()
    End Sub

    Private Sub btnSaveAsChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAsChanges.Click
        Dim FileDlg As New SaveFileDialog()
        Dim sPathFile As String = ""

        On Error GoTo ErrorHandler

        ' The save dialog opens in the folder of the current panel config file. GetFullPath
        ' resolves a relative name against the process's current directory.
        FileDlg.InitialDirectory = IO.Path.GetDirectoryName(IO.Path.GetFullPath(sysinfo.strPanelCfgFile))
        FileDlg.Filter = "saspcx (*.saspcx)|*.saspcx"
        FileDlg.FilterIndex = 1
        FileDlg.DefaultExt = "saspcx"
        FileDlg.RestoreDirectory = True
        ' The dialog is disposed on both paths. Cancelling exits before sysinfo or the label
        ' change.
        If FileDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sPathFile = FileDlg.FileName
            FileDlg.Dispose()
        Else
            FileDlg.Dispose()
            Exit Sub
        End If
        ' The full path is stored first and the bare file name is then parsed from it for the
        ' label. The program configuration is written before the panel save, so it already names
        ' the new file.
        sysinfo.strPanelCfgPathFile = sPathFile
        sysinfo.strPanelCfgFile = Util_ParseFilename(sysinfo.strPanelCfgPathFile)
        ' make sure label on setup screen gets updated
        lblCurrentPnlCfgFile.Text = sysinfo.strPanelCfgFile
        ' make sure the main programs current panel config file is updated
        FileIO_WriteProgConfig()

        Setup_ExecSaveChanges()
        RecordSysLogItem("btnSaveAsChanges_Click", "New panel configuration '" & sysinfo.strPanelCfgFile & " was saved", eLogMessageType.scINFO)
        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            Dim strError As String
            strError = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("btnSaveAsChanges_Click", strError, scERROR)
        End If
    End Sub

    Private Sub btnCancelChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelChanges.Click
        ' Everything is delegated to Setup_ExecCancelChanges, with no error trap here.
        Setup_ExecCancelChanges()
    End Sub
End Class
