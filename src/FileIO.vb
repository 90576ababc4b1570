' Loads and saves two line-based XML-style settings files: program settings in PrgConfig.xml, and
' the panel layout in the file named by sysinfo.strPanelCfgFile. It also appends timestamped lines
' to an error log and an activity log. The readers load every line into an array and pass each
' line to GetParamValuePair, which finds the section, entry name and value by character position,
' so files must keep the exact one-element-per-line shape the writers emit. FileIO_ReadProgConfig
' fills sysinfo, including the panel file name that FileIO_ReadPanelConfig,
' FileIO_WritePanelConfig and FileIO_DeletePanel open; each of these falls back to a built-in
' default name when that name is empty. Panel data flows from the file into Panels_CreatePanel on
' load, and from the pnlinfo array and frmMain back to the file on save. Every routine except
' RecordError traps errors with On Error GoTo and passes them to RecordError, which writes
' ErrorLog.txt and shows a message box when its flag is 1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32

Module FileIO

    ''' <summary>
    ''' Rebuilds the panels from the panel configuration file. It loads every line into memory, then
    ''' walks the lines in order, keeping the current section from the last section line. It fills
    ''' one reusable PanelCreateInfo from each Panel[n] section and hands it to Panels_CreatePanel,
    ''' then sizes and places frmMain from the Main Window section. Only sections marked active
    ''' create panels, and those panels get dense indexes 0, 1, 2 in file order, so inactive
    ''' sections leave no gaps.
    ''' </summary>
    Public Sub FileIO_ReadPanelConfig()

        On Error GoTo FileIO_ReadPanelConfig_Err

        ' Holds up to 1501 lines (indexes 0 to 1500); the writer's 28 panel sections of 45 lines
        ' each plus the header come to 1272 lines. A longer file makes the assignment throw and
        ' ends in the error handler.
        Dim strConfigInfo(1500) As String
        Dim strSection As String = ""
        Dim strParam As String = ""
        Dim strValue As String = ""
        Dim lValue As Integer
        Dim strMsgText As String = ""
        Dim strTmp As String
        Dim x, indx As Short
        Dim iUBound As Short
        Dim iLBound As Short
        Dim iXaxis, iYaxis, iXbound, iYbound As Short
        Dim iBusNumber As Short
        Dim iBracketPos As Short
        Dim iPrevPanelCount As Short
        Dim iPanelNumber As Short
        Dim iFileNumber As Short
        Dim iActiveFlag As Short
        Dim bUpdateLastPanel As Boolean
        Dim pinfo As PanelCreateInfo

        ' iPanelIndex counts active panels found so far, and iPrevPanelCount counts how many of
        ' them have been handed to Panels_CreatePanel. Whenever the first runs ahead of the
        ' second, pinfo holds a finished panel that is waiting to be created.
        iPanelIndex = 0
        iPrevPanelCount = 0
        iPanelNumber = gcNOTDEFINED
        bUpdateLastPanel = False

        ' Sixteen slots (0 to 15), one for each of the AssocBusOutpt_1 to AssocBusOutpt_16
        ' entries.
        ReDim pinfo.AssocBusOutpts(15)

        ' An empty name falls back to the same default file name used by the writer and
        ' FileIO_DeletePanel; the name is relative, so it resolves against the current directory.
        If sysinfo.strPanelCfgFile = "" Then
            sysinfo.strPanelCfgFile = "MultiPanel.saspcx"
        End If

        ' A missing file is first written out from the current pnlinfo contents plus default panel
        ' sections, so the read below has a file to open.
        If Not File.Exists(sysinfo.strPanelCfgFile) Then
            RecordSysLogItem("FileIO_ReadPanelConfig", "No panel configuration found, new file created", eLogMessageType.scINFO)
            FileIO_WritePanelConfig()
        End If

        iFileNumber = FreeFile()
        iUBound = 0
        ' Input mode with LineInput puts one physical line into each array slot; iUBound ends as
        ' the number of lines read.
        FileOpen(iFileNumber, sysinfo.strPanelCfgFile, OpenMode.Input)

        Do While Not EOF(iFileNumber)
            strConfigInfo(iUBound) = LineInput(iFileNumber)
            iUBound = iUBound + 1
        Loop

        ' The file is closed before any parsing, so it is no longer open while Panels_CreatePanel
        ' runs.
        FileClose(iFileNumber)

        ' Starts at 1, so the first line, which the writer fills with the XML declaration, is
        ' never parsed. strSection carries over between lines because GetParamValuePair only
        ' changes it on a section line.
        For x = 1 To iUBound - 1
            GetParamValuePair(strConfigInfo(x), strSection, strParam, strValue, lValue)
            ' The writer puts the File Type entry first, so a wrong type exits before any panel or
            ' window setting is applied.
            If strParam = "File Type" Then
                If strValue <> "Panel Config" Then
                    RecordError("FileIO_ReadPanelConfig", "Unable To Read " & sysinfo.strPanelCfgFile & " File Not Of Proper Type", scERROR)
                    Exit Sub
                End If
            End If

            ' Each Main Window value below its minimum is raised to that minimum; otherwise the
            ' parsed number is kept. A Width below gcMAINFORM_MINWIDTH becomes
            ' gcMAINFORM_MINWIDTH. An entry missing from the file leaves its Short at 0.
            If strSection = "Main Window" Then
                If strParam = "" Then
                Else
                    If strParam = "Width" Then
                        iXbound = IIf(Val(strValue) < gcMAINFORM_MINWIDTH, gcMAINFORM_MINWIDTH, lValue)
                    ElseIf strParam = "Height" Then
                        iYbound = IIf(Val(strValue) < gcMAINFORM_MINHEIGHT, gcMAINFORM_MINHEIGHT, lValue)
                    ElseIf strParam = "X" Then
                        iXaxis = IIf(Val(strValue) < gcMAINFORM_MINLEFT, gcMAINFORM_MINLEFT, lValue)
                    ElseIf strParam = "Y" Then
                        iYaxis = IIf(Val(strValue) < gcMAINFORM_MINTOP, gcMAINFORM_MINTOP, lValue)
                    End If
                End If
            End If
            ' Section names look like Panel[n], with n running from position 7 up to the closing
            ' bracket. Panel[3] has its bracket at 8, giving length 1 and the text "3"; Panel[12]
            ' gives "12".
            If Mid(strSection, 1, 5) = "Panel" Then
                iBracketPos = InStr(strSection, "]")
                iPanelNumber = Val(Mid(strSection, 7, iBracketPos - 7))
                ' The Active entry marks where one panel's data ends and the next begins, which
                ' relies on the writer putting Label before Active and every other entry after it.
                ' If a newer active panel has been counted but not yet created, pinfo still holds
                ' that earlier panel's complete settings, so it is created here before this
                ' section overwrites them. Label only sets strMsgText, so the earlier name in
                ' pinfo is still intact at this point.
                If strParam = "Active" Then
                    If iPanelIndex > iPrevPanelCount Then
                        pinfo.iPresetChan = gcNOTDEFINED
                        pinfo.iActiveChan = gcNOTDEFINED
                        Panels_CreatePanel(pinfo)
                        iPrevPanelCount = iPanelIndex
                    End If
                    ' The label read just before Active becomes this panel's name.
                    pinfo.sPanelName = strMsgText
                    ' Trace with section 0 active, 1 inactive and 2 active. At section 0 the
                    ' counter goes from 0 to 1 (iIndex 0). At section 1, panel 0 is created,
                    ' iPrevPanelCount becomes 1 and nothing new is counted. At section 2 the
                    ' counter goes to 2 (iIndex 1). When the loop ends, bUpdateLastPanel creates
                    ' that last panel.
                    If Val(strValue) = 0 Then
                        pinfo.bPanelActive = 0
                        ' An inactive section still overwrites pinfo fields with its own entries,
                        ' but it is never passed to Panels_CreatePanel because the counter does
                        ' not move.
                        bUpdateLastPanel = False
                    Else
                        iPanelIndex = iPanelIndex + 1
                        ' iIndex is zero-based among active panels only, so a file with Panel[0]
                        ' inactive and Panel[1] active gives Panel[1] index 0.
                        pinfo.iIndex = iPanelIndex - 1
                        pinfo.bPanelActive = 1
                        bUpdateLastPanel = True
                    End If
                ElseIf strParam = "Label" Then
                    strMsgText = strValue
                ElseIf strParam = "Input" Then
                    ' Numeric entries take lValue, which GetParamValuePair sets with Val, so
                    ' non-numeric text reads as 0.
                    pinfo.iInpt = lValue
                ElseIf strParam = "Output" Then
                    pinfo.iOutpt = lValue
                ElseIf strParam = "DeviceID" Then
                    pinfo.iDevID = lValue
                ElseIf strParam = "X" Then
                    pinfo.iLocX = lValue
                ElseIf strParam = "Y" Then
                    pinfo.iLocY = lValue
                ElseIf strParam = "FaderGainMin" Then
                    pinfo.iGainFaderMin = lValue
                ElseIf strParam = "FaderGainMax" Then
                    pinfo.iGainFaderMax = lValue
                ElseIf strParam = "ControlMode" Then
                    pinfo.iControlMode = lValue
                ElseIf strParam = "AutoTake" Then
                    ' Only the exact text True sets a flag; False, any other text or an empty
                    ' value gives False. The writer produces True or False by concatenating
                    ' Booleans.
                    pinfo.bAutoTake = IIf(strValue = "True", True, False)
                ElseIf strParam = "PresetExchange" Then
                    pinfo.bPresetExchange = IIf(strValue = "True", True, False)
                ElseIf strParam = "XpointGainReset" Then
                    pinfo.bXpointGainReset = IIf(strValue = "True", True, False)
                ElseIf strParam = "AllowSumming" Then
                    pinfo.bAllowSumming = IIf(strValue = "True", True, False)
                ElseIf strParam = "SummingModeActive" Then
                    pinfo.bSummingModeActive = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplayAlphaSrcSelect" Then
                    pinfo.bDisplayAlphaSrcSel = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplayPanelName" Then
                    pinfo.bDisplayPanelName = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplayOutputControlled" Then
                    pinfo.bDisplayOutputControlled = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplayGainFader" Then
                    pinfo.bDisplayGainFader = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplayOptRelTest" Then
                    pinfo.bDisplayOptRelTest = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplayButtonSymbols" Then
                    pinfo.bDisplayButtonSymbols = IIf(strValue = "True", True, False)
                ElseIf strParam = "TrackFader" Then
                    pinfo.bTrackFader = IIf(strValue = "True", True, False)
                ElseIf strParam = "DisplaySignalPresent" Then
                    pinfo.iDisplaySignalPresent = lValue
                ElseIf strParam = "UserGroup" Then
                    pinfo.iUserGroup = lValue
                ElseIf strParam = "BtnTemplate" Then
                    pinfo.iBtnTemplate = lValue
                ElseIf strParam = "UserBtnCount" Then
                    pinfo.iBtnCount = lValue
                ElseIf strParam = "PanelType" Then
                    pinfo.iPanelType = lValue
                ElseIf Mid(strParam, 1, 13) = "AssocBusOutpt" Then
                    iBusNumber = Val(Mid(strParam, 15, 2))
                    pinfo.AssocBusOutpts(iBusNumber - 1) = lValue
                End If
            End If
        Next

        ' The last active panel has no later Active line to trigger its creation, so it is created
        ' here after the loop. If the last section was inactive, the flag is False and nothing
        ' more is created, because the earlier active panel was already created when that
        ' section's Active line was read.
        If bUpdateLastPanel = True Then
            pinfo.iPresetChan = gcNOTDEFINED
            pinfo.iActiveChan = gcNOTDEFINED
            Panels_CreatePanel(pinfo)
        End If

        ' Window size and position come from the values gathered in the Main Window section and
        ' are applied only after all panels exist.
        frmMain.Size = New Point(iXbound, iYbound)
        frmMain.Location = New Point(iXaxis, iYaxis)
        ' Refreshed last, after every panel from the file has been created.
        iDeviceIDTrackCount = GetDeviceIDTrackingList()

        Exit Sub

FileIO_ReadPanelConfig_Err:
        ' Reached only through On Error GoTo; the error is logged and the method returns, leaving
        ' in place any panels created so far.
        If Err.Number <> 0 Then
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("FileIO_ReadPanelConfig", strMsgText, scERROR)
        End If

    End Sub

    ''' <summary>
    ''' Loads program-wide settings into sysinfo from PrgConfig.xml in the current directory, first
    ''' creating the file with defaults if it is absent. Entries are matched by name only, whatever
    ''' section they are in. Empty or zero values for addresses, ports and the panel file name fall
    ''' back to defaults.
    ''' </summary>
    Public Sub FileIO_ReadProgConfig()

        On Error GoTo FileIO_ReadProgConfig_Err

        ' Room for 101 lines; the writer produces 25.
        Dim strConfigInfo(100) As String
        Dim strSection As String = ""
        Dim strParam As String = ""
        Dim strValue As String = ""
        Dim lValue As Integer
        Dim strMsgText As String
        Dim x, iUBound, iFileNumber As Short

        ' See if the program configuration file exists
        If Not File.Exists("PrgConfig.xml") Then
            ' Creating the defaults also stores them in sysinfo before the file is read back
            ' below.
            FileIO_CreateDfltProgConfig()
        End If

        iFileNumber = FreeFile()
        iUBound = 0
        FileOpen(iFileNumber, "PrgConfig.xml", OpenMode.Input)

        Do While Not EOF(iFileNumber)
            strConfigInfo(iUBound) = LineInput(iFileNumber)
            iUBound = iUBound + 1
        Loop

        FileClose(iFileNumber)

        For x = 1 To iUBound - 1

            GetParamValuePair(strConfigInfo(x), strSection, strParam, strValue, lValue)

            ' Lines without a quoted name, such as <profile> and closing tags, return an empty
            ' parameter and are ignored. Section lines return the section name as the parameter,
            ' which matches none of the entries below.
            If strParam = "" Then
            Else
                If strParam = "File Type" Then
                    If strValue <> "Program Config" Then
                        RecordError("FileIO_ReadProgConfig", "Unable To Read PrgConfig.xml File Not Of Proper Type", scERROR)
                        Exit Sub
                    End If
                ElseIf strParam = "StartUp RegCheck" Then
                    sysinfo.bStartupRegCheck = IIf(strValue = "True", True, False)
                ElseIf strParam = "Allow Manual Server Swap" Then
                    sysinfo.bAllowManualBkServerSwap = IIf(strValue = "True", True, False)
                ElseIf strParam = "Allow Workbench Color Change" Then
                    sysinfo.bAllowWorkbenchColorChange = IIf(strValue = "True", True, False)
                ElseIf strParam = "Workbench Color" Then
                    sysinfo.iWorkbenchColor = lValue
                ElseIf strParam = "Title" Then
                    sysinfo.sTitle = strValue
                ElseIf strParam = "LicenseKeyType" Then
                    ' Key type text maps to numbers: LocalKey is 1 and NetworkKey is 100. Anything
                    ' else, including the NoKeySpec that the writer emits for other values, gives
                    ' &H3FFF, which is also the default.
                    Select Case strValue
                        Case "LocalKey"
                            sysinfo.iLicenseKeyType = 1
                        Case "NetworkKey"
                            sysinfo.iLicenseKeyType = 100
                        Case Else
                            sysinfo.iLicenseKeyType = &H3FFF
                    End Select
                ElseIf strParam = "Server IP" Then
                    ' An empty address falls back to 127.0.0.1. A port of 0, which Val also
                    ' returns for empty or non-numeric text, falls back to gcDEFAULT_IPPORT.
                    sysinfo.sServerAdr = IIf(strValue = "", "127.0.0.1", strValue)
                ElseIf strParam = "Server Port" Then
                    sysinfo.iServerPort = IIf(lValue = 0, gcDEFAULT_IPPORT, lValue)
                ElseIf strParam = "Backup Server IP" Then
                    sysinfo.sServerAdr_BK = IIf(strValue = "", "127.0.0.1", strValue)
                ElseIf strParam = "Backup Server Port" Then
                    sysinfo.iServerPort_BK = IIf(lValue = 0, gcDEFAULT_IPPORT, lValue)
                ElseIf strParam = "PanelConfigFile" Then
                    ' The stored value is kept as the path, and the name the panel routines open
                    ' is derived from it with Util_ParseFilename.
                    sysinfo.strPanelCfgPathFile = IIf(strValue = "", "MultiPanel.saspcx", strValue)
                    sysinfo.strPanelCfgFile = Util_ParseFilename(sysinfo.strPanelCfgPathFile)
                End If
            End If
        Next

        Exit Sub

FileIO_ReadProgConfig_Err:

        If Err.Number <> 0 Then
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("FileIO_ReadProgConfig", strMsgText, scERROR)
        End If
    End Sub


    ''' <summary>
    ''' Puts default program settings into sysinfo and writes them to PrgConfig.xml through
    ''' FileIO_WriteProgConfig. Returns True when it completes; an error goes to the handler and the
    ''' function returns its default False.
    ''' </summary>
    Function FileIO_CreateDfltProgConfig() As Boolean

        On Error GoTo FileIO_CreateDfltProgConfig_Err

        ' Standard Configuration Items
        sysinfo.bStartupRegCheck = True
        sysinfo.bAllowManualBkServerSwap = False
        sysinfo.bAllowWorkbenchColorChange = False
        sysinfo.iWorkbenchColor = gcDEFAULTCOLOR_WORKBENCH
        sysinfo.sTitle = ""
        ' This is the same value FileIO_ReadProgConfig uses for an unknown key type, so the writer
        ' saves it as NoKeySpec.
        sysinfo.iLicenseKeyType = &H3FFF
        sysinfo.sServerAdr = "127.0.0.1"
        sysinfo.iServerPort = gcDEFAULT_IPPORT
        sysinfo.sServerAdr_BK = ""
        sysinfo.iServerPort_BK = gcDEFAULT_IPPORT
        sysinfo.strPanelCfgPathFile = "MultiPanel.saspcx"

        ' Writes whatever is now in sysinfo, so the default values set above are what land in the
        ' file.
        FileIO_WriteProgConfig()

        FileIO_CreateDfltProgConfig = True

        Exit Function

FileIO_CreateDfltProgConfig_Err:
        If Err.Number <> 0 Then
            Dim strMsgText As String
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("FileIO_CreateDfltProgConfig", strMsgText, scERROR)
        End If

    End Function

    ''' <summary>
    ''' Rewrites the whole panel configuration file from frmMain's current bounds and the pnlinfo
    ''' array, then pads it with default inactive sections up to Panel[27]. The layout, one element
    ''' per line with Label before Active in each panel section, is what FileIO_ReadPanelConfig and
    ''' GetParamValuePair rely on.
    ''' </summary>
    Public Sub FileIO_WritePanelConfig()

        On Error GoTo FileIO_WritePanelConfig_Err

        Dim i, m, iBndx, iSize, iFileNumber As Integer
        Dim x As Short
        Dim strOutputStr, strMsgText, strSectionName As String
        Dim strParam(15) As String

        If sysinfo.strPanelCfgFile = "" Then
            sysinfo.strPanelCfgFile = "MultiPanel.saspcx"
        End If

        ' At most gcMAXPANELS entries of pnlinfo are written. With an empty array no user sections
        ' are written, and every section comes from the default loop below.
        iSize = pnlinfo.Length
        If iSize > gcMAXPANELS Then
            iSize = gcMAXPANELS
        ElseIf iSize = 0 Then
        End If

        iFileNumber = FreeFile()
        ' Output mode creates the file or empties an existing one before anything is written, so
        ' the previous contents are gone even if a later PrintLine fails.
        FileOpen(iFileNumber, sysinfo.strPanelCfgFile, OpenMode.Output)

        strOutputStr = "<?xml version=""1.0"" encoding=""utf-8""?>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "<profile>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  <section name=""File ID"">"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""File Type"">Panel Config</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)

        strOutputStr = "  <section name=""Main Window"">"
        PrintLine(iFileNumber, strOutputStr)
        ' Size and position are raised to the same minimums the reader enforces, so values below
        ' them are never saved.
        strOutputStr = "    <entry name=""Width"">" & _
                        IIf(frmMain.Size.Width < gcMAINFORM_MINWIDTH, gcMAINFORM_MINWIDTH, frmMain.Size.Width) & _
                        "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Height"">" & _
                       IIf(frmMain.Size.Height < gcMAINFORM_MINHEIGHT, gcMAINFORM_MINHEIGHT, frmMain.Size.Height) & _
                       "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""X"">" & _
                        IIf(frmMain.Location.X < gcMAINFORM_MINLEFT, gcMAINFORM_MINLEFT, frmMain.Location.X) & _
                        "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Y"">" & _
                        IIf(frmMain.Location.Y < gcMAINFORM_MINTOP, gcMAINFORM_MINTOP, frmMain.Location.Y) & _
                        "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)

        ' Write what user has defined
        For m = 0 To iSize - 1
            ' Sections are numbered by position in pnlinfo, so Panel[m] matches pnlinfo(m) and the
            ' index that FileIO_DeletePanel receives.
            strSectionName = "Panel[" & m & "]"
            strOutputStr = "  <section name=""" & strSectionName & """>"
            PrintLine(iFileNumber, strOutputStr)
            ' Label must stay before Active, because the reader takes the most recent label when
            ' it meets Active.
            strOutputStr = "    <entry name=""Label"">" & pnlinfo(m).sPanelName & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Active"">" & pnlinfo(m).bPanelActive & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""PanelType"">" & pnlinfo(m).iPanelType & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""UserGroup"">" & pnlinfo(m).iUserGroup & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""BtnTemplate"">" & pnlinfo(m).iBtnTemplate & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""UserBtnCount"">" & pnlinfo(m).iBtnCount & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Input"">" & pnlinfo(m).iInpt & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Output"">" & pnlinfo(m).iOutpt & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DeviceID"">" & pnlinfo(m).iDevID & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""ControlMode"">" & pnlinfo(m).iControlMode & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""AutoTake"">" & pnlinfo(m).bAutoTake & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""PresetExchange"">" & pnlinfo(m).bPresetExchange & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""XpointGainReset"">" & pnlinfo(m).bXpointGainReset & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""AllowSumming"">" & pnlinfo(m).bAllowSumming & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            ' Taken from the radio button's Checked state rather than from a stored flag; the
            ' reader reads it back into bSummingModeActive.
            strOutputStr = "    <entry name=""SummingModeActive"">" & pnlinfo(m).rbSumBtn.Checked & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayAlphaSrcSelect"">" & pnlinfo(m).bDisplayAlphaSrcSel & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayPanelName"">" & pnlinfo(m).bDisplayPanelName & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayOutputControlled"">" & pnlinfo(m).bDisplayOutputControlled & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayGainFader"">" & pnlinfo(m).bDisplayGainFader & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayOptRelTest"">" & pnlinfo(m).bDisplayOptRelTest & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayButtonSymbols"">" & pnlinfo(m).bDisplayButtonSymbols & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplaySignalPresent"">" & pnlinfo(m).iDisplaySignalPresent & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            ' Written from bTrackFaderPosition under the name TrackFader, which the reader stores
            ' in bTrackFader.
            strOutputStr = "    <entry name=""TrackFader"">" & pnlinfo(m).bTrackFaderPosition & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""FaderGainMin"">" & pnlinfo(m).iGainFaderMin & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""FaderGainMax"">" & pnlinfo(m).iGainFaderMax & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""X"">" & pnlinfo(m).iLocX & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Y"">" & pnlinfo(m).iLocY & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            ' Loop thru the associated bus params and store them in the file
            For iBndx = 0 To 15
                ' Entry names are 1-based, so slot 0 is written as AssocBusOutpt_1, matching the
                ' reader's number-minus-one mapping.
                strParam(iBndx) = "AssocBusOutpt_" & iBndx + 1
                strOutputStr = "    <entry name=""" & strParam(iBndx) & """>" & pnlinfo(m).AssocBusOutpts(iBndx) & "</entry>"
                PrintLine(iFileNumber, strOutputStr)
            Next iBndx

            strOutputStr = "  </section>"
            PrintLine(iFileNumber, strOutputStr)
        Next m

        ' Write default values for any undefined panels
        For m = iSize To 27
            ' Runs from iSize to 27, so index positions after the user-defined panels get
            ' placeholder sections; if iSize is already 28 or more, this loop does not run.
            strSectionName = "Panel[" & m & "]"
            strOutputStr = "  <section name=""" & strSectionName & """>"
            PrintLine(iFileNumber, strOutputStr)
            ' A placeholder's label is its own section name, just as FileIO_DeletePanel sets it.
            strOutputStr = "    <entry name=""Label"">" & strSectionName & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            ' Active 0 makes the reader skip these sections, so they never create panels.
            strOutputStr = "    <entry name=""Active"">" & 0 & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""PanelType"">" & gcNOTDEFINED & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""UserGroup"">" & gcNOTDEFINED & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""BtnTemplate"">" & gcNOTDEFINED & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""UserBtnCount"">" & 8 & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Input"">" & gcNOTDEFINED & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Output"">" & gcNOTDEFINED & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DeviceID"">" & gcNOTDEFINED & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""ControlMode"">" & 0 & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""AutoTake"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""PresetExchange"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""XpointGainReset"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""AllowSumming"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""SummingModeActive"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayAlphaSrcSelect"">" & True & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayPanelName"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayOutputControlled"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayGainFader"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayOptRelTest"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplayButtonSymbols"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""DisplaySignalPresent"">" & gcPANEL_SIGNALPRESENT_NO & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""TrackFader"">" & False & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""FaderGainMin"">" & gcMINGAIN & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""FaderGainMax"">" & gcMAXGAIN & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            ' The default position steps with the panel number: Panel[3] gets X 150 and Y 300.
            ' FileIO_DeletePanel uses the same formula.
            strOutputStr = "    <entry name=""X"">" & m * 50 & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            strOutputStr = "    <entry name=""Y"">" & m * 100 & "</entry>"
            PrintLine(iFileNumber, strOutputStr)
            For iBndx = 0 To 15
                strParam(iBndx) = "AssocBusOutpt_" & iBndx + 1
                ' gcNOTDEFINED is the value FileIO_DeletePanel stores in each AssocBusOutpts
                ' slot.
                strOutputStr = "    <entry name=""" & strParam(iBndx) & """>" & gcNOTDEFINED & "</entry>"
                PrintLine(iFileNumber, strOutputStr)
            Next iBndx

            strOutputStr = "  </section>"
            PrintLine(iFileNumber, strOutputStr)
        Next m

        strOutputStr = "</profile>"
        PrintLine(iFileNumber, strOutputStr)

        ' The file is complete only after </profile> and this close; an error before this point
        ' goes to the handler below.
        FileClose(iFileNumber)

        Exit Sub

FileIO_WritePanelConfig_Err:
        If Err.Number <> 0 Then
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("FileIO_WritePanelConfig", strMsgText, scERROR)
        End If
        ' Closed here too, so an error while writing does not leave the file open.
        FileClose(iFileNumber)

    End Sub

    ''' <summary>
    ''' Writes sysinfo's program settings to PrgConfig.xml in the current directory, in the fixed
    ''' one-element-per-line layout that FileIO_ReadProgConfig parses. Output mode replaces the
    ''' existing file.
    ''' </summary>
    Public Sub FileIO_WriteProgConfig()

        On Error GoTo FileIO_WriteProgConfig_Err

        Dim i, iFileNumber As Integer
        Dim strOutputStr, strMsgText, strLicenseKeyType As String

        iFileNumber = FreeFile()
        FileOpen(iFileNumber, "PrgConfig.xml", OpenMode.Output)

        strOutputStr = "<?xml version=""1.0"" encoding=""utf-8""?>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "<profile>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  <section name=""File ID"">"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""File Type"">Program Config</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  <section name=""General"">"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""StartUp RegCheck"">" & sysinfo.bStartupRegCheck & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Allow Manual Server Swap"">" & sysinfo.bAllowManualBkServerSwap & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Allow Workbench Color Change"">" & sysinfo.bAllowWorkbenchColorChange & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Workbench Color"">" & sysinfo.iWorkbenchColor & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Title"">" & sysinfo.sTitle & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)

        ' Inverse of the reader's mapping: 1 and 100 get their names, and every other value is
        ' written as NoKeySpec, which reads back as &H3FFF.
        Select Case sysinfo.iLicenseKeyType
            Case 1
                strLicenseKeyType = "LocalKey"
            Case 100
                strLicenseKeyType = "NetworkKey"
            Case Else
                strLicenseKeyType = "NoKeySpec"
        End Select

        strOutputStr = "  <section name=""Licensing"">"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""LicenseKeyType"">" & strLicenseKeyType & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)

        strOutputStr = "  <section name=""Communication"">"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Server IP"">" & sysinfo.sServerAdr & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Server Port"">" & sysinfo.iServerPort & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Backup Server IP"">" & sysinfo.sServerAdr_BK & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "    <entry name=""Backup Server Port"">" & sysinfo.iServerPort_BK & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)

        strOutputStr = "  <section name=""Configuration"">"
        PrintLine(iFileNumber, strOutputStr)
        ' The file name derived by Util_ParseFilename is what gets written, and the reader passes
        ' it through Util_ParseFilename again on load.
        strOutputStr = "    <entry name=""PanelConfigFile"">" & sysinfo.strPanelCfgFile & "</entry>"
        PrintLine(iFileNumber, strOutputStr)
        strOutputStr = "  </section>"
        PrintLine(iFileNumber, strOutputStr)

        strOutputStr = "</profile>"
        PrintLine(iFileNumber, strOutputStr)

        FileClose(iFileNumber)

        Exit Sub

FileIO_WriteProgConfig_Err:

        If Err.Number <> 0 Then
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("FileIO_WriteProgConfig", strMsgText, scERROR)
        End If
        ' Closed here too, so an error while writing does not leave the file open.
        FileClose(iFileNumber)
    End Sub

    ''' <summary>
    ''' Resets one panel's pnlinfo entry to the placeholder defaults that FileIO_WritePanelConfig
    ''' writes for unused sections, then saves the whole file. Inside this function the parameter
    ''' shadows the shared iPanelIndex counter. Returns True after the save. An index of gcMAXPANELS
    ''' or more, or a missing file, is logged and returns False.
    ''' </summary>
    Public Function FileIO_DeletePanel(ByVal iPanelIndex As Integer) As Boolean

        On Error GoTo FileIO_DeletePanel_Err

        Dim strName As String
        Dim iBndx As Short

        If sysinfo.strPanelCfgFile = "" Then
            sysinfo.strPanelCfgFile = "MultiPanel.saspcx"
        End If

        If iPanelIndex >= gcMAXPANELS Then
            RecordError("FileIO_DeletePanel", "Unable To Delete Panel - Invalid Panel Number(" & iPanelIndex & ") Specified", scERROR)
            Exit Function
        End If

        ' The file must already exist. Because this check comes before the resets, nothing in
        ' pnlinfo changes when the file is missing.
        If Not File.Exists(sysinfo.strPanelCfgFile) Then
            RecordError("FileIO_DeletePanel", "Unable To Delete Panel - '" & sysinfo.strPanelCfgFile & "' File Not Found", scERROR)
            Exit Function
        End If

        strName = "Panel[" & iPanelIndex & "]"
        ' These values mirror the placeholder section written by FileIO_WritePanelConfig, so after
        ' the save this panel's section matches a default placeholder.
        pnlinfo(iPanelIndex).sPanelName = strName
        pnlinfo(iPanelIndex).bPanelActive = 0
        pnlinfo(iPanelIndex).iUserGroup = gcNOTDEFINED
        pnlinfo(iPanelIndex).iPanelType = gcNOTDEFINED
        pnlinfo(iPanelIndex).iBtnTemplate = gcNOTDEFINED
        pnlinfo(iPanelIndex).iBtnCount = 8
        pnlinfo(iPanelIndex).iInpt = gcNOTDEFINED
        pnlinfo(iPanelIndex).iOutpt = gcNOTDEFINED
        pnlinfo(iPanelIndex).iDevID = gcNOTDEFINED
        pnlinfo(iPanelIndex).iControlMode = 0
        pnlinfo(iPanelIndex).bAutoTake = False
        pnlinfo(iPanelIndex).bPresetExchange = False
        pnlinfo(iPanelIndex).bXpointGainReset = False
        pnlinfo(iPanelIndex).bAllowSumming = False
        ' Unchecks the panel's summing radio button, because the writer takes SummingModeActive
        ' from this control.
        pnlinfo(iPanelIndex).rbSumBtn.Checked = False
        pnlinfo(iPanelIndex).bDisplayAlphaSrcSel = True
        pnlinfo(iPanelIndex).bDisplayPanelName = False
        pnlinfo(iPanelIndex).bDisplayOutputControlled = False
        pnlinfo(iPanelIndex).bDisplayGainFader = False
        pnlinfo(iPanelIndex).bDisplayOptRelTest = False
        pnlinfo(iPanelIndex).bDisplayButtonSymbols = False
        pnlinfo(iPanelIndex).iGainFaderMin = gcMINGAIN
        pnlinfo(iPanelIndex).iGainFaderMax = gcMAXGAIN
        ' Same position formula as the default sections; index 2 gives X 100 and Y 200.
        pnlinfo(iPanelIndex).iLocX = iPanelIndex * 50
        pnlinfo(iPanelIndex).iLocY = iPanelIndex * 100
        ' Reset the associated bus params to their defaults
        For iBndx = 0 To 15
            strName = "AssocBusOutpt_" & iBndx + 1
            pnlinfo(iPanelIndex).AssocBusOutpts(iBndx) = gcNOTDEFINED
        Next iBndx

        ' Saves all panels, not just this one. A failure inside FileIO_WritePanelConfig is caught
        ' and logged by its own handler, so this function still returns True.
        FileIO_WritePanelConfig()
        FileIO_DeletePanel = True

        Exit Function

FileIO_DeletePanel_Err:
        If Err.Number <> 0 Then
            Dim strMsgText As String
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("FileIO_DeletePanel", strMsgText, scERROR)
        End If

    End Function

    ''' <summary>
    ''' Shows the message in a box when cDispMsgBox is 1, then appends a timestamped line to
    ''' ErrorLog.txt under sysinfo.sLocalPath. It creates the file with a header first if needed,
    ''' and rolls the log over once it reaches 5120000 bytes.
    ''' </summary>
    Public Sub RecordError(ByVal sFunct As String, ByVal sErrString As String, ByVal cDispMsgBox As Byte)

        On Error GoTo RecordError_Err

        ' See if we want to write the Fatal error to a message box
        If cDispMsgBox = 1 Then
            MsgBox(sFunct & " / " & sErrString, MsgBoxStyle.Exclamation, "Error Detected")
        End If

        ' Create an output string
        Dim thisFileInfo As System.IO.FileInfo
        Dim strLogFilePathName As String = sysinfo.sLocalPath & "\ErrorLog.txt"

        ' The header, ending with the column titles and a dashed rule, is written only when the
        ' file is created. It therefore appears once at the top of each log file, including the
        ' fresh file started after a rollover.
        If Not File.Exists(strLogFilePathName) Then
            Dim sw As StreamWriter = File.CreateText(strLogFilePathName)
                sw.WriteLine("")
                sw.WriteLine("                            NORTHWIND AUDIO CONTROLS                            ")
                sw.WriteLine("                                                                                ")
                sw.WriteLine("                                 100 Example Way                                ")
                sw.WriteLine("                                Anytown, ST 00000                               ")
                sw.WriteLine("                                  (555) 010-0000                                ")
                sw.WriteLine("                                                                                ")
                sw.WriteLine("                      MultiPanel EX - System Error Logfile                      ")
                sw.WriteLine("                                                                                ")
                sw.WriteLine("                                                                                ")
                sw.WriteLine("                                                                                ")
                sw.WriteLine("  Date / Time Stamp       Function Name()               Reported Error String   ")
                sw.WriteLine("----------------------    ------------------------------------------------------")
                sw.Close()
        End If

        ' We want to append our output string to the errorlog.txt file
        Dim swLog As StreamWriter = File.AppendText(strLogFilePathName)
            'Write to the file
            Dim strFunct As String = sFunct & "()    "
            ' The name plus "()" and four spaces is padded to 30 characters to line up with the
            ' header columns; longer names are not cut. FileIO_ReadPanelConfig gives 22 + 6 = 28
            ' characters, padded to 30, while FileIO_CreateDfltProgConfig gives 33 and pushes its
            ' message further right.
            If strFunct.Length() < 30 Then
                strFunct = strFunct.PadRight(30)
            End If
            ' The timestamp is month/day/year with a 12-hour clock and an AM/PM marker, followed
            ' by four spaces before the name column.
            swLog.WriteLine(String.Format("{0:MM/dd/yyyy hh:mm:ss tt}", System.DateTime.Now) & "    " & strFunct & sErrString)
            'Close the file
            swLog.Close()

        ' Does the file exist?
        If File.Exists(strLogFilePathName) Then
            ' Get the file information
            thisFileInfo = My.Computer.FileSystem.GetFileInfo(strLogFilePathName)
            ' Is the file bigger than 5mb
            If thisFileInfo.Length >= 5120000 Then
                ' 5120000 bytes is 5000 KB. The copy comes before Kill, so if the copy fails the
                ' handler is reached and the log is not deleted. Rolled names have minute
                ' resolution on a 24-hour clock, and File.Copy does not overwrite, so a second
                ' rollover in the same minute throws.
                Dim strNewFilePathName As String = sysinfo.sLocalPath & "\ErrorLog" & String.Format("{0:MMddyyyy HHmm}", System.DateTime.Now) & ".txt"
                ' Save the current file using old file + the date & time as the new file name
                File.Copy(strLogFilePathName, strNewFilePathName)
                ' Open a new file for logging errors to
                Kill(strLogFilePathName)
            End If
        End If

        Exit Sub

RecordError_Err:
        If Err.Number <> 0 Then
            Dim strMsgText As String
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            ' Shown, not logged: logging it here would fail the same way again.
            MsgBox("RecordError / " & strMsgText, MsgBoxStyle.Exclamation, "Error Detected")
        End If

    End Sub

    ''' <summary>
    ''' Follows the same path as RecordError, but writes to ActivityLog.txt. It uses an
    ''' information-style box when cDispMsgBox is 1, a 34-character name column, and rolled files
    ''' named SysInfo plus the date and time.
    ''' </summary>
    Public Sub RecordSysLogItem(ByVal sFunct As String, ByVal sItemString As String, ByVal cDispMsgBox As Byte)

        On Error GoTo RecordSysLogItem_Err

        ' See if we want to write the message to a message box
        If cDispMsgBox = 1 Then
            MsgBox(sFunct & " / " & sItemString, MsgBoxStyle.Information, "System Information Message")
        End If

        ' Create an output string
        Dim thisFileInfo As System.IO.FileInfo
        Dim strLogFilePathName As String = sysinfo.sLocalPath & "\ActivityLog.txt"

        If Not File.Exists(strLogFilePathName) Then
            Dim sw As StreamWriter = File.CreateText(strLogFilePathName)
                sw.WriteLine("")
                sw.WriteLine("                              NORTHWIND AUDIO CONTROLS                              ")
                sw.WriteLine("                                                                                    ")
                sw.WriteLine("                                   100 Example Way                                  ")
                sw.WriteLine("                                  Anytown, ST 00000                                 ")
                sw.WriteLine("                                    (555) 010-0000                                  ")
                sw.WriteLine("                                                                                    ")
                sw.WriteLine("                     MultiPanel EX - System Information Logfile                     ")
                sw.WriteLine("                                                                                    ")
                sw.WriteLine("                                                                                    ")
                sw.WriteLine("                                                                                    ")
                sw.WriteLine("  Date / Time Stamp       Function Name()                   Reported Message String ")
                sw.WriteLine("----------------------    ----------------------------------------------------------")
                sw.Close()
        End If

        ' We want to append our output string to the activitylog.txt file
        Dim swLog As StreamWriter = File.AppendText(strLogFilePathName)
            'Write to the file
            Dim strFunct As String = sFunct & "()    "
            ' Padding to 34 matches this log's wider header columns; FileIO_ReadPanelConfig() plus
            ' four spaces is 28 characters and gains 6 spaces.
            If strFunct.Length() < 34 Then
                strFunct = strFunct.PadRight(34)
            End If
            swLog.WriteLine(String.Format("{0:MM/dd/yyyy hh:mm:ss tt}", System.DateTime.Now) & "    " & strFunct & sItemString)
            'Close the file
            swLog.Close()

        ' Does the file exist?
        If File.Exists(strLogFilePathName) Then
            ' Get the file information
            thisFileInfo = My.Computer.FileSystem.GetFileInfo(strLogFilePathName)
            ' Is the file bigger than 5mb
            If thisFileInfo.Length >= 5120000 Then
                ' Rolled copies take the SysInfo prefix rather than ActivityLog; the naming format
                ' and the copy-then-Kill order match RecordError's rollover.
                Dim strNewFilePathName As String = sysinfo.sLocalPath & "\SysInfo" & String.Format("{0:MMddyyyy HHmm}", System.DateTime.Now) & ".txt"
                ' Save the current file using old file + the date & time as the new file name
                File.Copy(strLogFilePathName, strNewFilePathName)
                ' Open a new file for logging messages to
                Kill(strLogFilePathName)
            End If
        End If

        Exit Sub

RecordSysLogItem_Err:
        ' A logging failure here is reported through RecordError, so it lands in ErrorLog.txt
        ' rather than in the activity log.
        If Err.Number <> 0 Then
            Dim strMsgText As String
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("RecordSysLogItem", strMsgText, scERROR)
        End If

    End Sub

    ''' <summary>
    ''' Splits one line of the config layout into its parts by character position, not by XML
    ''' parsing, and returns them through the ByRef arguments. sSection changes only on a
    ''' &lt;section name="..."&gt; line, so callers keep it across entry lines. sParam is the text
    ''' between the first two double quotes, sValue is the text between the first '&gt;' and the
    ''' next '&lt;', and lValue is Val(sValue). For &lt;entry name="Width"&gt;800&lt;/entry&gt; this
    ''' gives sParam Width, sValue 800 and lValue 800.
    ''' </summary>
    Public Sub GetParamValuePair(ByRef sString As Object, ByRef sSection As Object, ByRef sParam As Object, ByRef sValue As Object, ByRef lValue As Object)

        On Error GoTo GetParamValuePair_Err

        Dim i, x, y As Short

        ' Cleared first, so a line with no quotes or no value returns empty strings; sSection and
        ' lValue keep whatever the caller passed in.
        sParam = ""
        sValue = ""

        i = InStr(sString, "<")
        ' A section line needs section name= directly after its first '<', then the quote, the
        ' name, and the closing quote and '>'. For two leading spaces and Panel[3]: i is 3, the
        ' name starts at 18, '>' is at 27, and the length 27 - 19 = 8 gives Panel[3].
        If Mid(sString, i + 1, 13) = "section name=" Then
            x = InStr(sString, ">")
            sSection = Mid(sString, i + 15, x - (i + 16))
        End If
        ' On a section line the quoted text is the section name, so sParam receives it; the value
        ' step then finds no '<' after the '>' and exits with sValue empty. A line with no quote
        ' at all, such as <profile>, leaves both strings empty.
        i = InStr(sString, Chr(34))
        x = InStr(i + 1, sString, Chr(34))
        If x < 1 Then
            Exit Sub
        End If
        sParam = Mid(sString, i + 1, x - i - 1)
        i = InStr(sString, ">")
        ' The value ends at the first '<' after the first '>', so it cannot itself contain either
        ' character.
        y = InStr(i + 1, sString, "<")
        If y < 1 Then
            Exit Sub
        End If
        sValue = Mid(sString, i + 1, y - i - 1)
        ' Val reads leading digits and stops, giving 0 for text such as True or an empty value;
        ' 12abc gives 12.
        lValue = Val(sValue)

        Exit Sub

GetParamValuePair_Err:
        If Err.Number <> 0 Then
            Dim strMsgText As String
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("GetParamValuePair", strMsgText, scERROR)
        End If

    End Sub

    ''' <summary>
    ''' Returns the value of the first File Type entry in the given file, reading line by line and
    ''' stopping as soon as it is found. If the file has no such entry, the result is an empty
    ''' string. If opening or reading fails, the handler logs it and the function returns Nothing.
    ''' </summary>
    Public Function GetFileType(ByVal sFileName As Object) As String

        On Error GoTo GetFileType_Err

        Dim iFileNumber As Short
        Dim strInfoStr, strSection, strParam, strValue, strMsgText As String
        Dim lValue As Integer

        strSection = ""
        strParam = ""
        strValue = ""

        iFileNumber = FreeFile()
        FileOpen(iFileNumber, sFileName, OpenMode.Input)

        Do While Not EOF(iFileNumber)
            strInfoStr = LineInput(iFileNumber)
            GetParamValuePair(strInfoStr, strSection, strParam, strValue, lValue)
            If strParam = "File Type" Then
                Exit Do
            End If
            ' Cleared on each pass so that a file without File Type returns an empty string
            ' instead of the last line's value; the Exit Do above skips this, keeping the value
            ' that was found.
            strValue = ""
        Loop

        FileClose(iFileNumber)

        Return strValue

GetFileType_Err:
        If Err.Number <> 0 Then
            strMsgText = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("GetFileType", strMsgText, scERROR)
        End If

    End Function

End Module
