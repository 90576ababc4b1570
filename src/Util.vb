Imports MultiPanel_EX.Gvars
Imports MultiPanel_EX.FileIO

''' <summary>
''' Shared helpers working on the module-level sysinfo, pnlinfo, bdata and lookup arrays. Routines
''' that use On Error log failures through RecordError instead of raising them to the caller.
''' </summary>
Module Util

    '****************************************************************************************
    'name:		Util_ExecSICTake
    '
    'abstract:	Does everything necessary to execute a take in software interlock mode.
    '
    'returns:	Nothing
    '****************************************************************************************
    '
    Sub Util_ExecSICTake(ByVal iPanelIndex As Integer)

        Dim k As Integer, iActiveOutpt As Integer, iSort As Integer
        Dim iButtons As Integer, iMaxButtons As Integer
        Dim iType As Integer

        ' One XpointInformation is reused for every command below. A field set for one command
        ' carries into the next unless it is overwritten, so the order of assignments matters.
        Dim xpoint As XpointInformation
        xpoint = New XpointInformation
        
' A runtime error jumps to ErrHndlr and is only logged. Commands already loaded by
' MsgTx_LoadXpointCmnd before the error stay loaded.
On Error GoTo ErrHndlr

        ' Only control mode 1 performs an interlocked take. Any other mode returns without sending
        ' anything.
        If pnlinfo(iPanelIndex).iControlMode <> gcPANEL_ASSOC_INPUT Then Exit Sub
        If pnlinfo(iPanelIndex).iInpt >= sysinfo.iNumIns Then Exit Sub
        ' The test is > rather than >=, so a preset channel equal to iNumOuts gets past here. The
        ' active and button takes still run, and only the preset command at the end is skipped.
        If pnlinfo(iPanelIndex).iPresetChan > sysinfo.iNumOuts Then Exit Sub
        ' iActiveOutpt holds the output already switched by the active take, so the button loop does
        ' not send it twice. It stays 16383 when no active take was sent.
        iActiveOutpt = gcNOTDEFINED

        xpoint.iOptions = gcLP_SUM_OFF
        xpoint.iInpt = pnlinfo(iPanelIndex).iInpt
        xpoint.iOutpt = pnlinfo(iPanelIndex).iActiveChan
        If xpoint.iOutpt < sysinfo.iNumOuts Then
            iActiveOutpt = xpoint.iOutpt
            '
            ' Execute take for active output
            '
            MsgTx_LoadXpointCmnd(xpoint)
        End If

        '
        ' Setup counters for all buttons
        '
        Dim iBtnTemplate As Integer
        ' Stored template numbers are 1-based, so 3 selects bdata(2). Zero, negatives and values
        ' above 1024 are replaced by 16383 rather than a real template slot.
        iBtnTemplate = pnlinfo(iPanelIndex).iBtnTemplate
        If (iBtnTemplate <= 0) Then iBtnTemplate = gcNOTDEFINED
        iBtnTemplate -= 1
        If (iBtnTemplate >= gcMAXBTNTEMPLATES) Then iBtnTemplate = gcNOTDEFINED
        If (iBtnTemplate >= bdata.Length) Then iBtnTemplate = gcNOTDEFINED

        iMaxButtons = Buttons_CalcMaxButtons(iPanelIndex)
        iButtons = pnlinfo(iPanelIndex).Buttons.Length

        ' Never walk more buttons than the panel can show, even if the Buttons array is longer.
        If iButtons > iMaxButtons Then iButtons = iMaxButtons

        If iButtons > 0 And iBtnTemplate < bdata.Length Then
            For k = 0 To iButtons - 1
                ' Only buttons whose ImageIndex has the low bit clear are processed.
                If (pnlinfo(iPanelIndex).Buttons(k).ImageIndex And 1) <> 1 Then
                    iType = bdata(iBtnTemplate).btn(k).iType
                    ' Types 800 and 810 switch the panel input onto output iItem1. Type 810 also
                    ' routes input iItem2 to the panel's own iOutpt.
                    If (iType = gcBT_OUTSET Or iType = gcBT_OUTSET_LSTN) Then
                        xpoint.iOutpt = bdata(iBtnTemplate).btn(k).iItem1
                        If xpoint.iOutpt < sysinfo.iNumOuts Then
                            ' Skips the output already switched by the active take above.
                            If xpoint.iOutpt <> iActiveOutpt Then
                                MsgTx_LoadXpointCmnd(xpoint)
                                If iType = gcBT_OUTSET_LSTN Then
                                    xpoint.iOutpt = pnlinfo(iPanelIndex).iOutpt
                                    If xpoint.iOutpt < sysinfo.iNumOuts Then
                                        xpoint.iInpt = bdata(iBtnTemplate).btn(k).iItem2
                                        If xpoint.iInpt < sysinfo.iNumIns Then
                                            MsgTx_LoadXpointCmnd(xpoint)
                                        End If
                                        ' Restores the panel input so later buttons in the
                                        ' loop route the right source. It is only needed on
                                        ' this path because iInpt is changed nowhere else.
                                        xpoint.iInpt = pnlinfo(iPanelIndex).iInpt
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next k
        End If

        ' From here the command uses the preset options value. Input and other fields are left as
        ' the loop set them.
        xpoint.iOptions = gcLP_SUM_ON
        xpoint.iOutpt = pnlinfo(iPanelIndex).iPresetChan
        ' Recorded even when the channel is out of range and no command is sent.
        pnlinfo(iPanelIndex).iLastSICOutChanSelected = xpoint.iOutpt
        If xpoint.iOutpt < sysinfo.iNumOuts Then
            MsgTx_LoadXpointCmnd(xpoint)
            '
            ' After a take operation on the MultiScreen, if we are in preset exchange
            ' mode, then we change the preset output channel to the source that was
            ' presently on the active output channel. (Using an exchange mode avoids
            ' the case where you have to press TAKE twice to switch an input to
            ' its original input back onto the latest selected output chan, (ISR #077).
            '
            If pnlinfo(iPanelIndex).bPresetExchange = True Then
                ' In exchange mode the preset channel becomes the former active channel, and the
                ' label shows the output name looked up for it. The lookup result must be below
                ' iNumOuts before it can index saOutptAlphas.
                iSort = iaOutptSortR(pnlinfo(iPanelIndex).iActiveChan)
                If iSort < sysinfo.iNumOuts Then
                    pnlinfo(iPanelIndex).lblPresetChan.Text = saOutptAlphas(iSort)
                    pnlinfo(iPanelIndex).iPresetChan = pnlinfo(iPanelIndex).iActiveChan
                End If
            End If
        End If
        Exit Sub
        '
ErrHndlr:
        If Err.Number Then
            Dim sMsg As String
            sMsg = "Error # " & Str$(Err.Number) & " was generated by " & Err.Source & ControlChars.CrLf & Err.Description
            RecordError("Util_ExecSICTake", sMsg, scERROR)
        End If
    End Sub

    '*******************************************************************************
    'Name:		Util_SortArray
    'Abstract:	This function Sorts SortArray based on the values within SortArray
    '*******************************************************************************
    '
    Public Sub Util_SortArray(ByRef SortArray As Integer())
        ' Ascending in-place exchange sort, O(n²) and not stable. An empty array leaves the loops
        ' unrun.
        Dim I As Integer ' Work space - can't use REG variables here.
        Dim j As Integer ' Work space - can'r use REG variables here
        Dim k As Integer ' Work space - Can'r use REG variables here

        k = SortArray.GetLength(0)
        For I = 0 To k - 1
            For j = I + 1 To k - 1
                If SortArray(I) > SortArray(j) Then ' Then exchange
                    Dim temp As Integer
                    temp = SortArray(I)
                    SortArray(I) = SortArray(j)
                    SortArray(j) = temp
                End If
            Next j
        Next I
    End Sub

    '*******************************************************************************
    'Name:		Util_SortArray
    'Abstract:	This function Sorts SortArray based on the values within CtlArray
    '*******************************************************************************
    '
    Public Sub Util_SortArray(ByRef SortArray As Integer(), ByVal CtlArray As Integer())
        Dim I As Integer ' Work space - can't use REG variables here.
        Dim j As Integer ' Work space - can'r use REG variables here
        Dim k As Integer ' Work space - Can'r use REG variables here

        ' Every element of SortArray must be a valid index into CtlArray. Example: SortArray
        ' {0,1,2} with CtlArray {30,10,20} becomes {1,2,0}.
        k = SortArray.GetLength(0)
        For I = 0 To k - 1
            For j = I + 1 To k - 1
                If CtlArray(SortArray(I)) > CtlArray(SortArray(j)) Then ' Then exchange
                    Dim temp As Integer
                    temp = SortArray(I)
                    SortArray(I) = SortArray(j)
                    SortArray(j) = temp
                End If
            Next j
        Next I
    End Sub

    '*******************************************************************************
    'Name:		Util_SortArray
    'Abstract:	This function Sorts SortArray2 based on the values within SortArray1
    '*******************************************************************************
    '
    Public Sub Util_SortArray(ByRef SortArray1 As Integer(), ByRef SortArray2 As String(), _
                                                            ByRef CtlArray As String())
        Dim I As Integer ' Tracks first element of swap...
        Dim j As Integer ' Tracks next elements for swap...
        Dim k As Integer ' Stores number of array elements in SortArray1
        Dim m As Integer ' Work space for int swap - works with SortArray1
        Dim n As String  ' Work space for string swap - Works with SortArray2

        ' Add sorting per panel name
        '
        ' Note that CtlArray has the name list (the panel name) from which sort 
        ' decisions are made.  SortArray1 is the array that holds  a list of integers
        ' (corresponding to the panel indexes) and SortArray2 holds a corresponding list
        ' of panel names...  Everything below is to sort these three arrays 
        ' based on panel names...
        '
        k = SortArray1.GetLength(0)
        ' k comes from SortArray1, so SortArray2 and CtlArray must be at least as long. Only
        ' SortArray1 and SortArray2 are swapped, in step with each other. CtlArray keeps its order
        ' and is compared case-insensitively through UCase.
        For I = 0 To k - 1
            For j = I + 1 To k - 1
                ' Note: Here we put both names onto upper case variables when comparing...
                If UCase(CtlArray(I)) > UCase(CtlArray(j)) Then ' Then exchange
                    n = SortArray2(I)
                    m = SortArray1(I)
                    SortArray2(I) = SortArray2(j)
                    SortArray1(I) = SortArray1(j)
                    SortArray2(j) = n
                    SortArray1(j) = m
                End If
            Next j
        Next I
    End Sub

   '***************************************************************************************
   'name:		Util_UpdateRevSortTable
   '
   'abstract:	Updates the Reverse Sort Table which has the sort/display order for all of
   '			the input and output channels as its arrays index and the index of where the
   '			channel is located in the  input or output matrix.
   '
   '			The Reverse Sort Table array (RevSortArray) has the indexes of the input or
   '			index numbers as the array index and the actual input or output number (I/O
   '			numbers) as the array value.
   '
   'returns:	N/A
   '***************************************************************************************
   '
   Public Sub Util_UpdateRevSortTable(ByRef RevSortArray() As Integer, ByRef SortArray() As Integer)
      Dim I      As Integer	' Loop Counter
      Dim iValue As Integer

      ' RevSortArray must be at least as long as SortArray. Example: SortArray {2,0,1} gives
      ' RevSortArray {1,2,0}.
      For I = 0 To SortArray.GetLength(0) - 1
         iValue = SortArray(I)
         ' On a value past the end, entries already written stay as they are and the rest of the
         ' table is not updated.
         If iValue > SortArray.GetLength(0) - 1 Then
            RecordError("Util_UpdateRevSortTable", _
                        "Chan Error Creating Reverse Sort Table", scERROR)
            Exit Sub
         End If
         RevSortArray(iValue) = I
      Next I

   End Sub

   '
   'This function checks the first iCount MCU version numbers to make sure that the version
   'matches with items iD1, iD2, iD3, and iD4...
   '
   Public Function UTIL_CheckVersionOk(ByVal iCount As Integer, _
                                       ByVal iD1 As Integer, ByVal iD2 As Integer, _
                                       ByVal iD3 As Integer, ByVal iD4 As Integer) As Integer

      ' The first iCount parts are compared in order as one version number: the first part that
      ' differs from its minimum decides, so MCU 2.0 against a 1.5 minimum returns 1. A checked
      ' part equal to 16383 fails. iCount of 0 or less returns 1, and values above 4 act as 4.
      If iCount > 0 Then
         If sysinfo.ver_mcu.iVerNmbr_1 < iD1 Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_1 = gcNOTDEFINED Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_1 > iD1 Then Return 1
      End If
      If iCount > 1 Then
         If sysinfo.ver_mcu.iVerNmbr_2 < iD2 Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_2 = gcNOTDEFINED Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_2 > iD2 Then Return 1
      End If
      If iCount > 2 Then
         If sysinfo.ver_mcu.iVerNmbr_3 < iD3 Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_3 = gcNOTDEFINED Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_3 > iD3 Then Return 1
      End If
      If iCount > 3 Then
         If sysinfo.ver_mcu.iVerNmbr_4 < iD4 Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_4 = gcNOTDEFINED Then Return 0
         If sysinfo.ver_mcu.iVerNmbr_4 > iD4 Then Return 1
      End If

      '
      ' Current MCU does support what is needed so report that info
      '
      Return 1
   End Function

   '
   'Checks the .saspcx file extension has been registered to call this app
   '
   Public Function Util_RegCheck() As Integer
      Dim iResult As MsgBoxResult, MyKey As Microsoft.Win32.RegistryKey
      Dim sDefKeyValue As String = "Unspecified Key Value", Msg As String = ""

   On Error GoTo ErrHndlr
      ' With the startup check disabled the registry is not read, and 1 is reported.
      If (sysinfo.bStartupRegCheck = FALSE) Then Return 1

   ' OpenSubKey returns Nothing for a missing key, so .Name throws and lands in ErrCkSubKeyHndlr.
   ' A missing default value does the same through Contains. Both cases are treated as "no
   ' association".
   On Error GoTo ErrCkSubKeyHndlr
      MyKey = My.Computer.Registry.ClassesRoot.OpenSubKey(".saspcx")
      If MyKey.Name = "" Then GoTo ErrCkKeyValueHndlr
      MyKey = My.Computer.Registry.ClassesRoot.OpenSubKey("GARRETRA SoftPanel Config File\shell\open\command")
      If MyKey.Name = "" Then GoTo ErrCkKeyValueHndlr
      sDefKeyValue = CType(MyKey.GetValue(""), String)
      ' Ordinal, case-sensitive match of this executable's path against the registered open
      ' command. A mismatch shows the current value and offers to replace it.
      If sDefKeyValue.Contains(Application.ExecutablePath) = FALSE Then GoTo ErrCkKeyValueHndlr
      Return 1

ErrCkKeyValueHndlr:
      Err.Clear()

      On Error GoTo ErrHndlr

      Msg = "The .saspcx file extension for SoftPanel configuration files is registered to:"
      Msg = Msg & ControlChars.CrLf + ControlChars.CrLf
      Msg = Msg & sDefKeyValue & ControlChars.CrLf + ControlChars.CrLf
      Msg = Msg & "Would you like to change this association to the current SoftPanel application?" & ControlChars.CrLf
      iResult = MsgBox(Msg, vbYesNo, "Check File Association")
      If (iResult = vbYes) Then
         '
         'Delete the file extension from its current link and link it to the Hardpanel application
         '
         My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(".saspcx")
         My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("GARRETRA SoftPanel Config File")

         'And now set things correctly...
         My.Computer.Registry.ClassesRoot.CreateSubKey(".saspcx").SetValue("", "GARRETRA SoftPanel Config File", Microsoft.Win32.RegistryValueKind.String)
         ' The quoted placeholder keeps a path with spaces as one argument. That argument is then
         ' picked up by the bare-path branch of Util_ParseCommandLineArgs.
         My.Computer.Registry.ClassesRoot.CreateSubKey("GARRETRA SoftPanel Config File\shell\open\command").SetValue("", Application.ExecutablePath & " ""%l"" ", Microsoft.Win32.RegistryValueKind.String)

         RecordSysLogItem("frmMain_RegCheck", "Registry keys for .saspcx file extension modified for this application.", eLogMessageType.scINFO)
         Return 1
      End If
      RecordSysLogItem("frmMain_RegCheck", "Registry keys for .saspcx are incorrect but not updated to this application", eLogMessageType.scINFO)
      ' 1 means the association is correct or was just written. 0 means the user declined or an
      ' error occurred.
      Return 0

ErrCkSubKeyHndlr:
      Err.Clear()

      On Error GoTo ErrHndlr

      Msg = "The file extension for the panel configuration files (*.saspcx) is not currently " & ControlChars.CrLf
      Msg = Msg & "associated with this GARRETRA SoftPanel application. This association allows" & ControlChars.CrLf
      Msg = Msg & "Windows to know that this SoftPanel is the proper application to run when " & ControlChars.CrLf
      Msg = Msg & "a *.saspcx file is opened." & ControlChars.CrLf + ControlChars.CrLf
      Msg = Msg & "Would you like to create this association (recommended)?"
      iResult = MsgBox(Msg, vbYesNo, "Check File Association")
      If (iResult = vbYes) Then
         '
         'Add the file extention .saspcx and link it to the Hardpanel application
         '
         My.Computer.Registry.ClassesRoot.CreateSubKey(".saspcx").SetValue("", "GARRETRA SoftPanel Config File", Microsoft.Win32.RegistryValueKind.String)
         My.Computer.Registry.ClassesRoot.CreateSubKey("GARRETRA SoftPanel Config File\shell\open\command").SetValue("", Application.ExecutablePath & " ""%l"" ", Microsoft.Win32.RegistryValueKind.String)
         RecordSysLogItem("frmMain_RegCheck", "Registry keys created for .saspcx file extension.", eLogMessageType.scINFO)
         Return 1
      End If
      RecordSysLogItem("frmMain_RegCheck", "No registry keys for .saspcx exist and user declined to create them.", eLogMessageType.scINFO)
      Return 0

ErrHndlr:
      If Err.Number Then
         Dim strMsg As String
         strMsg = "Error # " & Str$(Err.Number) & " was generated by " & Err.Source & ControlChars.CrLf & Err.Description
         RecordError("Util_RegCheck", strMsg, scERROR)
      End If
      Return 0

   End Function

   Public Sub Util_ParseCommandLineArgs()
      Dim sArgLower As String = "", sResult_2 As String = ""
      Dim sArg As String

      'This method should identify if there are command line arguments that were passed in.
      'If there are command line args passed in they ought to be acted upon in this routine
      '
      'If there was an error then di_iClosing is changed to TRUE
      '
On Error GoTo ErrHndlr
      ' With no arguments, the configuration file and demo settings keep their existing values.
      If My.Application.CommandLineArgs.Count() = 0 Then Exit Sub

      ' Arguments are handled in order, so a later config path or /demo switch overrides an
      ' earlier one.
      For Each sArg In My.Application.CommandLineArgs
         ' The lowercased copy is used only for matching. The /cfg path is cut from the original
         ' text to keep its case.
         sArgLower = sArg.ToLower

         If sArgLower.StartsWith("/cfg=") Then
            '------------------------------------------------------------------------------------------------
            'The /cfg=<PATH\FILENAME.SASPCX> argument is specified with the name of the initialization file.
            'If this command is not present then the default value of MPDEFAULT.SASPCX is used instead.
            '------------------------------------------------------------------------------------------------
            sResult_2 = sArg.Remove(0, 5)
            ' A /cfg value without a dot is rejected and the previous config file is kept.
            If sResult_2.Contains(".") Then
               sysinfo.strPanelCfgPathFile = sResult_2
               sysinfo.strPanelCfgFile = Util_ParseFilename(sysinfo.strPanelCfgPathFile)
            Else
               sResult_2 = "Arg: " & sArg & " Not Understood"
               RecordError("frmMain_ParseCommandLineArgs", sResult_2, scERROR)
            End If
         ElseIf sArgLower.StartsWith("/demo=") Then
            '------------------------------------------------------------------------------------------------------------
            'The /demo=Yes argument is specified here so that we can run the software in demo only (Data OFF) mode.
            '------------------------------------------------------------------------------------------------------------
            sResult_2 = sArgLower.Remove(0, 6)
            ' Matching on the lowercased text accepts YES, Yes and Y. Any other value, including
            ' empty, turns demo mode off.
            If sResult_2 = "yes" Then
               sysinfo.bRunInDemoMode = TRUE
            ElseIf sResult_2 = "y" Then
               sysinfo.bRunInDemoMode = TRUE
            Else
               sysinfo.bRunInDemoMode = FALSE
            End If
         ElseIf sArgLower.Contains("=") Then
            '------------------------------------------------------------------------------------------------------------
            'If an equal sign appears in the parameter then there is an invalid switch...
            '------------------------------------------------------------------------------------------------------------
            sResult_2 = "Arg: " & sArg & " Not Understood"
            RecordError("frmMain_ParseCommandLineArgs", sResult_2, scERROR)
         ElseIf sArgLower.Contains(".") Then
            '-------------------------------------------------------------------------------------------------------
            'This allows a .saspcx file object to be associated with this software and a double-click on that
            'file will run the application with the right config file
            '-------------------------------------------------------------------------------------------------------
            sysinfo.strPanelCfgPathFile = sArg
            sysinfo.strPanelCfgFile = Util_ParseFilename(sysinfo.strPanelCfgPathFile)
         Else
            'If any other parameters are passed in that we don't understand or react to, we'll report it
            'through the event log.
            sResult_2 = "Arg: " & sArg & " Not Understood"
            RecordError("frmMain_ParseCommandLineArgs", sResult_2, scERROR)
         End If
      Next

      Exit Sub
      '
ErrHndlr:
      If Err.Number Then
         Dim sMsg As String
         sMsg = "Error # " & Str$(Err.Number) & " was generated by " & _
                Err.Source & ControlChars.CrLf & Err.Description
         RecordError("Util_ParseCommandLineArgs", sMsg, scERROR)
      End If
   End Sub

   Public Function Util_ParseFilename(ByVal sSpecString As String) As String
      Dim iIndex As Integer
      '
      ' Start at the very end of the string & investigate all characters until we find the
      ' delimiter ("\").  If the delimiter is not found, then we just return as the
      ' file specification string as UNC name or the filename.
      '
      iIndex = sSpecString.LastIndexOf("\")
      ' Only "\" is a delimiter. "C:\Cfg\Main.saspcx" gives "Main.saspcx", and a trailing
      ' backslash gives an empty string.
      If iIndex < 0 Then Return sSpecString
      '
      ' if the delimeter to found, start at that point and if there were any characterss
      ' before the delimiter then we'll strip them off
      '
      '
      ' Return the filename 
      '
      Return sSpecString.Remove(0, iIndex + 1)
   End Function

   Public Sub Util_DisplayDemoModeMsg()

      Dim Msg As String = ""
      '
      'Provides a prompt that this software may be operating in demo mode only.
      '
      Msg = "SoftPanel  will  operate in  demo mode to  allow testing  and  evaluation"
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & "If proper version of GARRETRA Server Module product is in use and configured to"
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & "operate in demo mode,  switcher control commands will appear to execute"
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & "normally however,  no actual switcher control operations  will be  serviced."
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & ControlChars.CrLf
      Msg = Msg & "Contact Northwind Audio at (555) 010-0142 for license info."

      ' Information only. This does not set or clear bRunInDemoMode.
      MsgBox(Msg, vbInformation, "Demo Mode Notice")

   End Sub

   Public Function UTIL_LookupMinMaxGainIndex(ByVal iUGS_GainValue As Integer) As Integer
      Dim I As Integer
      Dim strErrMsg As String
      '
On Error GoTo ErrHndlr
      ' Values of 1264 and above map to index 0. caMINMAXGAIN_XREF must hold at least 127 entries.
      If iUGS_GainValue >= gcMAXGAIN Then Return gcMAXGAIN_INDEX
      ' Returns the first entry at or below the value. If none qualifies, 126 is returned. After
      ' an error the function returns the Integer default 0.
      For I = gcMAXGAIN_INDEX To gcMINGAIN_INDEX
         If caMINMAXGAIN_XREF(I) <= iUGS_GainValue Then Return I
      Next I
      Return gcMINGAIN_INDEX

ErrHndlr:
      If Err.Number Then
         strErrMsg = "Error # " & Str$(Err.Number) & " was generated by " & Err.Source & ControlChars.CrLf & Err.Description
         RecordError("UTIL_LookupMinMaxGainIndex", strErrMsg, scERROR)
      End If
   End Function

End Module
