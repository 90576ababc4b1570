''' <summary>
''' Every Public member here is shared across the whole process. GVARS_InitVars sets the start-up
''' values. Members it does not list, such as lDecodeBufCount, sClientName and groups, keep whatever
''' they already hold.
''' </summary>
Module Gvars

    '************************************************************************************
    '   THIS FILE CONTAINS ALL GLOBAL VARIABLE DECLARATIONS ASSOCIATED
    '   WITH THE APPLICATION
    '************************************************************************************

    '*** Stuff to keep track of the overall configuration of the application
    Public bGlobalPanelMoveActive As Boolean                                 ' Set TRUE When A Panel Is Currently Being Moved On Screen
    Public bWaitingForServerPasswordOK As Boolean                           ' Set TRUE While Waiting For The Server To Return 'OK' When User 
    '  Levels Are Added To The Server So User Levels Do Not Change At The
    '  User Interface Until The Server Echos The Levels From The Start-Up
    '  Process
    Public bDisplaySetupDialog As Boolean
    Public bOptoMomentaryTimerInUse As Boolean
    Public sysinfo As SystemInformation                                    ' Used To Store System-Wide Information
    '***

    '*** Stuff to keep track of the panel configurations (including user defined data)
    Public baDecodeBuffer(200000) As Byte                                   ' Byte Array For Incoming Server Data
    ''' <summary>
    ''' baDecodeBuffer above is declared with upper bound 200000, so it holds 200001 bytes; this
    ''' count must not pass that.
    ''' </summary>
    Public lDecodeBufCount As Long                                          ' # Of Bytes In Decode Buffer
    Public iPanelIndex As Integer                                           ' Current Panel Selection Index 
    ''' <summary>
    ''' Emptied to zero length at start-up, so any index into it fails until panels are loaded.
    ''' </summary>
    Public pnlinfo() As PanelInformation                                    ' Defines Structure Of Panel Information
    Public xmap As XpointMap                                                ' Used To Store Pixel Location Information While The 
    '   Application Is Running To Speed-Up Processing
    Public cDeviceIDRefreshRate As Byte                                     ' When A Device ID Is In Track Mode; Packets Are Sent At This 
    '  Rate (In Whole Seconds)
    Public iaDeviceIDstoTrack(27) As Integer                                ' Set Up In Track Mode To Poll The Server For Device Status's
    ''' <summary>
    ''' iaDeviceIDstoTrack above has upper bound 27, giving 28 slots, so this count stays at 28 or
    ''' less.
    ''' </summary>
    Public iDeviceIDTrackCount As Integer                                   ' Total Number Of Device IDs Set Up To Track (0 - MAX)
    Public devid() As DeviceIdInfo                                          ' Defines Structure Of How Device ID Discovery Data Is Stored
    '***

    Public caMINMAXGAIN_XREF() As Integer = {1264, 1254, 1244, 1234, 1224, 1214, 1204, 1194, 1184, 1174, _
                                             1164, 1154, 1144, 1134, 1124, 1114, 1104, 1094, 1084, 1074, _
                                             1064, 1054, 1044, 1034, 1024, 1014, 1004, 994, 984, 974, _
                                             964, 954, 944, 934, 924, 914, 904, 894, 884, 874, _
                                             864, 854, 844, 834, 824, 814, 804, 794, 784, 774, _
                                             764, 754, 744, 734, 724, 714, 704, 694, 684, 674, _
                                             664, 654, 644, 634, 624, 614, 604, 594, 584, 574, _
                                             564, 554, 544, 534, 524, 514, 504, 494, 484, 474, _
                                             464, 454, 444, 434, 424, 414, 404, 394, 384, 374, _
                                             364, 354, 344, 334, 324, 314, 304, 294, 284, 274, _
                                             264, 254, 244, 234, 224, 214, 204, 194, 184, 174, _
                                             164, 154, 144, 134, 124, 114, 104, 94, 84, 74, _
                                             64, 54, 44, 34, 24, 14, 4, 0}

    '*** Stuff to keep track of the users (and customers who login to the application) named (and password)
    Public sClientGroup As String = "Undefined"                             ' Group User Belongs To (Saved In The .ini File)
    Public sClientName As String = "Undefined"                              ' Name Of The User
    Public sLoginPassword As String = ""                                    ' Password String Entered At Login Screen
    '***

    '*** Stuff to track the overall user data (groups and users)
    Public groups As UserGroupData                                          ' Complete Overall User Level Group & User Access Data
    '***

    '*** Stuff to retrieve Server polling information needed for data that changes at rug-time
    'General stuff
    Public iServerNewConnectTimeout As Integer                              ' Keep The Server Socket Timing Out Until The Server Is Ready To Accept A New Connection
    Public iInfReqMsgSpacingCounter As Integer                              ' General Counter Used To Trigger Information Requests From The Server
    Public iServerPollSpacingCounter As Integer                             ' General Counter Used To Trigger "HELP_ME" Packets Only When Required (Reasons??)
    Public bSendDeviceIDTrackingRequest As Boolean                          ' Send New Requests For Device Status's
    Public iWaitForVerInfoTimer As Integer                                  ' Counter Used To Wait For Requested Info Only When Needed
    Public iWaitForDevIdInfoTimer As Integer                                ' Counter Used To Wait For Requested Info Only When Needed
    Public iWaitForSDStatusInfoTimer As Integer                             ' Counter Used To Wait For Requested Info Only When Needed
    Public bWaitingToSendServerPassword As Boolean                          ' Set TRUE If The Server Is Asking For A Password That Is Needing To Be Entered By The Subnet TP
    Public bWaitingForSDStatusInf As Boolean                                ' Set True While Waiting For Status On All Devices (After Server Connect)
    Public iGainFaderUpdateDelay As Integer
    Public iNoSignalLabelColor As Integer
    Public iNoSignalColorUpdateDelay As Integer
    Public lInfoReqBits1 As Long
    Public lInfoReqBits2 As Long
    Public lInfoReqBits3 As Long
    '***

    '*** Stuff to keep track of how many I/O channels we have to work with
    Public inchan() As InputChannelInfo                                     ' Array Holds Input Channel Information
    Public outchan() As OutputChannelInfo                                   ' Array Holds Output Channel Level Information
    Public optocfg() As IOConfigurationInfo                                 ' Array Holds Opto Channel Level Information
    Public relaycfg() As IOConfigurationInfo                                ' Array Holds Relay Channel Level Information
    '***

    '*** Stuff to store the switching matrix crosspoint level data (which signal path is selected)
    Public iActiveSrcIndex As Integer                                       ' The Current Active Source Selected For Editing By The User
    Public iActiveSourceUpdateCounter As Integer
    Public Idlist() As DisplayList                                          ' Array Holds Level Access And Labels On Selectable Tiles For Switching (Used On Input Panels)
    Public Odlist() As DisplayList                                          ' Array Holds Level Access On Selectable Tiles For Setting Levels and Doing Backup Assignments
    Public OPdlist() As DisplayList
    Public Rdlist() As DisplayList                                          ' Array Holds Level Access And Lables On Selectable Tiles For Changing Categories And Subcategories (Room Management)
    '***

    '*** Stuff needed to keep track of the configuration of all the available panels and buttons on panels
    Public bdata() As ButtonTemplate                                        ' Defines The Button Templates Once The User Has Briefly Initialized Them
    ''' <summary>
    ''' The start-up value 16383 matches none of the listed types, so it compares unequal to every
    ''' one of them until set.
    ''' </summary>
    Public iCurrentLabelSelectionType As Integer                            ' Current Type Of Labels Displayed; 1 = Input, 3 = Output, 16 = Ouput Preset, etc.
    Public iServicingPanelIndex As Integer                                  ' Tracks With Panel Index # Is Being Selected On A Popup (So We Don't Exit The Routine Because Its Already Selected When The User Clicks On A Button)
    '***

    ' Stuff to keep track of user defined aliphas
    Public saInptAlphas() As String                     ' Array Holding Raw Input Aliphas
    ''' <summary>
    ''' Each Alphas, Sort and SortR group is emptied together by GVARS_InitVars.
    ''' </summary>
    Public iaInptSort() As Integer                      ' Array Holding Sort Pointers
    Public iaInptSortR() As Integer                     ' Array Holding Reverse Sort Pointers
    Public saOutptAlphas() As String                    ' Array Holding Raw Output Alphas
    Public iaOutptSort() As Integer                     ' Array Holding Sort Pointers
    Public iaOutptSortR() As Integer                    ' Array Holding Reverse Sort Pointers
    Public saOptoAlphas() As String                     ' Array Holding Raw Opto Alphas
    Public iaOptoSort() As Integer                      ' Array Holding Sort Pointers
    Public iaOptoSortR() As Integer                     ' Array Holding Reverse Sort Pointers
    Public saRelayAlphas() As String                    ' Array Holding Raw Relay Alphas
    Public iaRelaySort() As Integer                     ' Array Holding Sort Pointers
    Public iaRelaySortR() As Integer                    ' Array Holding Reverse Sort Pointers
    Public saIdlistAlphas() As String                   ' Array Holding Identified Idlist Alphas Files
    Public iaIdlistSort() As Integer                    ' Array Holding Sort Pointers
    Public iaIdlistSortR() As Integer                   ' Array Holding Reverse Sort Pointers
    Public saOdlistAlphas() As String                   ' Array Holding Identified Odlist Alphas Files
    Public iaOdlistSort() As Integer                    ' Array Holding Sort Pointers
    Public iaOdlistSortR() As Integer                   ' Array Holding Reverse Sort Pointers
    Public saOPdlistAlphas() As String                   ' Array Holding Identified OPdlist Alphas Files
    Public iaOPdlistSort() As Integer                    ' Array Holding Sort Pointers
    Public iaOPdlistSortR() As Integer                   ' Array Holding Reverse Sort Pointers
    Public saRdlistAlphas() As String                   ' Array Holding Identified Rdlist Alphas Files
    Public iaRdlistSort() As Integer                    ' Array Holding Sort Pointers
    Public iaRdlistSortR() As Integer                   ' Array Holding Reverse Sort Pointers
    Public saUgroupAlphas() As String                   ' Array Holding Identified Ugroup Alphas Files
    Public iaUgroupSort() As Integer                    ' Array Holding Sort Pointers
    Public iaUgroupSortR() As Integer                   ' Array Holding Reverse Sort Pointers

    '*************************************************************************************************************************************************************

    Public Sub GVARS_InitVars()
        ' Purpose:      Initializes Global Variables Used By The Application on Start-Up
        ' Called By:    FileIO_ReadProgConfigFile()

        On Error GoTo ErrorHandler

        bGlobalPanelMoveActive = False
        bWaitingForServerPasswordOK = False
        bDisplaySetupDialog = False
        bWaitingToSendServerPassword = False
        bOptoMomentaryTimerInUse = False
        bWaitingForSDStatusInf = False
        ' pnlinfo is emptied further down, so index 1 has no element to read until panels are
        ' loaded.
        iPanelIndex = 1
        iCurrentLabelSelectionType = gcNOTDEFINED
        iServicingPanelIndex = gcNOTDEFINED
        iActiveSrcIndex = 0
        iActiveSourceUpdateCounter = 0
        iServerNewConnectTimeout = 0
        iInfReqMsgSpacingCounter = 0
        iServerPollSpacingCounter = 0
        iGainFaderUpdateDelay = 0
        iNoSignalLabelColor = 0
        iNoSignalColorUpdateDelay = 0
        lInfoReqBits1 = 0
        lInfoReqBits2 = 0
        lInfoReqBits3 = 0


        '*** Initialize the system information data structure
        sysinfo.sLocalPath = My.Application.Info.DirectoryPath
        sysinfo.iNumIns = 0
        sysinfo.iNumOuts = 0
        sysinfo.iNumOptos = 0
        sysinfo.iNumRelays = 0
        sysinfo.iServerConnectionStatus = 0
        sysinfo.iTempServerConnectionStatus = 0
        sysinfo.iServerStatusTimeout = 0
        sysinfo.iStatus = 0
        sysinfo.iState = 0
        ' An 8-digit hex literal is an Integer in VB, and with alpha FF it is negative. The colour
        ' menu stores ToArgb values in the same form.
        sysinfo.iWorkbenchColor = &HFF4682B4
        sysinfo.bUsingBackupServer = False
        sysinfo.bStartupRegCheck = True
        sysinfo.bRunInDemoMode = False
        sysinfo.bAllowManualBkServerSwap = False
        sysinfo.bAllowWorkbenchColorChange = False
        sysinfo.iLicenseKeyType = 16383
        ' sLocalPath must be assigned before this line. With a directory of C:\Panel the result is
        ' C:\Panel\MultiPanel.saspcx.
        sysinfo.strPanelCfgPathFile = sysinfo.sLocalPath & "\MultiPanel.saspcx"
        sysinfo.strPanelCfgFile = "MultiPanel.saspcx"
        ' The loopback address points the primary server at this machine until changed.
        sysinfo.sServerAdr = "127.0.0.1"
        sysinfo.sServerAdr_BK = ""
        ' The primary and backup servers start on the same port.
        sysinfo.iServerPort = gcDEFAULT_IPPORT
        sysinfo.iServerPort_BK = gcDEFAULT_IPPORT

        ' Both version blocks start with an empty string and 16383 in every number field.
        sysinfo.ver_mcu.sVerString = ""
        sysinfo.ver_mcu.iModuleType = gcNOTDEFINED
        sysinfo.ver_mcu.iVerNmbr_1 = gcNOTDEFINED
        sysinfo.ver_mcu.iVerNmbr_2 = gcNOTDEFINED
        sysinfo.ver_mcu.iVerNmbr_3 = gcNOTDEFINED
        sysinfo.ver_mcu.iVerNmbr_4 = gcNOTDEFINED

        sysinfo.ver_serv.sVerString = ""
        sysinfo.ver_serv.iModuleType = gcNOTDEFINED
        sysinfo.ver_serv.iVerNmbr_1 = gcNOTDEFINED
        sysinfo.ver_serv.iVerNmbr_2 = gcNOTDEFINED
        sysinfo.ver_serv.iVerNmbr_3 = gcNOTDEFINED
        sysinfo.ver_serv.iVerNmbr_4 = gcNOTDEFINED
        '***

        xmap.Init(gcMAXINCHANS, gcMAXOUTCHANS)                  ' Initialize/ReDimension xoint map dimensions
        ' ReDim to -1 gives zero-length arrays, not Nothing. Length is 0, UBound is -1, and a For
        ' 0 To UBound loop runs no times.
        ReDim bdata(-1)                                         ' Array Defines Button Information Such As Pixel Location (Used And Lined-Up By The User)
        ReDim pnlinfo(-1)                                       ' Array Defines The Array of Panel Information (one panel, multiple buttons)
        ReDim saInptAlphas(-1)
        ReDim iaInptSort(-1)
        ReDim iaInptSortR(-1)
        ReDim saOutptAlphas(-1)
        ReDim iaOutptSort(-1)
        ReDim iaOutptSortR(-1)
        ReDim saOptoAlphas(-1)
        ReDim iaOptoSort(-1)
        ReDim iaOptoSortR(-1)
        ReDim saRelayAlphas(-1)
        ReDim iaRelaySort(-1)
        ReDim iaRelaySortR(-1)
        ReDim saIdlistAlphas(-1)
        ReDim iaIdlistSort(-1)
        ReDim iaIdlistSortR(-1)
        ReDim saOdlistAlphas(-1)
        ReDim iaOdlistSort(-1)
        ReDim iaOdlistSortR(-1)
        ReDim saOPdlistAlphas(-1)
        ReDim iaOPdlistSort(-1)
        ReDim iaOPdlistSortR(-1)
        ReDim saRdlistAlphas(-1)
        ReDim iaRdlistSort(-1)
        ReDim iaRdlistSortR(-1)
        ReDim saUgroupAlphas(-1)
        ReDim iaUgroupSort(-1)
        ReDim iaUgroupSortR(-1)
        ReDim inchan(-1)
        ReDim outchan(-1)
        ReDim relaycfg(-1)
        ReDim optocfg(-1)
        ReDim Idlist(-1)
        ReDim Odlist(-1)
        ReDim OPdlist(-1)
        ReDim Rdlist(-1)
        ' Upper bound 8192 gives 8193 pre-allocated entries, 0 through 8192, unlike the lists
        ' above, which start empty.
        ReDim devid(gcMAXDEVICEIDS)
        iDeviceIDTrackCount = 0
        ' Counted in whole seconds per its declaration, so 10 means one packet every ten seconds
        ' while tracking.
        cDeviceIDRefreshRate = gcDEVICEID_REFRESHRATE

        ' The bound 27 must match the declaration of iaDeviceIDstoTrack; a larger bound throws
        ' IndexOutOfRangeException.
        For count As Integer = 0 To 27
            iaDeviceIDstoTrack(count) = gcNOTDEFINED
        Next count

        ' Keeps a normal run from falling into the handler.
        Exit Sub

' After an error, every assignment after the failing line is skipped, and the state it would have
' set keeps its previous values.
ErrorHandler:
        If Err.Number <> 0 Then
            Dim errstr As String = "Error # " & Str(Err.Number) & " was generated by " _
                               & Err.Source & vbCrLf & Err.Description
            RecordError("GVARS_InitVars", errstr, scERROR)
        End If

    End Sub

End Module
