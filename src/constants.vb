Module constants
'
' Header Record ---------------------------------------------------------
'
Public Const gcVERSION_STRING As String = "01-01-00-03 - 04/08/2021"
Public Const gcREQUIRE_LICENSE_KEY As Byte = 0
Public Const gcDISPLAY_CUSTOM_LICENSE_STRING As Byte = 1
Public Const gcCUSTOM_LICENSE_STRING As String = "Issued to Sample Studio Group"
'
Public Const gcYES As Byte = 1				' yes flag
Public Const gcNO As Byte = 0				' no flag
Public Const gcON As Byte = 1               'on flag (active high)
Public Const gcOFF As Byte = 0				' off flag (active low)
Public Const gcOK As Byte = 1       ' ok flag
Public Const gcFAIL As Byte = 0     ' something is not ok
Public Const gcCONNECT As Byte = 1			' connect
Public Const gcDISCONNECT As Byte = 0		' disconnect
Public Const gcCURRENTLY_NOTCONNECTED As Byte = 0
Public Const gcCURRENTLY_CONNECTED As Byte = 1
'
' tally update selections
'
Public Const gcTALLY_UPDATE_ALL As Byte = 0        ' all tally types need to be updated
Public Const gcTALLY_UPDATE_XPOINT As Byte = 1
Public Const gcTALLY_UPDATE_OPTO As Byte = 2
Public Const gcTALLY_UPDATE_RELAY As Byte = 3
Public Const gcTALLY_UPDATE_DEVIDSRCSEL As Byte = 4

''' <summary>
''' 16383 is shared by gcNODATA, gcNOSPEC_KEY, gcBT_INACTIVE and the maximum packet sizes, so a test
''' against one of these values also matches the others. It is above the 8192 channel, device, opto
''' and relay limits, so it never equals an index below those limits.
''' </summary>
Public Const gcNOTDEFINED = 16383                         'not defined
''' <summary>
''' Carries the same value as gcMSG_ALLCALL, the device id used when all panels should listen.
''' </summary>
Public Const gcALLCALL = 127                              'all call device id
Public Const gcNODATA As Integer = 16383                   'no data available for selected value
''' <summary>
''' -1 lies below any list index, so it cannot be confused with a real entry or with the 16383 value
''' sentinels.
''' </summary>
Public Const gcEMPTYLIST = -1                             'list is empty
Public Const gcSTATUS_WAKINGUP = 0                        'waking up state
Public Const gcSTATUS_RUNNING = 1                         'running state
Public Const gcSERVERSTATUS_NOTRESPONDING = 0
Public Const gcSERVERSTATUS_RESPONDING = 1
'alpha no signal colors
Public Const gcNOSIGALCOLOR_GREY = 0
Public Const gcNOSIGALCOLOR_RED = 1

'main screen
Public Const gcMAINFORM_DFLTWIDTH As Int16 = 906    ' default width of main form
''' <summary>
''' The default size of 906 by 704 is above the minimum of 450 by 250, so restoring the defaults
''' always satisfies the minimum.
''' </summary>
Public Const gcMAINFORM_DFLTHEIGHT As Int16 = 704    ' default height of the main form
Public Const gcDEFAULTCOLOR_WORKBENCH As Integer = -12156236   ' the default workbench color

'communications
Public Const gcDEFAULT_IPADR As String = "127.0.0.1"        ' default ip address
''' <summary>
''' Together with the loopback address above, the default connects to a server on the same machine.
''' </summary>
Public Const gcDEFAULT_IPPORT As Integer = 1250             ' default port number

'comms data

Public Const gcDEFAULT_USERGROUP As String = "Undefined"
Public Const gcDEFAULT_CLIENTNAME As String = "Undefined"   ' default client name

'
'************************************************************************
' filenames/file constants
'************************************************************************
'
Public Const gcMAINFORM_MINWIDTH As Int16 = 450          ' minimum width of the workbench form
Public Const gcMAINFORM_MINHEIGHT As Int16 = 250         ' minimum height of the workbench form
Public Const gcMAINFORM_MINTOP As Int16 = 10             ' minimum distance from the top
Public Const gcMAINFORM_MINLEFT As Int16 = 10            ' minimum distance from the left
Public Const gcDEFAULT_PNLCFGEXTN = "saspcx"
Public Const gcDEFAULT_CONFIGFILENAME As String = "MultiPanel.saspcx"
Public Const gcFILENAME_PRGCONFIG As String = "PrgConfig.xml"
Public Const gcFILENAME_ERRORLOG As String = "ErrorLog.txt"
Public Const gcFILENAME_SYSINFOLOG As String = "ActivityLog.txt"
Public Const gcFILENAME_NETKEYINI As String = "Netkey.ini"
Public Const gcFILETYPE_PNLCONFIG As String = "Panel Config"
Public Const gcFILETYPE_PRGCONFIG As String = "Program Config"
Public Const gcQUOTES As String = ControlChars.Quote                      ' the double quote character
Public Const gcOPTOMOM_TIME As Integer = 5                      ' 5 seconds
''' <summary>
''' 600 seconds is 10 minutes; gcINFREQPACE_RESET uses the same period.
''' </summary>
Public Const gcSERVERLOGIN_TIMEOUT As Integer = 600             ' seconds
Public Const gcACTIVESOURCEUPDATE_RESET As Integer = 15             ' seconds
Public Const gcINFREQPACE_RESET As Integer = 600             ' seconds
'
' multipanel ex defs
'

' login type
Public Const gcMULTIPANLEX_LOGINTYPE As Integer = 140

' login requirement
Public Const gcSERVER_LOGINREQ As Integer = 100

' escape char
Public Const gcESC As Char = ChrW(27)

'panel xpoint associations
Public Const gcPANEL_ASSOC_OUTPUT As Integer = 0          'outputs
Public Const gcPANEL_ASSOC_INPUT As Integer = 1          'inputs
Public Const gcPANEL_ASSOC_DEVID As Integer = 2          'device ids

'panel signal present statuses
Public Const gcPANEL_SIGNALPRESENT_NO As Integer = 0          ' no signal present
Public Const gcPANEL_SIGNALPRESENT_STD As Integer = 1          ' std signal present
Public Const gcPANEL_SIGNALPRESENT_FLASH As Integer = 2          ' flashing signal present

' model type for panel login
Public Const gcMTYPEMCU32E As Integer = 2020              ' mcu32e indetifier
Public Const gcMTYPERGRANDE As Integer = 6021              ' rgrande identifier

' field type for panel login
Public Const gcFTYPEUNIV21S As Integer = 1301              ' univ 21s field type
Public Const gcFTYPERGRANDE As Integer = 1351              ' rgrande identifier

Public Const gcOUR_KEY_ID As Long = 1933880818              ' our key id
'
' configuration software connection types
'
Public Const gcPROG_ID As Integer = 0
' Program Connection Type
Public Const gcLOCAL_KEY As Integer = 1
Public Const gcNETWORK_KEY As Integer = 100
Public Const gcNOSPEC_KEY As Integer = 16383
' lclkey file name for secure licensing
Public Const gcFILENAME_LCLKEY As String = "Lclkey.sif"
Public Const gcFILENAME_NETKEY As String = "Netkey.sif"

Public Const gcSLINK_MONO As Integer = 0
Public Const gcSLINK_STEREO As Integer = 1
Public Const gcSLINK_SELDPNDNT As Integer = 2
Public Const gcSLINK_MLRSUM As Integer = 3
Public Const gcTAKEGAINCOUNT As Integer = 4
'
' stage types
'
Public Const gcGSTAGE_INITIALINPTSENSIVITY = 0            'initial input gain
Public Const gcGSTAGE_INPTSENSIVITY = 1                   'input sensitivity
Public Const gcGSTAGE_MASTEROUTPTGAIN = 2                 'master output gain
Public Const gcGSTAGE_FINALOUTPTGAIN = 3                   'final output gain

Public Const gcGSTAGE_DSPSIMPLEGAINMIXLVL = 10                'dsp simple gain mixer
Public Const gcGSTAGE_DSPLOOPBACKMIXLVL = 12                  'dsp loopback mix level
Public Const gcGSTAGE_DSPMASTERMIXOUTPTLVL = 15               'dsp master mix output level

Public Const gcGSTAGE_CNSLFADER = 20                      'console fader control stage
Public Const gcGSTAGE_CNSLTRIM = 21                       'console trim control stage
Public Const gcGSTAGE_CNSLPAN = 22                        'console pan
Public Const gcGSTAGE_CNSLAUX = 23                        'console aux
Public Const gcGSTAGE_CNSLONOFF = 24                      'console on/off
Public Const gcGSTAGE_CNSLCOUGH = 25                      'console cough
Public Const gcGSTAGE_CNSLPREPOSTOPTIONBITS = 29

''' <summary>
''' Gain list indices run in reverse: index 0 is the loudest entry and index 126 the quietest,
''' giving 127 listable steps.
''' </summary>
Public Const gcMAXGAIN_INDEX = 0                  ' maximum listable gain index
Public Const gcMINGAIN_INDEX = 126                ' minimum listable gain index
''' <summary>
''' Unity is 1024 and the maximum is 1264, leaving 240 steps above unity; values outside 0 to 1264
''' are not supported.
''' </summary>
Public Const gcMAXGAIN = 1264                    ' maximum supported gain
Public Const gcMINGAIN = 0                                ' minimum supported gain
Public Const gcUNITYGAIN = 1024                           ' unity gain
Public Const gcGAIN_DFLTFADERATE = 1                   ' default gain fader rate is 1 tick per second
Public Const gcGAIN_RESETUPDATEDELAY = 10                      ' time in seconds to delay before attempting to reset device id
Public Const gcDEVICEID_REFRESHRATE = 10                    ' time in seconds that device id display is delayed
'
' panel types
'
Public Const gcPNLTYPE_STDSOCALPHASEL = 0         ' standard alpha button panel
Public Const gcPNLTYPE_STDXYALPHASEL = 10         ' standard xy alph select panel
Public Const gcPNLTYPE_STDOPTRELASSOC As Integer = 50        ' standard relay/optoassociation panel
Public Const gcPNLTYPE_STDBUTTON = 100            ' standard button panel
Public Const gcPNLTYPE_BUTTONONLY = 110           ' button only panel
Public Const gcPNLTYPE_VERTBUTTON = 120           ' vertical button only panel
''' <summary>
''' Eight buttons is within gcMAXBUTTONS (16); this count must not exceed that maximum.
''' </summary>
Public Const gcSTDBUTTONPNL_BTNCOUNT As Integer = 8         ' the number of buttons for the standard button panel

'panel select control types
'
Public Const gcPNLSELCTL_STDSOCALPHASEL = 0           'std alpha source select control
''' <summary>
''' Control types are numbered 0 to 5, unlike the panel types (0, 10, 50, 100, 110, 120), so a panel
''' type value cannot be used as a control type without mapping.
''' </summary>
Public Const gcPNLSELCTL_STDXYALPHASEL = 1            'std scrollbar alpha control
Public Const gcPNLSELCTL_STDBUTTON = 2                'std button control
Public Const gcPNLSELCTL_BUTTONONLY = 3               'button only panel control
Public Const gcPNLSELCTL_VERTBUTTON = 4               'vertical only button control
Public Const gcPNLSELCTL_RELOPTALPHASEL = 5           ' relay/optoassoc panel control

'
'   general buffers and packet size data
'
Public Const gcTXBUF_SIZE As Long = 100000                          ' transmit buffer size
''' <summary>
''' The receive buffer holds about 30 maximum size reads (500000 / 16383), and the transmit buffer
''' about 6 maximum size writes (100000 / 16383). The read and write sizes must not exceed these
''' buffer sizes.
''' </summary>
Public Const gcRXBUF_SIZE As Long = 500000                 ' receive buffer size
Public Const gcDECODEBUF_SIZE As Long = 200000            ' input message decode buffer max size
Public Const gcMAXPACKETREAD_SIZE As Integer = 16383       ' maximimum read size in bytes
Public Const gcMAXPACKETWRITE_SIZE As Integer = 16383       ' maximimum write size in bytes

'
'   the max number of devices defined in the system
'
Public Const gcSYSTEMLABEL_SIZE As Byte = 8               'max system label size
Public Const gcUSERGROUPLABEL_SIZE As Byte = 16           'max user group name label size
Public Const gcBTNTEMPLATELABEL_MAXSIZE As Byte = 32      ' max size of a button temlate label
Public Const gcMAXPANELS As Integer = 28           ' max number of panels that can be indexed
Public Const gcMAXINCHANS As Integer = 8192         ' the max number of input channels that can be indexed
Public Const gcMAXOUTCHANS As Integer = 8192        ' the max number of output channels that can be indexed
Public Const gcMAXDEVICEIDS As Integer = 8192      ' max number  device ids
Public Const gcMAXOPTOS As Integer = 8192           ' max number of opt0 closures
Public Const gcMAXRELAYS As Integer = 8192          ' max number of relays
Public Const gcMAXSUMMED As Integer = 64            ' max number of summed signals
''' <summary>
''' Two levels, matching the high and low priority pairs in the take and summing codes.
''' </summary>
Public Const gcMAXPLVLS As Byte = 2                      ' max number of priority levels = 2
Public Const gcMAXUSERGROUPS As Integer = 1024     ' maximum user groups pre-defined
Public Const gcMAXDLISTS As Integer = 1024          'max number of button display lists
'
Public Const gcMAXBTNTEMPLATES As Integer = 1024          'max number of btn templates
Public Const gcMAXBUTTONS As Integer = 16               'the max number of buttons in the button groups
Public Const gcMAXBUTTONS_ONLY As Integer = 32          'stdmsg buttons
Public Const gcMAXBUTTONS_VERT As Integer = 16          'vert button only panel

Public Const gcMAXASSOC_CHANS As Integer = 16           'max chans whose status can be displayed in a button group
Public Const gcMAXLOGFILESIZE As Integer = 5000           'maximum log file size
'
' take type action definitions
'
Public Const gcHP_TAKE_ON As Int32 = 1029              ' high priority take on type
''' <summary>
''' The take codes follow fixed offsets. Each high priority code is its low priority code plus 1
''' (1029 = 1028 + 1). Each "on" code is its "off" code plus 4 (1028 = 1024 + 4). The with-gain
''' codes add 512 to the "on" code (1540 = 1028 + 512).
''' </summary>
Public Const gcHP_TAKE_OFF As Int32 = 1025             ' high priority take off type
Public Const gcLP_TAKE_ON As Int32 = 1028              ' low priority take on
Public Const gcLP_TAKE_OFF As Int32 = 1024             ' low priority take off
Public Const gcHP_TAKE_ON_WG As Int32 = 1541            ' high priority take with gain
Public Const gcLP_TAKE_ON_WG As Int32 = 1540           ' low priority take to preset gain

''' <summary>
''' The extended take codes are the plain take codes plus 2048, with the same priority, on/off and
''' gain offsets; for example 3077 = 1029 + 2048.
''' </summary>
Public Const gcHP_EX_TAKE_ON As Int32 = 3077              ' high priority take on type
Public Const gcHP_EX_TAKE_OFF As Int32 = 3073             ' high priority take off type
Public Const gcLP_EX_TAKE_ON As Int32 = 3076              ' low priority take on
Public Const gcLP_EX_TAKE_OFF As Int32 = 3072             ' low priority take off
Public Const gcHP_EX_TAKE_ON_WG As Int32 = 3589            ' high priority take with gain
Public Const gcLP_EX_TAKE_ON_WG As Int32 = 3588           ' low priority take to preset gain

''' <summary>
''' Summing codes are the matching take codes plus 32 (1061 = 1029 + 32), with the same priority,
''' on/off and gain offsets. The device id connect code is the low priority summed "on" code plus
''' 1024 (2084 = 1060 + 1024).
''' </summary>
Public Const gcHP_SUM_ON As Integer = 1061             ' high priority summed source
Public Const gcHP_SUM_OFF As Integer = 1057              ' high priority unsummed
Public Const gcLP_SUM_ON As Integer = 1060                      ' low priority summed
Public Const gcLP_SUM_OFF As Integer = 1056              ' low priority unsummed
Public Const gcHP_SUM_ON_WG As Integer = 1573             ' high priority summed to preset gain
Public Const gcLP_SUM_ON_WG As Integer = 1572             ' low priority summed to preset gain
Public Const gcLP_SUM_ON_DI As Integer = 2084             ' low priority summed on device id connect

''' <summary>
''' Extended summing codes add 2048 to the plain summing codes, for example 3109 = 1061 + 2048 and
''' 3621 = 1573 + 2048.
''' </summary>
Public Const gcHP_EX_SUM_ON As Integer = 3109             ' high priority summed source
Public Const gcHP_EX_SUM_OFF As Integer = 3105              ' high priority unsummed
Public Const gcLP_EX_SUM_ON As Integer = 3108                      ' low priority summed
Public Const gcLP_EX_SUM_OFF As Integer = 3104             ' low priority unsummed
Public Const gcHP_EX_SUM_ON_WG As Integer = 3621            ' high priority summed to preset gain
Public Const gcLP_EX_SUM_ON_WG As Integer = 3620             ' low priority summed to preset gain

''' <summary>
''' Relay and opto codes keep the "on = off + 4" offset (68 = 64 + 4, 100 = 96 + 4); the momentary
''' relay code adds 8 instead (72 = 64 + 8).
''' </summary>
Public Const gcLP_RELAY_ON As Integer = 68              ' low priority relay on
Public Const gcLP_RELAY_OFF As Integer = 64              ' low priority relay off
Public Const gcLP_RELAY_MOM As Integer = 72              ' low priority relay mom
Public Const gcLP_OPTO_ON As Integer = 100              ' low priority opto on
Public Const gcLP_OPTO_OFF As Integer = 96             ' low priority opto off

'buttonpanelbutton crosspoint types
'
Public Const gcXFADE_CICO As Integer = 0                  ' cico
Public Const gcXFADE_FICO As Integer = 1                  ' fico
Public Const gcXFADE_CIFO As Integer = 2                  ' cifo
Public Const gcXFADE_FIFO As Integer = 3                  ' fifo
Public Const gcXFADE_XFADE As Integer = 4                  ' or of xfade (non standard, used to specify an action to be done with these types)
'
' action state constants
'
' takereplace
'
Public Const gcTAKEREPLACE = 0                   'takereplace
Public Const gcSOURCESUM = 1                       'source summed
Public Const gcRELAYCTL = 2                       'relay control
Public Const gcOPTOCHANGE = 3                     'opto change
'
'   relay channel status constant
'
Public Const gcCHANNELON = 64                                    ' ccsi on
Public Const gcCHANNELOFF = 0                                    ' ccsi off
'
'   button status constants
'
Public Const gcBUTTON_ON As Byte = 0
''' <summary>
''' Button statuses come in pairs where "off" is "on" plus 1, so on states are even and off states
''' odd. This is the reverse of gcON and gcOFF, where on is 1, so the two sets must not be mixed.
''' </summary>
Public Const gcBUTTON_OFF As Byte = 1
Public Const gcBUTTON_ON_IN As Byte = 2
Public Const gcBUTTON_OFF_IN As Byte = 3
Public Const gcBUTTON_ON_OUT As Byte = 4
Public Const gcBUTTON_OFF_OUT As Byte = 5
Public Const gcBUTTON_ON_INOUT As Byte = 6
Public Const gcBUTTON_OFF_INOUT As Byte = 7
Public Const gcBUTTON_ON_DEVID As Byte = 8
Public Const gcBUTTON_OFF_DEVID As Byte = 9
Public Const gcBUTTON_ON_OPTO As Byte = 10                         ' whether btn selects another opto
Public Const gcBUTTON_OFF_OPTO As Byte = 11
Public Const gcBUTTON_ON_OPTORELAY As Byte = 12            ' what to control depends on the associated devicetype
Public Const gcBUTTON_OFF_OPTORELAY As Byte = 13
Public Const gcBUTTON_ON_OPTOOPTO As Byte = 14            ' what to control depends on the associated devicetype
Public Const gcBUTTON_OFF_OPTOOPTO As Byte = 15
Public Const gcBUTTON_ON_RELAY As Byte = 16
Public Const gcBUTTON_OFF_RELAY As Byte = 17
Public Const gcBUTTON_ON_RELAYOPTO As Byte = 18
Public Const gcBUTTON_OFF_RELAYOPTO As Byte = 19
Public Const gcBUTTON_ON_RELAYRELAY As Byte = 20
Public Const gcBUTTON_OFF_RELAYRELAY As Byte = 21

'
' button template types
'
Public Const gcBT_SRCSEL = 0                          ' i/o source
Public Const gcBT_PSRCSEL = 1                         ' i/o source priority
Public Const gcBT_MON_SRCSEL = 10                ' monitor source selsect type
Public Const gcBT_MON_DSPLBSRCSEL = 11                ' monitor sourceselect with dsp loopback
Public Const gcBT_TM_SRCSEL = 20                      ' talent mon select
Public Const gcBT_TM_DSPLBSRCSEL = 21                 ' talentmon with dsp loopback
Public Const gcBT_CCM_SRCSEL = 30                     ' client connect mon select type
Public Const gcBT_CCM_DSPLBSRCSEL = 31                ' client connect mon with dsp loopback
Public Const gcBT_LISTEN = 40                    ' feature set audio source listen select type
Public Const gcBT_PLISTEN = 41                   ' pre listen
Public Const gcBT_EXTRN_SRCSEL = 50                   ' external source select
Public Const gcBT_BUSSEL = 100                        ' dsp bus select
Public Const gcBT_PRGBUS = 101                        ' program
Public Const gcBT_SENDBUS = 102                       ' send
Public Const gcBT_AUDBUS = 103                        ' audition
Public Const gcBT_RECBUS = 104                        ' record
Public Const gcBT_CCM_METRBSEL = 110                  ' client connect metro select
Public Const gcBT_CRMM_SPKR = 120                     ' control room monitor speaker
Public Const gcBT_CRMM_HDPHN = 121                    ' control room monitor heedphones
Public Const gcBT_ICM_CALL = 150                      ' intercom call button
Public Const gcBT_ICM_DIALUP = 151                    ' intercom dial up button
Public Const gcBT_ICM_TALKLSTN = 152                  ' intercom talk listen button
Public Const gcBT_ICM_CALLANSWR = 153                 ' intercom call answer button
Public Const gcBT_SNAP_MFDSAVE = 400                  ' call id config for pnl cfg save
Public Const gcBT_SNAP_QSAVE = 401                    ' call id config for daisy chain quick recall
Public Const gcBT_SNAP_MFDREST = 410                  ' restore id needed for snapshot import dialog
Public Const gcBT_SNAP_QREST = 411                    ' restore id needed for snapshot import dialog
Public Const gcBT_TM_ON = 500                         ' talent mon on/off
Public Const gcBT_TM_OFF = 501                        ' talent mon on/off
Public Const gcBT_COUGH = 505                         ' cough/talkover
Public Const gcBT_IFB = 510                           ' signal to IFB
Public Const gcBT_TKBK = 511                          ' signal sent to tkbk
Public Const gcBT_CUE = 520                           ' signal sent to cue
Public Const gcBT_SOLO = 521                          ' signal sent to std solo path
Public Const gcBT_HPCUE = 530                         ' signal sent to headphone cue
Public Const gcBT_MUTE = 540                          ' signal was muted in earlier processing stage
Public Const gcBT_TMR_RST = 600                       ' reset the timer
Public Const gcBT_TMR_STRT = 601                      ' start timer
Public Const gcBT_TMR_RUN = 602                       ' running
Public Const gcBT_TMR_STOP = 603                      ' stopped
Public Const gcBT_TMR_AUTO = 604                      ' timer running aut0matically due to source use
Public Const gcBT_SALVO = 700                         ' salvo
Public Const gcBT_OUTSET = 800                        ' outset
Public Const gcBT_OUTSET_LSTN = 810                   ' outset listen
Public Const gcBT_EXTRN_CMND = 900                    ' external data
Public Const gcBT_REL_TGL = 1000                      ' relay control
''' <summary>
''' The relay, relay/opto, opto and opto mixed families share one offset pattern: the toggle is the
''' base, the ff button is base + 1 and the momentary button is base + 2 (1000, 1001, 1002).
''' </summary>
Public Const gcBT_REL_FBTN = 1001                     ' relay control ff button
Public Const gcBT_REL_MOM = 1002                      ' relay control mom button
Public Const gcBT_RELOPT_TGL = 1010                    ' relay opt control button
Public Const gcBT_RELOPT_FBTN = 1011                   ' relay opt control ff button
Public Const gcBT_RELOPT_MOM = 1012                   ' relay opt control mom button
Public Const gcBT_RCM_RELOPT = 1050                    ' relay arrow btn for grouped relay or opt list assoc
Public Const gcBT_RCM_RELOPM = 1051                   ' relay arroa btn for grouped relay or opt list assoc
' optoclosure types
Public Const gcBT_OPTO_TGL = 1100                      ' opto closure
Public Const gcBT_OPTO_FBTN = 1101                    ' opto closure  ff or mom button
Public Const gcBT_OPTO_MOM = 1102
' optocloser to xoptoclosure type
Public Const gcBT_OPTOPTO_TGL = 1105                  ' optoopto closure
Public Const gcBT_OPTOPTO_FBTN = 1106                 ' optoopto closure  ff button
Public Const gcBT_OPTOPTO_MOM = 1107
' optoclosure to relay types
Public Const gcBT_OPTOREL_TGL = 1110                 ' optorelay closure
Public Const gcBT_OPTOREL_FBTN = 1111                ' optorelay closure ff button
Public Const gcBT_OPTOREL_MOM = 1112                ' optorelay closure mom button
Public Const gcBT_GROUP = 16000                       ' this button makes another button visualy associated
''' <summary>
''' Equal to gcNOTDEFINED (16383), so the two cannot be told apart by value.
''' </summary>
Public Const gcBT_INACTIVE = 16383                    ' the button is not active, no action as responded to
'
' update structure message specifiers
'
Public Const gcSPBUTTONS As Byte = 2
''' <summary>
''' Each display list specifier is the matching alpha specifier plus 1: 11 = 10 + 1 for inputs, then
''' 21, 31 and 41 for outputs, optos and relays. All these specifiers share one Byte range, so a new
''' one must not reuse an existing value.
''' </summary>
Public Const gcSPINDLISTS As Byte = 11
Public Const gcSPOUTDLISTS As Byte = 21
Public Const gcSPOPTODLISTS As Byte = 31
Public Const gcSPRELAYDLISTS As Byte = 41
Public Const gcSPTEMPLATES As Byte = 82
Public Const gcALPHAS_USERGROUPS As Byte = 83
Public Const gcALPHAS_INPT As Byte = 10
Public Const gcALPHAS_OUTPT As Byte = 20
Public Const gcALPHAS_OPTO As Byte = 30
Public Const gcALPHAS_RELAY As Byte = 40
'
' remote device password action states
'
Public Const gcPASSWORD_SPECIFY As Byte = 10
Public Const gcPASSWORD_REJECTED As Byte = 20
Public Const gcPASSWORD_ACCEPTED As Byte = 21
'
' multipanelex defs
'
' device code types

Public Const gcDEVICEID_ALL As Byte = 0                          ' all device types
Public Const gcDEVICEID_SOURCESELECT As Byte = 1              ' devices attached to input devices
Public Const gcDEVICEID_GAINS As Byte = 2                        ' the gain devices connected to other devices
Public Const gcDEVICEID_TALLYLIST_ADMIN As Byte = 3              ' the tally list administrator
Public Const gcDEVICEID_TALLYLIST As Byte = 10                 ' tally list type
'
' opcode definitions
'
Public Const gcMSG_TAKE As Byte = 254                         ' take message
Public Const gcMSG_BTNTEMPLATE As Byte = 253       ' button template message
Public Const gcMSG_ALPHA As Byte = 252                      ' alpha message
Public Const gcMSG_SLINKS As Byte = 250                          ' audio source linking type
Public Const gcMSG_IOCONFIG As Byte = 249                   ' input output device config message
Public Const gcMSG_IOTALLY As Byte = 247                     ' tally are to be expanded to fits indexing scheme
Public Const gcMSG_XMAP As Byte = 246                            ' cross mapping
''' <summary>
''' These four message codes are declared Integer while the other opcodes are Byte. All of them are
''' below 256, so narrowing them into a Byte field keeps the value.
''' </summary>
Public Const gcMSG_POLL As Integer = 245                        ' poll request/response
Public Const gcMSG_ACK As Integer = 244                         ' ack positive acknowledgement
Public Const gcMSG_NACK As Integer = 243                        ' nack negative acknowledgement
Public Const gcMSG_INFREQ As Byte = 242                        ' infreq info request
Public Const gcMSG_GAIN As Byte = 227                        ' gain message
Public Const gcMSG_VERSIONINF As Byte = 229                     ' version info request
Public Const gcMSG_ADVGAIN As Byte = 224                  ' advanced gain packet type
Public Const gcMSG_DLIST As Byte = 223                       ' deviceid list
Public Const gcMSG_DEVIDINF As Byte = 217                ' device id inf request/
Public Const gcMSG_XPTMOD As Byte = 211                     ' crosspoint modify message
Public Const gcMSG_ADVINFREQ As Byte = 205              ' advanced info request message
Public Const gcMSG_SILENCEDET As Byte = 203                         ' silence detection message
Public Const gcMSG_UGROUPSDATA As Byte = 204            'user groups data
'
' multipanel specialized op codes
'
Public Const gcMSG_DEMOCMND As Byte = 130                     ' demo command
''' <summary>
''' The multipanel opcodes 128 to 130 sit between gcMSG_ALLCALL (127) and the standard opcodes (203
''' and up), so none of them collides with those values.
''' </summary>
Public Const gcMSG_LOGIN As Byte = 129                              ' login request/reply
Public Const gcMSG_PASSWORD As Byte = 128                    ' password
'
' message specifiers
'
Public Const gcMSG_EOM As Integer = 255                         ' specifies that all subcommands until the end mark are to be acted on
Public Const gcMSG_ALLCALL As Byte = 127                  ' assigned to the message structure device id when all panels should listen
'
' demo message types (request and response)
'
Public Const gcDEMOMSGTYPE_XPOINT As Integer = 100        ' crosspoint demo type
Public Const gcDEMOMSGTYPE_STDGAIN As Integer = 200        ' standard gain demo type
Public Const gcDEMOMSGTYPE_ADVGAIN As Integer = 250        ' advanced gain demo type
Public Const gcDEMOMSGTYPE_OPTRELCFG As Integer = 300        ' opto/relay config demo type
Public Const gcDEMOMSGTYPE_DEVIDSRCSEL As Integer = 500        ' device id source select demo type
'
' log message types, passed as the cDispMsgBox of RecordError and RecordSysLogItem (1 shows a MsgBox)
'
Public Enum eLogMessageType As Byte
    scINFO = 0                                                   ' only logged
    scERROR = 1                                                  ' logged after a MsgBox
End Enum
Public Const scERROR As Byte = eLogMessageType.scERROR
End Module
