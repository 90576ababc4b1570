''' <summary>
''' Held in the single shared sysinfo record that the Util routines read and write.
''' </summary>
Public Structure SystemInformation
   '
   'System Status and Configuration Information
   '
   Dim iServerConnectionStatus As Integer 'Flag that shows if we are presently connected to the socket server.
   Dim iTempServerConnectionStatus As Integer 'Stores the status of the server connection and causes
   'a timer to be set that examins failures and confirms these by correcting notifications
   Dim iServerStatusTimeout As Integer 'When the server status disconnects we kick off a timer
   '
   'for di_iPresentlyCheckingServerConnectionStatus and compare it to di_iClosingByTimeoutTimerId.
   '
   Dim iStatus As Integer  'General purpose status flag
   Dim iState As Integer   'General purpose state flag
   ''' <summary>
   ''' Set from /cfg= or a bare path argument together with strPanelCfgFile. strPanelCfgFile is the
   ''' part after the last backslash.
   ''' </summary>
   Dim strPanelCfgPathFile As String 'This holds the name of the panel config file that is associated with this application
   Dim strPanelCfgFile As String 'This holds the name of the panel config file that is associated with this application
   Dim sLocalPath As String ' Holds the path that the SoftPanel executable resides in
   Dim iLicenseKeyType As Integer  'This variable holds the nature of the license key (chars 12..15)
   Dim iWorkbenchColor As Integer  'This holds the value for the color of the workbench feature
   '
   'System Flags
   '
   Dim bRunInDemoMode As Boolean  'Flag that shows that commands will not be sent to the switcher
   ''' <summary>
   ''' When False, Util_RegCheck skips the registry and reports success.
   ''' </summary>
   Dim bStartupRegCheck As Boolean  'Flag that shows if we are to check for program association regsitry entry set
   Dim bAllowManualBkServerSwap As Boolean  'Enables when available as otherwise disabled status to opposite
   Dim bAllowWorkbenchColorChange As Boolean  'Flag that determines if changing color is an option
   Dim bUsingBackupServer As Boolean  'Flag that lets us know if we are running from the BK server or primary server
   Dim bOpen As Boolean  'Flag that shows if currently communications is good with the GARRETRA server
   '
   ' System Configuration Array that shows number of I/O and version info at the moment
   '
   Dim sServerAdr As String  ' Holds the string that has the server address
   Dim iServerPort As Integer   ' Holds the Server Port Number
   Dim sServerAdr_BK As String  ' Holds the string that has the server address for the backup server
   Dim iServerPort_BK As Integer   ' Holds the Server Port Number for the backup server
   Dim sTitle As String     ' Header that is displayed on first screen
   ''' <summary>
   ''' Channel numbers are 0-based. A take sends only numbers below these counts.
   ''' </summary>
   Dim iNumIns As Integer      ' # of input channels (unscrolled)
   Dim iNumOuts As Integer     ' # of output channels (unscrolled)
   Dim iNumOptos As Integer    ' # of optos available on the current system
   Dim iNumRelays As Integer   ' # of relays available on the current system
   ''' <summary>
   ''' UTIL_CheckVersionOk checks the parts of this in order against a minimum. A part equal to
   ''' 16383 makes that check fail.
   ''' </summary>
   Dim ver_mcu As VersionInfo   ' Holds the version info for the switcher (MCU)
   Dim ver_serv As VersionInfo  ' Holds the version info for the current iXP server
End Structure

Public Structure VersionInfo
   '
   'Version Information Definition Structure
   '
   Dim sVerString As String    ' Version Level in Text Format
   Dim iModuleType As Integer  ' Type of module (Standalone = 1; Server = 2; etc...
   ''' <summary>
   ''' The four parts are compared in order, as one version number.
   ''' </summary>
   Dim iVerNmbr_1 As Integer   ' The first version number in the version
   Dim iVerNmbr_2 As Integer   ' The second version number in the version
   Dim iVerNmbr_3 As Integer   ' The third version number in the version
   Dim iVerNmbr_4 As Integer   ' The fourth version number in the version
End Structure

Public Structure PanelCreateInfo
   '
   'Panel Configuration Information
   '
   Dim sPanelName As String       ' Holds the name of the panel
   Dim iIndex As Integer          ' Holds the panel index...  used by show panel switch below
   Dim iUserGroup As Integer      ' User group for this panel
   ''' <summary>
   ''' 1-based template number into bdata. Zero or a value above 1024 means no button template is
   ''' applied during a take.
   ''' </summary>
   Dim iBtnTemplate As Integer    ' Button Template for this panel
   Dim iBtnCount As Integer       ' # of source selection buttons for this panel
   Dim iPanelType As Integer      ' Panel Type (IS100 = 1; IS200 = 2; etc...)
   Dim iDisplaySignalPresent As Integer   ' Holds the signal present for all buttons plus the currently selected inputs (# = Inputs)
   Dim bPanelActive As Byte        ' Holds the active state for the current panel control status
   Dim bDisplayGainFader As Boolean    ' Has info about the dispolay of each gain fader for the panel
   Dim bDisplayOptRelTest As Boolean    ' Has info about the dispolay of each opt/rel test buttons for the panel
   Dim bDisplayButtonSymbols As Boolean   ' Has info about the display of the input symbol or not in buttons
   Dim bDisplayAlphaSrcSel As Boolean
   ''' <summary>
   ''' This structure holds an array field. Copying it copies the array reference, so both copies
   ''' share AssocBusOutpts.
   ''' </summary>
   Dim bAutoTake As Boolean       ' Configuration flag for taking each crosspoint the moment it
   '
   ' is selected (only used on panels with a source selected and
   ' with presets being displayed on the buttons.
   '
   Dim bPresetExchange As Boolean            ' Configuration flag for MultiScreens which usually have a
   '
   ' preset output channel fully separate from other output channels.
   '
   ' TRUE (bExchange Object variable = TRUE) indicates that we are in
   ' preset exchange mode on MultiScreens.
   '
   Dim bXpointGainReset As Boolean     ' Configuration flag for resetting xp gain when select
   Dim bAllowSumming As Boolean        ' Configuration flag to allow summing of sources to outputs
   Dim bSummingModeActive As Boolean   ' Configuration flag to denote that a panel is in sum mode
   Dim bDisplayPanelName As Boolean
   Dim bDisplayOutputControlled As Boolean
   Dim bTrackFader As Boolean       ' Configuration flag to allow gain faders to follow gain level
   Dim bShortVert As Boolean           ' Configuration flag to allow short vertical gain faders
   '
   ' Active Channel Information for the Current Panel...
   '
   Dim iInpt As Integer              ' Holds the current active input (xpoint; execept mono; so
   '
   ' iInpt is also used for ALL LR mono audio panels and MS panels too)
   '
   Dim iOutpt As Integer            ' Holds the current active output (xpoint; except mono; so
   '
   ' iOutpt is also used for ALL LR mono audio panels and MS panels too)
   '
   Dim iDevID As Integer              ' Holds the current active Device ID (xpoint; execept mono; so
   '
   ' iDevID is also used for ALL LR mono audio panels and MS panels too)
   '
   Dim iControlMode As Integer       ' Determines the current control mode (MOM_msg_XXXX_CONTROL)
   ''' <summary>
   ''' May be changed by a take in preset exchange mode.
   ''' </summary>
   Dim iPresetChan As Integer        ' Holds the current preset channel (for panel types having presets)
   Dim iActiveChan As Integer        ' Holds the current active channel (not all lr channels; audio mono only)
   '
   ' Information on the GainFader & Other Adjustment Ranges for the Current Panel...
   '
   Dim iGainFaderMax As Integer      ' Holds the gain fader maximum (should not be < 1200)
   Dim iGainFaderMin As Integer      ' Holds the gain fader minimum (should not be >= iGainFaderMax)
   '
   ' Prior location of properties box, soft Key masters & overall panel...
   '
   Dim iLocX As Integer              ' Holds the left edge of the form
   Dim iLocY As Integer              ' Holds the top edge of the form
   '
   ' DSP Mixing List
   '
   Dim AssocBusOutpts() As Integer    ' First int is # Assoc DSP Busses, other ints on list are busses
End Structure

''' <summary>
''' Util_ExecSICTake fills iInpt, iOutpt and iOptions and reuses one instance for several commands.
''' Fields it does not set keep their initial values.
''' </summary>
Public Structure XpointInformation
   '
   'I/O Information Returned About Crosspoints and other I/O device settings ----------------------------
   '
   Dim iInpt As Integer            ' Physical input channel number
   Dim iOutpt As Integer           ' Physical output channel number
   ''' <summary>
   ''' Takes use 1056 for the active and button outputs and 1060 for the preset output.
   ''' </summary>
   Dim iOptions As Integer         ' Options  (Do we set it, get it or what else to do with it)
   Dim iGain As Integer            ' Value of gain for Input/Output channel or Xpoint
   '
   Dim iDeviceID As Integer        ' Device ID for a specific output channel
   Dim iTrim As Integer            ' Value for a specific trim (offset to channel gain/att)
   Dim iFader As Integer           ' Value for a faders gain after trim is applied
   Dim iPan As Integer             ' Value for a faders Logic (?) after Trim is applied
   Dim iAux As Integer             ' Auxiliary Information Variable (for opto dwl strings, etc...
   Dim iAuxID As Integer           ' Auxiliary Identification Information Variable (for opto, etc...)
   Dim iType As Integer            ' Type of Information that is held in this structure as needed (Chan, SWP, etc...
   Dim bInMode As Byte             ' Input Mode (Single Ended, Single Ended w/o Phantom Power, Differential, etc...)
   Dim bSourceOptions As Byte      ' Source options as to what active source this input feeds to.
   Dim bDestinationOptions As Byte ' Destination options as to what IO devices or output channels can this input feed into.
   Dim lChannelConfig As Integer ' Added for sweetening 8-06
   ' Valid Bit Assignments for this value
   '   0    Used (data coming in)
   '   1    Mono
   '   -----Mix_Minus (Enable compiles with 0; Enable iXP Version checks 1-3)
   ' Sweetening:
   '   2-4  (Not really needed; but since we're in byte mode and its updated
   '         automatically during INFO, will leave it be...
   '   5-7  Configuration bits
   '
End Structure

Public Structure DeviceIdInfo
   '
   'Device ID Information Structure...
   '
   Dim iActiveSrc As Integer          ' src assigned to output
   Dim iTrim As Integer               ' trim assigned to output (format different)
   Dim iFader As Integer              ' fader assigned to output (format different)
   Dim iPan As Integer                ' pan value for output
   Dim cInputMode As Byte            ' input mode setting
   '
   ' Input Options -- Values Assigned to Inputs that Limit Their Use...
   '
   Dim cSourceOptions As Byte        ' Options shown what restrictions the source has in relation to the entire switcher
End Structure

Public Structure DisplayList
      Dim iChanCount As Integer
      Dim chan() As Integer
End Structure

Public Structure InputChannelInfo
   Dim cSlink As Byte
	Dim iTrimgain As Integer
End Structure

Public Structure OutputChannelInfo
	Dim	cSlink As Byte
	Dim	iDSPMixOutgain As Integer
	Dim	cSilenceDetStatus As Byte
End Structure

Public Structure IOConfigurationInfo
   Dim cState As Byte
   Dim iCtlOptions As Integer
   Dim iAssocInpt As Integer
   Dim iAssocOutpt As Integer
   Dim iAssocIO As Integer
   Dim iMomTimer As Integer
End Structure

Public Structure GainChangeInformation
      '
      'I/O Information Returned About Gain Changes (Dup of CXPNT right now but may change)
      '
   Dim cGainStage As Byte        ' Triangle For Specific Xpoint Returned, Etc....
   Dim cOptionBits As Byte     ' Options; Set; Read, Mirrored (Channel State)
   Dim cRate As Byte            ' Rate for Gain Change
   Dim iGain As Integer        ' Value of gain for Input/Output channel or Xpoint
   Dim iChan1 As Integer       ' # of Change Thumb/Range Thumb if 2nd active.  # of Ranage Thumb if 1st active
   Dim iChan2 As Integer       ' # of Change Thumb if 2nd active
End Structure

Public Structure ButtonTemplate
   '
   'Defines what will be in a button...
   '
   Dim sLabel As String
   Dim iOptions As Integer
   Dim iBtnCount As Integer
   '
   'I changed to an open ended structure to accommodate 1000 buttons
   'for the big boy intellisource systems.
   '
   Public Structure ButtonData
      Dim sLabel As String
      ''' <summary>
      ''' 800 and 810 trigger switching during a take. iItem1 is then the output, and for 810 iItem2
      ''' is the input routed to the panel output.
      ''' </summary>
      Dim iType As Integer
      Dim iOptions As Integer
      Dim iItem1 As Integer
      Dim iItem2 As Integer
   End Structure
   ''' <summary>
   ''' Nothing until sized, so a template must be allocated before its buttons are read.
   ''' </summary>
   Dim btn() As ButtonData
End Structure
