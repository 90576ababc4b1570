Option Strict On
Option Explicit On

''' <summary>
''' Every command built here has the same frame: a command byte of 128 or more, payload bytes that
''' are always masked to 0-127, a checksum byte, then 255. The checksum is the payload sum modulo
''' 128. The command byte and the closing 255 are not in the sum. Because the payload and checksum
''' stay below 128, only the command byte and the 255 have the top bit set. Each loader returns
''' False and queues nothing when the socket is not connected.
''' </summary>
Module MsgTx

    ''' <summary>
    ''' Does its work on every fifth call only. It first judges the reply to the previous poll byte,
    ''' then sends a new one. A rise to connected is taken at once. A fall to disconnected is only
    ''' accepted after a countdown, and only then is the user offered the other server.
    ''' </summary>
    Public Sub MsgTx_ServicePoll_ResponseStatus()

        ' Only check to see if the GARRETRA Server is still online periodically.  
        ' Do this every 20 seconds by advancing the counter every time regular user display is advanced 
        ' once every 4 seconds

        Dim BytesWritten As Integer
        Dim chPollMsg(0 To 1) As Byte

        On Error GoTo err_MsgTx_ServicePoll_ResponseStatus

        ' If 20 seconds has gone by...

        iServerPollSpacingCounter = iServerPollSpacingCounter + 1

        ' Reset the counter and check for GARRETRA server still online
        If (iServerPollSpacingCounter >= 5) Then

            iServerPollSpacingCounter = 0

            ' Only worry about polling if the socket is connected
            If (Not Socket.sockClient.IsConnected) Then
                ' All three values are cleared, so a later reconnect starts with no countdown
                ' running. No poll byte is sent while disconnected.
                sysinfo.iServerConnectionStatus = 0
                sysinfo.iTempServerConnectionStatus = 0
                sysinfo.iServerStatusTimeout = 0
                Exit Sub
            End If

            ' Check to see if a server status charge has been recorded from the latest status byte
            If (sysinfo.iTempServerConnectionStatus <> sysinfo.iServerConnectionStatus) Then

                ' Temp is cleared to 0 each time a poll byte is written. It can only read 1 here
                ' if it was set again between checks, and that is accepted immediately.
                If (sysinfo.iTempServerConnectionStatus = 1) Then

                    ' The TEMP status is connected.
                    ' This circumvents the timeout
                    sysinfo.iServerConnectionStatus = sysinfo.iTempServerConnectionStatus

                    If (sysinfo.bUsingBackupServer = True) Then
                        RecordSysLogItem("MsgTx_ServicePoll_ResponseStatus", "Server Status Change (Connected - Backup)", eLogMessageType.scINFO)
                    Else
                        RecordSysLogItem("MsgTx_ServicePoll_ResponseStatus", "Server Status Change (Connected - Primary)", eLogMessageType.scINFO)
                    End If
                Else

                    ' The new TEMP is NOT connected, check for timeout
                    If (sysinfo.iServerStatusTimeout = 0) Then

                        ' This triggers a reset of the timeout counter
                        sysinfo.iServerStatusTimeout = 120

                    Else
                        ' The first mismatched check sets 120, and each later mismatched check
                        ' counts down. The status is committed on the 121st mismatched check in a
                        ' row, which is 605 calls. Any check where the two statuses match clears
                        ' the countdown.
                        sysinfo.iServerStatusTimeout = sysinfo.iServerStatusTimeout - 1
                        If (sysinfo.iServerStatusTimeout = 0) Then
                            sysinfo.iServerConnectionStatus = sysinfo.iTempServerConnectionStatus

                            If (sysinfo.bUsingBackupServer = True) Then
                                RecordSysLogItem("MsgTx_ServicePoll_ResponseStatus", "Server Status Change (Disconnected - Backup)", eLogMessageType.scINFO)
                            Else
                                RecordSysLogItem("MsgTx_ServicePoll_ResponseStatus", "Server Status Change (Disconnected - Primary)", eLogMessageType.scINFO)
                            End If

                            ' THESE commands are simply to verify that if the User wants to switch, that the switch is valid
                            ' A switch is only valid of the IP address entered is a valid value, so check it.
                            Dim TempServerAdr As String
                            ' Picks the address of the server that is not currently in use: the
                            ' primary when on the backup, the backup when on the primary.
                            TempServerAdr = sysinfo.sServerAdr
                            If (sysinfo.bUsingBackupServer = False) Then
                                TempServerAdr = sysinfo.sServerAdr_BK
                            End If
                            ' When the other address fails the check, no prompt is shown. The
                            ' disconnected status is still committed and logged above.
                            If CheckIPstringValid(TempServerAdr) Then

                                Dim response As Integer
                                ' Defaults to No, so nothing is switched unless the user answers
                                ' Yes.
                                response = MsgBoxResult.No

                                If (sysinfo.bUsingBackupServer = True) Then
                                    Dim strServerMsg As String
                                    strServerMsg = "Backup GARRETRA server unresponsive. Attempt connection to primary GARRETRA Server?" & vbCrLf & vbCrLf
                                    strServerMsg = strServerMsg & "Server may be temporarily busy. If this the first time this message has been displayed," & vbCrLf
                                    strServerMsg = strServerMsg & "selecting 'No' and waiting for this message to be repeated may be appropriate."
                                    ' MsgBox is modal and blocks this call until it is answered.
                                    ' No poll byte is sent while the box is open.
                                    response = MsgBox(strServerMsg, MsgBoxStyle.YesNo)
                                ElseIf (sysinfo.bUsingBackupServer = False) Then
                                    Dim strServerMsg As String
                                    strServerMsg = "Primary GARRETRA server unresponsive. Attempt connection to backup GARRETRA Server?" & vbCrLf & vbCrLf
                                    strServerMsg = strServerMsg & "Server may be temporarily busy. If this the first time this message has been displayed," & vbCrLf
                                    strServerMsg = strServerMsg & "selecting 'No' and waiting for this message to be repeated may be appropriate."
                                    response = MsgBox(strServerMsg, MsgBoxStyle.YesNo)
                                End If

                                If (response = MsgBoxResult.Yes) Then

                                    If (sysinfo.bUsingBackupServer = True) Then
                                        sysinfo.bUsingBackupServer = False
                                        RecordSysLogItem("MsgTx_ServicePoll_ResponseStatus", "User swap to primary GARRETRA Server", eLogMessageType.scINFO)
                                    Else
                                        sysinfo.bUsingBackupServer = True
                                        RecordSysLogItem("MsgTx_ServicePoll_ResponseStatus", "User swap to backup GARRETRA Server", eLogMessageType.scINFO)
                                    End If

                                    ' bUsingBackupServer is already changed when the disconnect is
                                    ' requested.
                                    Socket_Disconnect(True)

                                End If
                            End If
                        End If
                    End If
                End If
            Else

                ' The status is unchanged, clear the timeout
                sysinfo.iServerStatusTimeout = 0

            End If


            ' Tested again because Socket_Disconnect above may have closed the socket during this
            ' same call.
            If (Socket.sockClient.IsConnected) Then       ' send the poll byte
                ' The poll is a single byte, 245, written straight to the socket and not through
                ' baTxBuffer. It has no checksum and no closing 255. Only element 0 of the array
                ' is sent.
                chPollMsg(0) = gcMSG_POLL

                BytesWritten = Socket.sockClient.Write(chPollMsg, 1)

                ' If the return is "-1" then error has occured
                If (BytesWritten = -1) Then
                    RecordError("MsgTx_ServicePoll_ResponseStatus", "A Load Poll Byte Error Occured", scERROR)
                Else
                    ' "Temp" connection status is where we store updated information that is used with a "set" delay to
                    ' smooth out the server status indicator.
                    sysinfo.iTempServerConnectionStatus = 0
                End If
            End If
        End If
        Exit Sub

err_MsgTx_ServicePoll_ResponseStatus:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_ServicePoll_ResponseStatus", ERRTEXT, scERROR)
        End If
    End Sub

    ''' <summary>
    ''' Layout: 254, options, input, output (14-bit each), then gain if option bit 512 is set, then
    ''' a 24-byte block if bit 2048 is set, then checksum and 255. With both bits set, a live
    ''' message is 35 bytes. In demo mode, 130 plus a 14-bit value replaces 254, giving 37 bytes.
    ''' </summary>
    Public Function MsgTx_LoadXpointCmnd(ByRef inf As XpointInformation) As Boolean
        On Error GoTo err_MsgTx_LoadXpointCmnd
        Dim cCheckSum As Integer

        ' Before sending the message, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        ' XPOINT COMMAND
        cCheckSum = 0

        ' Check for demo mode, replace the Command Byte if needed
        If sysinfo.bRunInDemoMode = True Then
            ' In demo mode the command byte 130 is sent in place of the real one. It is followed
            ' by a 14-bit value that does count in the checksum, and then the normal body.
            If MsgTx_TxStoreByte(gcMSG_DEMOCMND) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
            If MsgTx_TxStore14bInt(gcDEMOMSGTYPE_XPOINT, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        Else
            If MsgTx_TxStoreByte(gcMSG_TAKE) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        End If
        If MsgTx_TxStore14bInt(inf.iOptions, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        If MsgTx_TxStore14bInt(inf.iInpt, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        If MsgTx_TxStore14bInt(inf.iOutpt, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        If (inf.iOptions And 512) <> 0 Then
            If MsgTx_TxStore14bInt(inf.iGain, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        End If
        ' The block is: device ID, two 16383 values, three 127 bytes, a fixed 4, the source and
        ' destination option bytes, the 28-bit channel config, then trim, fader, aux and pan. That
        ' totals 2+4+3+1+1+1+4+8 = 24 bytes. 16383 is all 14 bits set and goes out as 127, 127.
        If (inf.iOptions And 2048) <> 0 Then
            If MsgTx_TxStore14bInt(inf.iDeviceID, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 14 bit

            ' Firewire settings, not used in POC
            If MsgTx_TxStore14bInt(gcNOTDEFINED, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 14 bit
            If MsgTx_TxStore14bInt(gcNOTDEFINED, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 14 bit

            If MsgTx_TxStoreBytewithCSum(127, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 7 bit
            If MsgTx_TxStoreBytewithCSum(127, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 7 bit
            If MsgTx_TxStoreBytewithCSum(127, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 7 bit

            ' send the audio dest and option byte settings
            If MsgTx_TxStoreBytewithCSum(4, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 7 bit

            ' send the audio source option byte setting
            If MsgTx_TxStoreBytewithCSum(inf.bSourceOptions, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 7 bit

            ' send the audio dest note option byte setting
            If MsgTx_TxStoreBytewithCSum(inf.bDestinationOptions, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 7 bit

            ' send the channel config data
            If MsgTx_TxStore28bInt(inf.lChannelConfig, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr ' 28 bit

            ' send the rest of the settings
            If MsgTx_TxStore14bInt(inf.iTrim, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr  ' 14 bit
            If MsgTx_TxStore14bInt(inf.iFader, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr  ' 14 bit
            If MsgTx_TxStore14bInt(inf.iAux, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr  ' 14 bit
            If MsgTx_TxStore14bInt(inf.iPan, cCheckSum) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr  ' 14 bit
        End If

        cCheckSum = cCheckSum And 127
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadXpointCmnd_reportTxErr

        ' the xpoint command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadXpointCmnd", "A Load Error Occured", scERROR)
            Return False
        End If
        ' Input and output are logged one-based: iInpt 0 shows as In[0001]. This log line is only
        ' written after MsgTx_StartTx succeeds.
        RecordSysLogItem("MsgTx_LoadXpointCmnd", "Xpoint Cmnd Issued - In[" & String.Format("{0:D4}", inf.iInpt + 1) & "], Out[" & String.Format("{0:D4}", inf.iOutpt + 1) & "], Options[0x" & String.Format("{0:X4}", inf.iOptions) & "]", eLogMessageType.scINFO)


        Return (True)

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadXpointCmnd_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadXpointCmnd", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadXpointCmnd = False
        Exit Function

err_MsgTx_LoadXpointCmnd:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadXpointCmnd", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Live layout: 211, 1, 1 0, 5, DevID (2 bytes), Source (2 bytes), 0, checksum, 255.
    ''' </summary>
    Public Function MsgTx_LoadDevIDSrcSelCmnd(ByVal iDevID As Integer, ByVal iSource As Integer) As Boolean
        On Error GoTo err_MsgTx_LoadDevIDSrcSelCmnd
        Dim cCheckSum As Integer

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        cCheckSum = 0

        ' Check for demo mode, replace the Command Byte if needed
        If sysinfo.bRunInDemoMode = True Then
            If MsgTx_TxStoreByte(gcMSG_DEMOCMND) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr
            If MsgTx_TxStore14bInt(gcDEMOMSGTYPE_DEVIDSRCSEL, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr
        Else
            If MsgTx_TxStoreByte(gcMSG_XPTMOD) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr
        End If

        'preload the version byte
        cCheckSum = cCheckSum + 1

        ' MsgTx_TxStoreByte does not add to the checksum. That is why the 1 here and the 5 below
        ' are added to cCheckSum by hand. Change each constant in both places together.
        If MsgTx_TxStoreByte(1) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr

        If MsgTx_TxStore14bInt(1, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr


        ' Add the length of the remaining command
        cCheckSum = cCheckSum + 5

        ' send the length of the remaining command
        If MsgTx_TxStoreByte(5) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr

        ' send out the DeviceID
        If MsgTx_TxStore14bInt(iDevID, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr


        ' send out the source
        If MsgTx_TxStore14bInt(iSource, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr


        ' send the reserved value 0
        If MsgTx_TxStoreByte(0) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr


        ' The 5 counts DevID (2) + Source (2) + reserved (1). For example, in live mode with DevID
        ' 3 and Source 2, the sum is 1+1+0+5+3+0+2+0 = 12. The reserved 0 adds nothing.
        cCheckSum = cCheckSum And 127
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr

        ' the xpoint command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadDevIDSrcSelCmnd", "A Load Error Occured", scERROR)
            Return False
        End If

        ' DevID is logged as passed, while Source is logged one-based.
        RecordSysLogItem("MsgTx_LoadDevIDSrcSelCmnd", "DevID Source Select Cmnd Issued - DevID[" & String.Format("{0:D4}", iDevID) & "], Source[" & String.Format("{0:D4}", iSource + 1) & "]", eLogMessageType.scINFO)
        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadDevIDSrcSelCmnd_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadDevIDSrcSelCmnd", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadDevIDSrcSelCmnd = False
        Exit Function

err_MsgTx_LoadDevIDSrcSelCmnd:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadDevIDSrcSelCmnd", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Queues 217, the header bytes 127 and 3, the refresh rate, the count, then for each tracked
    ''' ID its 14-bit value and a level byte of 1. With two IDs that is 12 payload bytes and 15
    ''' bytes in all. A count of 0 sends the header only. In demo mode it returns False with nothing
    ''' queued, and bSendDeviceIDTrackingRequest stays set.
    ''' </summary>
    Public Function MsgTx_LoadDevIDTallyCmnd() As Boolean
        On Error GoTo err_MsgTx_LoadDevIDTallyCmnd
        Dim cCheckSum As Integer
        Dim k As Integer
        Dim ERRTEXT As String

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        cCheckSum = 0

        ' Tallies are not requested in demo mode
        If sysinfo.bRunInDemoMode = True Then
            ' do NOT send this when in demo mode
            Exit Function
        Else

            If MsgTx_TxStoreByte(gcMSG_DEVIDINF) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr

            ' ------- Cmnd bits ------- message priority
            If MsgTx_TxStoreBytewithCSum(127, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr

            ' ------- Cmnd bits ------- version # a constant (length = 1)
            If MsgTx_TxStoreBytewithCSum(3, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr

            ' ------- Cmnd bits ------- request rate
            If MsgTx_TxStore14bInt(Gvars.cDeviceIDRefreshRate, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr


            ' ***************************************************************************
            ' Device ID Tracking Parameters
            ' ***************************************************************************

            ' Send the Number of DevIDs to track
            If MsgTx_TxStore14bInt(Gvars.iDeviceIDTrackCount, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr


            ' Loop and write out all of the deviceIDs
            For k = 0 To Gvars.iDeviceIDTrackCount - 1
                ' ------- Features ------- Feature Content .. Source Level

                ' send out the DeviceID
                If MsgTx_TxStore14bInt(Gvars.iaDeviceIDstoTrack(k), cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr

                ' send the source level 1 only
                If MsgTx_TxStoreBytewithCSum(1, cCheckSum) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr

            Next k

            cCheckSum = cCheckSum And 127                           ' modulo 7bit for the check sum
            If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr
        End If

        ' Sits outside the If, but it is only reached from the Else branch because demo mode has
        ' already exited.
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadDevIDTallyCmnd_reportTxErr

        ' the tally command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadDevIDTallyCmnd", "A Load Error Occured", scERROR)
            Return False
        End If

        RecordSysLogItem("MsgTx_LoadDevIDTallyCmnd", "Sent", eLogMessageType.scINFO)

        ' Cleared only after a successful send, so a failed load leaves the request pending.
        Gvars.bSendDeviceIDTrackingRequest = False

        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadDevIDTallyCmnd_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadDevIDSrcSelCmnd", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        Return False

err_MsgTx_LoadDevIDTallyCmnd:
        If (Err.Number <> 0) Then
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadDevIDSrcSelCmnd", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' The second channel is sent only for stages 10-13, and the rate byte only for stages 11 and
    ''' 16. Stage 11 carries both, with the channel first. The message length therefore depends on
    ''' cGainStage.
    ''' </summary>
    Public Function MsgTx_LoadGainCmnd(ByRef inf As GainChangeInformation) As Boolean
        On Error GoTo err_MsgTx_LoadGainCmnd
        Dim cData As Byte
        Dim cCheckSum As Integer

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        cCheckSum = 0

        ' Check for demo mode, replace the Command Byte if needed
        If sysinfo.bRunInDemoMode = True Then
            If MsgTx_TxStoreByte(gcMSG_DEMOCMND) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr
            If MsgTx_TxStore14bInt(gcDEMOMSGTYPE_STDGAIN, cCheckSum) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr
        Else
            If MsgTx_TxStoreByte(gcMSG_GAIN) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr
        End If

        'send the priority/rate
        cData = CByte(inf.cOptionBits And 127)
        ' Bytes stored through MsgTx_TxStoreByte are added to the checksum by hand, using the same
        ' masked value that is stored.
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr

        'send the gain stage selected
        cData = CByte(inf.cGainStage And 127)
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr

        ' In version 1 of the Gain command the Source and destination are hard
        ' fixed at 1.  This allows the future addition of different stages that
        ' only work on say 4 channel audio sources and dest.
        ' Verson is thuss set = 1, source and dest are set 1, no checksum.
        If MsgTx_TxStore14bInt(1, cCheckSum) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr

        ' Load the Channel (0 - 11)
        If MsgTx_TxStore14bInt(inf.iChan1, cCheckSum) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr

        ' Load the Gain (in dB (0 - 100)
        If MsgTx_TxStore14bInt(inf.iGain, cCheckSum) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr


        ' Load the Channel 2 (0 - 11)
        If ((inf.cGainStage >= 10) And (inf.cGainStage <= 13)) Then

            If MsgTx_TxStore14bInt(inf.iChan2, cCheckSum) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr
        End If

        'load the rate only if the requested stage is metered
        If ((inf.cGainStage = 11) Or (inf.cGainStage = 16)) Then
            cData = CByte(inf.cRate And 127)
            cCheckSum = cCheckSum + cData
            If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr
        End If

        cCheckSum = cCheckSum And 127
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadGainCmnd_reportTxErr

        ' The gain command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadGainCmnd", "A Load Error Occured", scERROR)
            Return False
        End If

        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadGainCmnd_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadGainCmnd", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadGainCmnd = False
        Exit Function

err_MsgTx_LoadGainCmnd:
        Dim ERRTEXT As String
        If (Err.Number <> 0) Then
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadGainCmnd", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Unlike MsgTx_LoadGainCmnd, the gain is sent before the channel. Here option bit value 2, not
    ''' the stage, controls whether the second channel and the rate byte are added.
    ''' </summary>
    Public Function MsgTx_LoadAdvGainCmnd(ByRef inf As GainChangeInformation) As Boolean
        On Error GoTo err_MsgTx_LoadAdvGainCmnd
        Dim cData As Byte
        Dim cCheckSum As Integer

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        cCheckSum = 0

        ' Check for demo mode, replace the Command Byte if needed
        If sysinfo.bRunInDemoMode = True Then
            If MsgTx_TxStoreByte(gcMSG_DEMOCMND) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr
            If MsgTx_TxStore14bInt(gcDEMOMSGTYPE_ADVGAIN, cCheckSum) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr
        Else
            If MsgTx_TxStoreByte(gcMSG_ADVGAIN) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr
        End If

        ' Send out the serialization byte
        cData = 127
        ' The fixed bytes 127, 0 and 1 add 128 to the sum, which is 0 modulo 128.
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' send out the version number of this message (version = 0)
        cData = 0
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' In version 1 of the Gain command the Source and destination are hard
        ' fixed at 1.  This allows the future addition of different stages that
        ' only work on say 4 channel audio sources and dest.
        ' Verson is thuss set = 1, source and dest are set 1, no checksum.
        cData = 1
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' send out the option Bits
        cData = CByte(inf.cOptionBits And 127)
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        'send the gain stage selected
        cData = CByte(inf.cGainStage And 127)
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' send out the command deisgnated gain
        ' Load the Gain (in dB (0 - 100)
        If MsgTx_TxStore14bInt(inf.iGain, cCheckSum) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' send out the channel to change
        ' Load the Channel (0 - 11)
        If MsgTx_TxStore14bInt(inf.iChan1, cCheckSum) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' Load the Channel (0 - 11) if the tied gain option bit is set
        If ((inf.cOptionBits And 2) <> 0) Then

            If MsgTx_TxStore14bInt(inf.iChan2, cCheckSum) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr
        End If

        'load the rate only if the change is tied
        If ((inf.cOptionBits And 2) <> 0) Then
            cData = CByte(inf.cRate And 127)
            cCheckSum = cCheckSum + cData
            If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr
        End If

        ' Finish out the Checksum, EOM
        cCheckSum = cCheckSum And 127
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadAdvGainCmnd_reportTxErr

        ' The gain command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadGainCmnd", "A Load Error Occured", scERROR)
            Return False
        End If

        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadAdvGainCmnd_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadAdvGainCmnd", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadAdvGainCmnd = False
        Exit Function

err_MsgTx_LoadAdvGainCmnd:
        Dim ERRTEXT As String
        If (Err.Number <> 0) Then
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadAdvGainCmnd", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Layout: 249, a length byte of 40, then version 1, associated output, control options, two
    ''' 16383 fillers and the associated input, each 14-bit, then checksum and 255.
    ''' </summary>
    Public Function MsgTx_LoadOptoRelayConfig(ByRef inf As IOConfigurationInfo) As Boolean
        On Error GoTo err_MsgTx_LoadOptoRelayConfig
        Dim cData As Byte
        Dim cCheckSum As Integer

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        cCheckSum = 0

        ' Check for demo mode, replace the Command Byte if needed
        If sysinfo.bRunInDemoMode = True Then
            If MsgTx_TxStoreByte(gcMSG_DEMOCMND) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr
            If MsgTx_TxStore14bInt(gcDEMOMSGTYPE_OPTRELCFG, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr
        Else
            If MsgTx_TxStoreByte(gcMSG_IOCONFIG) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr
        End If

        ' send length of the rest of the command
        cData = 40
        ' The length byte is stored raw, so it is added to the checksum here by hand.
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' send out the Message version number (Version  = 1)
        If MsgTx_TxStore14bInt(1, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' send out the associated control output
        If MsgTx_TxStore14bInt(inf.iAssocOutpt, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' send out the source config setting
        If MsgTx_TxStore14bInt(inf.iCtlOptions, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' send out the high tally (unused)
        If MsgTx_TxStore14bInt(gcNOTDEFINED, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' send out the low tally (unused)
        If MsgTx_TxStore14bInt(gcNOTDEFINED, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' send out the associated control input
        If MsgTx_TxStore14bInt(inf.iAssocIO, cCheckSum) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' Finish out the Checksum, EOM
        cCheckSum = cCheckSum And 127
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadOptoRelayConfig_reportTxErr

        ' The config command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadOptoRelayConfig", "A Load Error Occured", scERROR)
            Return False
        End If

        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadOptoRelayConfig_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadOptoRelayConfig", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadOptoRelayConfig = False
        Exit Function

err_MsgTx_LoadOptoRelayConfig:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadOptoRelayConfig", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Sends lInfoReqBits1 and lInfoReqBits2 as four 7-bit groups each (28 bits), then the low 14
    ''' bits of lInfoReqBits3, then count and first. That is 14 payload bytes, 17 in all. Higher
    ''' bits are dropped. There is no demo-mode variant.
    ''' </summary>
    Public Function MsgTx_LoadInfoRequest(ByVal iReqCount As Integer, ByVal iReqFirst As Integer) As Boolean
        On Error GoTo err_MsgTx_LoadInfoRequest
        Dim bTopByte As Boolean
        Dim cCheckSum As Integer
        Dim cData As Byte
        Dim lData As Long

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        ' if no bits are set for the information request, then don't send it
        If ((lInfoReqBits1 = 0) And (lInfoReqBits2 = 0) And (lInfoReqBits3 = 0)) Then
            ' Returns True with nothing queued, so a True result does not prove a message was
            ' sent.
            Return True
        End If
        cCheckSum = 0

        ' start parsing up the data starting with "Top" then "Bottom"
        bTopByte = True

        ' INFO REQUEST COMMAND
        If MsgTx_TxStoreByte(gcMSG_INFREQ) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

        ' Runs exactly twice: first for lInfoReqBits1, then for lInfoReqBits2.
        Do
            If bTopByte = True Then
                lData = lInfoReqBits1
            Else
                lData = lInfoReqBits2
            End If

            ' For example, 200 goes out as 72, 1, 0, 0.
            cData = CByte(lData And 127)
            cCheckSum = cCheckSum + cData
            If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

            lData = lData >> 7
            cData = CByte(lData And 127)
            cCheckSum = cCheckSum + cData
            If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

            lData = lData >> 7
            cData = CByte(lData And 127)
            cCheckSum = cCheckSum + cData
            If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

            lData = lData >> 7
            cData = CByte(lData And 127)
            cCheckSum = cCheckSum + cData
            If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

            ' after the Top byte is loaded, load the bottom bytes
            If bTopByte = True Then
                bTopByte = False
            Else
                Exit Do
            End If
        Loop

        ' load in the top bits of the last bit group
        lData = lInfoReqBits3
        ' Only two groups are taken from this value, so bits 14 and up are never sent.
        cData = CByte(lData And 127)
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr
        lData = lData >> 7
        cData = CByte(lData And 127)
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

        ' load the count and the first
        If MsgTx_TxStore14bInt(iReqCount, cCheckSum) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr
        If MsgTx_TxStore14bInt(iReqFirst, cCheckSum) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

        ' Load the CheckSum
        cCheckSum = cCheckSum And &H7F
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadInfoRequest_reportTxErr

        ' the info request command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadInfoRequest", "A Load Error Occured", scERROR)
            Return False
        End If
        Return (True)

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadInfoRequest_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadInfoRequest", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadInfoRequest = False
        Exit Function

err_MsgTx_LoadInfoRequest:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadInfoRequest", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Layout: 205, 127, 0, version 1 (14-bit), request number (14-bit), checksum, 255. There is no
    ''' demo-mode variant.
    ''' </summary>
    Public Function MsgTx_LoadAdvancedInfoRequest(ByVal iReqNumber As Integer) As Boolean
        On Error GoTo err_MsgTx_LoadAdvancedInfoRequest
        Dim cData As Byte
        Dim cCheckSum As Integer

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If

        ' the basic command can only handle SOME of the info requests, so if the Request
        ' goes  beyond those commands, then go with the advanced request command
        cCheckSum = 0

        ' ADVANCED INFO REQUEST COMMAND
        If MsgTx_TxStoreByte(gcMSG_ADVINFREQ) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr

        ' send out the length
        cData = 127
        ' Assigned rather than added. This is correct only because 127 is the first payload byte.
        cCheckSum = cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr

        ' send out the serialization byte
        cData = 0
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr

        'send out the version number (version is a constant length = 1)
        If MsgTx_TxStore14bInt(1, cCheckSum) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr

        ' load the Request
        If MsgTx_TxStore14bInt(iReqNumber, cCheckSum) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr

        ' Load the CheckSum
        cCheckSum = cCheckSum And &H7F
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadAdvancedInfoRequest_reportTxErr

        ' the info request command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadAdvancedInfoRequest", "A Load Error Occured", scERROR)
            Return False
        End If
        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadAdvancedInfoRequest_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadAdvancedInfoRequest", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadAdvancedInfoRequest = False
        Exit Function
err_MsgTx_LoadAdvancedInfoRequest:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadAdvancedInfoRequest", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Always queues the same five bytes: 129, 12, 1, 13, 255. The value 140 is split into 12 and
    ''' 1, and their sum, 13, is the checksum byte.
    ''' </summary>
    Public Function MsgTx_LoadLogin() As Boolean
        On Error GoTo err_MsgTx_LoadLogin
        Dim cCheckSum As Integer

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If


        cCheckSum = 0

        ' LOGIN COMMAND
        If MsgTx_TxStoreByte(gcMSG_LOGIN) = False Then GoTo err_MsgTx_LoadLogin_reportTxErr

        ' CheckSum for the Login Command is 140
        If MsgTx_TxStore14bInt(gcMULTIPANLEX_LOGINTYPE, cCheckSum) = False Then GoTo err_MsgTx_LoadLogin_reportTxErr


        ' Load the CheckSum
        cCheckSum = cCheckSum And &H7F
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadLogin_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadLogin_reportTxErr

        ' the login command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadLogin", "A Load Error Occured", scERROR)
            Return False
        End If
        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadLogin_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadLogin", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadLogin = False
        Exit Function


err_MsgTx_LoadLogin:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadLogin", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Layout: 128, 10, the password length, one byte per character, checksum, 255. For example,
    ''' "abc" gives 128, 10, 3, 97, 98, 99, 51, 255. An empty password sends a length of 0 and no
    ''' characters.
    ''' </summary>
    Public Function MsgTx_LoadSetupPassword(ByRef sPassword As String) As Boolean
        On Error GoTo err_MsgTx_LoadSetupPassword
        Dim cData, cIndex, cDataLength As Byte
        Dim cCheckSum As Integer
        Dim cPassArray() As Char

        ' Before sending, verify the socket is connected, if not ignore the message
        If (Not Socket.sockClient.IsConnected) Then
            Return False
        End If


        cCheckSum = 0

        cPassArray = CType(sPassword, Char())

        ' set the cmnd byte
        If MsgTx_TxStoreByte(gcMSG_PASSWORD) = False Then GoTo err_MsgTx_LoadSetupPassword_reportTxErr

        ' Write the total length of the command
        cDataLength = 10
        cCheckSum = cCheckSum + cDataLength
        If MsgTx_TxStoreByte(cDataLength) = False Then GoTo err_MsgTx_LoadSetupPassword_reportTxErr

        ' write out the length of the password
        cDataLength = CByte((cPassArray.Length) And &H7F)
        ' Lengths over 127 wrap. For example, a 130-character password sends a length of 2 and
        ' only its first 2 characters.
        cData = cDataLength
        cCheckSum = cCheckSum + cData
        If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadSetupPassword_reportTxErr

        ' loop through the password string and load the characters one by one.
        ' if there is a problem exit the function and return the error
        If cDataLength > 0 Then
            ' The guard is required because for a length of 0, cDataLength - 1 is -1, and
            ' CByte(-1) raises an overflow error.
            For cIndex = 0 To CByte(cDataLength - 1)
                ' Characters above 127 lose their high bits. For example, 233 is sent as 105.
                cData = CByte(AscW(cPassArray(cIndex)) And &H7F)
                cCheckSum = cCheckSum + cData
                If MsgTx_TxStoreByte(cData) = False Then GoTo err_MsgTx_LoadSetupPassword_reportTxErr
            Next cIndex
        End If

        cCheckSum = cCheckSum And &H7F
        If MsgTx_TxStoreByte(CByte(cCheckSum)) = False Then GoTo err_MsgTx_LoadSetupPassword_reportTxErr
        If MsgTx_TxStoreByte(gcMSG_EOM) = False Then GoTo err_MsgTx_LoadSetupPassword_reportTxErr

        ' the setup password command is done loading, start the transmission if not already started
        If MsgTx_StartTx() = False Then
            ' report a transmit error if the Tx start function returns a negative
            RecordError("MsgTx_LoadSetupPassword", "A Load Error Occured", scERROR)
            Return False
        End If
        Return True

        ' Transmit buffer overflow, report as error and do not send the command bits loaded to date
err_MsgTx_LoadSetupPassword_reportTxErr:

        ' report a transmit error
        RecordError("MsgTx_LoadSetupPassword", "A Transmit Buffer Overflow Occured", scERROR)

        ' Set return value to failure
        MsgTx_LoadSetupPassword = False
        Exit Function


err_MsgTx_LoadSetupPassword:
        Dim ERRTEXT As String
        If (Err.Number <> 0) Then
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_LoadSetupPassword", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Returns whatever WriteTxBufToSocket returns. A runtime error returns False.
    ''' </summary>
    Public Function MsgTx_StartTx() As Boolean
        ' Write the contents of the Tx Buffer out to the network.
        ' It is assumed that if the message has been loaded into the buffer, then the send message command has
        ' been received.  If not, then it is assumed that the data in the Tx buffer is incomplete.

        On Error GoTo err_MsgTx_StartTX

        ' Start loading the Tx buffer to the socket.  If the socket is closed or if for any reason the
        ' data cannot be sent then exit this function with a failure.
        If WriteTxBufToSocket() = False Then
            Return False
        End If

        ' Set the return value to "True" signifying success, all of the message bytes have been written
        ' out.  but ONLY if it did not error out before getting to this executable line.
        Return True

err_MsgTx_StartTX:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_StartTx", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Sends the low 7 bits first, then the next 7 bits. Bits above 14 are dropped. For example,
    ''' 300 goes out as 44, 2; 16384 goes out as 0, 0; and -1 goes out as 127, 127, because &gt;&gt;
    ''' on an Integer keeps the sign. Masking iCsum after each add gives the same result as masking
    ''' the total once, and it keeps the sum in 0-127.
    ''' </summary>
    Public Function MsgTx_TxStore14bInt(ByVal iData As Integer, ByRef iCsum As Integer) As Boolean
        ' store a 14bit integer as two separate 7 bit bytes to the (T)Transmit Buffer
        ' checksum is not included into the store double byte function hence it
        ' must be incremented within the circular buffer store function by calling
        ' it with a re-dimmed csum integer variable that is passed ByRef
        '
        Dim iData7bit As Integer
        Dim cStoreValue As Byte

        On Error GoTo err_MsgTx_TxStore14bInt

        ' Store Bit7 - Bit0
        iData7bit = iData
        cStoreValue = CByte(iData7bit And &H7F)

        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStore14bInt_reportTxErr
        ' add the low byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F

        ' Store Bit14 - Bit8
        iData7bit = iData7bit >> 7
        cStoreValue = CByte(iData7bit And &H7F)
        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStore14bInt_reportTxErr
        ' add the high byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F

        Return (True)

' Nothing is logged here. Every caller reports the overflow itself when it gets False.
err_MsgTx_TxStore14bInt_reportTxErr:
        ' if transmit reports that its buffer is full, exit with a false
        Return (False)

err_MsgTx_TxStore14bInt:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_TxStore14bInt", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' Sends four 7-bit groups, low first. Bits 28 and up are dropped. For example, &amp;H0FFFFFFF
    ''' goes out as 127, 127, 127, 127.
    ''' </summary>
    Public Function MsgTx_TxStore28bInt(ByVal iData As Integer, ByRef iCsum As Integer) As Boolean
        ' store a 28bit integer as four separate 7 bit bytes to the (T)Transmit Buffer
        ' checksum is not included into the store quad byte function hence it
        ' must be incremented within the circular buffer store function by calling
        ' it with a re-dimmed csum integer variable that is passed ByRef
        Dim iData7bit As Integer
        Dim cStoreValue As Byte

        On Error GoTo err_MsgTx_TxStore28bInt

        ' Store Bit6 - Bit0
        iData7bit = iData
        cStoreValue = CByte(iData7bit And &H7F)
        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStore28bInt_reportTxErr
        ' add the lowest byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F

        ' Store Bit13 - Bit7
        iData7bit = iData7bit >> 7
        cStoreValue = CByte(iData7bit And &H7F)
        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStore28bInt_reportTxErr
        ' add the next lowest byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F

        ' Store Bit20 - Bit14
        iData7bit = iData7bit >> 7
        cStoreValue = CByte(iData7bit And &H7F)
        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStore28bInt_reportTxErr
        ' add the next lowest byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F

        ' Store Bit27 - Bit21
        iData7bit = iData7bit >> 7
        cStoreValue = CByte(iData7bit And &H7F)
        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStore28bInt_reportTxErr
        ' add the highest byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F

        Return (True)

err_MsgTx_TxStore28bInt_reportTxErr:
        ' if transmit reports that its buffer is full, exit with a false
        Return (False)

err_MsgTx_TxStore28bInt:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_TxStore14bInt", ERRTEXT, scERROR)
        End If
    End Function

    ''' <summary>
    ''' The value is masked before it is stored and summed, so 200 goes out as 72.
    ''' </summary>
    Public Function MsgTx_TxStoreBytewithCSum(ByVal cData As Byte, ByRef iCsum As Integer) As Boolean
        ' store a 7bit bytes to the (T)Transmit Buffer
        ' checksum is not included into the store byte function hence it
        ' must be incremented within the circular buffer store function by calling
        ' it with a re-dimmed csum integer variable that is passed ByRef
        '
        Dim cStoreValue As Byte

        On Error GoTo err_MsgTx_TxStoreBytewithCSum

        cStoreValue = CByte(cData And &H7F)

        If MsgTx_TxStoreByte(cStoreValue) = False Then GoTo err_MsgTx_TxStoreBytewithCSum_reportTxErr
        ' add the low byte data to the checksum
        iCsum = iCsum + cStoreValue
        iCsum = iCsum And &H7F


        Return (True)

err_MsgTx_TxStoreBytewithCSum_reportTxErr:
        ' if transmit reports that its buffer is full, exit with a false
        Return (False)

err_MsgTx_TxStoreBytewithCSum:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_TxStore14bInt", ERRTEXT, scERROR)
        End If
    End Function
    ' ------------------------------------------------------------------------------------
    ' MsgTx_TxStoreByte (store a byte of data)
    '
    ' Store a 7bit byte to the (T)Transmit Buffer to be written out to the socket
    ' when the MsgTx_StartTx() command is issued
    '
    ' NOTE:  if the function returns false, then no bytes were
    '        moved to the buffer.  This indicates that the TX buffer may
    '        have over run
    '
    ' ------------------------------------------------------------------------------------
    Public Function MsgTx_TxStoreByte(ByVal cData As Byte) As Boolean
        ' Write an unsigned char to the (T)Transmit buffer.  Under some circumstances this
        ' function may be called from functions running on the interrupt.  It is therefore dangerous
        ' to share any global data in this procedure with the main thread of the server.
        Dim lTxBufInNext As Long

        ' baTxBuffer is a ring indexed 0-99999. lTxBufIn is advanced before the write, so it names
        ' the last byte stored. One slot is always left unused so that full (next In equals Out)
        ' can be told apart from empty (In equals Out). At most 99999 bytes can be queued.
        On Error GoTo err_MsgTx_TxStoreByte

        ' Point to next item in the buffer.
        lTxBufInNext = Socket.lTxBufIn + 1

        ' If the next pointer goes beyond the end of the buffer then
        ' put it back at the beginning.
        If lTxBufInNext >= gcTXBUF_SIZE Then lTxBufInNext = 0

        ' If the buffer is full then return an error.
        If lTxBufInNext = Socket.lTxBufOut Then
            Exit Function
        End If

        ' Store the data and update the buffer pointer.
        Socket.lTxBufIn = lTxBufInNext
        ' Only this function writes lTxBufIn, and only MsgTx_TxReadByte writes lTxBufOut. Keep
        ' each pointer owned by one side. The index is always 0-99999, so CInt cannot overflow.
        Socket.baTxBuffer(CInt(Socket.lTxBufIn)) = cData

        ' Function returns true meaning the data was successfully stored.
        Return (True)

err_MsgTx_TxStoreByte:
        If (Err.Number <> 0) Then

            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_TxStoreByte", ERRTEXT, scERROR)

        End If
    End Function

    ''' <summary>
    ''' Empty is signalled by &amp;H3FFF, which no byte value (0-255) can equal. Callers must hold
    ''' the result in an Integer, not a Byte, to tell it apart from data.
    ''' </summary>
    Public Function MsgTx_TxReadByte() As Integer
        ' Come here to read from the transmit buffer.  Return an integer with a special value
        ' of 0x3FFF to indicate that the buffer is empty.  Under some circumstances this
        ' function may be called from functions running on the interrupt.  It is therefore dangerous
        ' to share any global data in this procedure with the main thread of the server.
        Dim lTxBufOutNext As Long

        On Error GoTo err_MsgTx_TxReadByte

        ' Collect a temporary pointer to the "next" thing in the buffer.
        lTxBufOutNext = Socket.lTxBufOut

        ' Check to see if we have passed the end of the transmit buffer.  This
        ' will trigger if both are at zero (empty).
        If lTxBufOutNext = Socket.lTxBufIn Then
            MsgTx_TxReadByte = &H3FFF
            Exit Function
        End If

        ' Point to the next byte and make sure we are still within the bounds
        ' of the buffer.
        lTxBufOutNext = lTxBufOutNext + 1
        If lTxBufOutNext >= gcTXBUF_SIZE Then lTxBufOutNext = 0

        ' Update the real pointer and return the byte that was removed from the buffer.
        Socket.lTxBufOut = lTxBufOutNext
        ' Out is advanced before reading, matching the write-after-advance in MsgTx_TxStoreByte.
        ' Both sides therefore agree on which slot holds the next byte.
        Return (Socket.baTxBuffer(CInt(Socket.lTxBufOut)))

err_MsgTx_TxReadByte:
        If (Err.Number <> 0) Then
            Dim ERRTEXT As String
            ERRTEXT = "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description
            RecordError("MsgTx_TxReadByte", ERRTEXT, scERROR)
        End If

    End Function

End Module
