Module MsgRx
    '-------------- MsgRx_CheckRecvd------------
    Public Sub MsgRx_CheckRecvd()
        'DESCR: See if there is is a message in the decode buffer we need to process
        'RPRTS: Nothing
        'ALTERS: File Based Error Logs
        'CALLED BY: NtwkTimerSubs.Ntwk_CheckTimer, and TIMER event in Form1
        'CALLS: all MsgRx_Decode subs
        Dim bDum As Byte
        ' This reads every byte now in the ring buffer and hands each complete message to its
        ' decoder. A frame is a start byte with bit 7 set, then 7-bit data bytes, a 7-bit checksum
        ' and a 255 terminator.
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim iDum As Integer
        Dim baAckMsg(1) As Byte
        '-----------------------------------------
        On Error GoTo MsgRx_CheckRecvd8888
        '------------------------------------------------
        Do
            'Try to grab a byte from the NTWK RX buffer
            iDum = MsgRx_RxReadByte()
            ' &H3FFF can never be a real byte (0 to 255), so it marks an empty ring buffer. An
            ' empty buffer is the only normal way out of this loop. A message still being
            ' collected stays in baDecodeBuffer and is finished on a later call.
            If iDum = &H3FFF& Then  'Check if we actually got a byte
                Exit Do 'Nope, no message to process, bail out.
            End If
            'We got a byte, continue on.
            bDum = CByte(iDum And &HFF)
            'Keep reading data until we get a message to process (can take sveral passes)
            '-------------------------------------
            If bDum And &H80 Then   ' We read a Command byte
                '--------------------------------
                If bDum = gcMSG_EOM Then  'We got a complete startup msg.
                    '---------------------------
                    'Add the "CC" to the message
                    '---------------------------
                    baDecodeBuffer(lDecodeBufCount) = bDum
                    ' The 255 terminator is stored at index lDecodeBufCount but is not counted.
                    ' lDecodeBufCount therefore covers the start byte, the data bytes and the
                    ' checksum, and MsgRx_TestCsum takes the checksum from index lDecodeBufCount -
                    ' 1. A start byte with no case here is dropped by the reset below.
                    Select Case baDecodeBuffer(0)
                        Case gcMSG_LOGIN 'Got the login response message
                            Call MsgRx_DecodeLogin()
                        Case gcMSG_VERSIONINF
                            Call MsgRx_DecodeVerInfo()
                        Case gcMSG_XMAP
                            Call MsgRx_DecodeXmap()
                        Case gcMSG_ALPHA
                            Call MsgRx_DecodeAlpha()
                        Case gcMSG_SLINKS
                            Call MsgRx_DecodeStLinks()
                        Case gcMSG_GAIN
                            Call MsgRx_DecodeGain(False)
                        Case gcMSG_ADVGAIN
                            Call MsgRx_DecodeAdvGain(False)
                        Case gcMSG_IOTALLY
                            Call MsgRx_DecodeOptoRelayTally()
                        Case gcMSG_IOCONFIG
                            Call MsgRx_DecodeOptoRelayConfig(False)
                        Case gcMSG_UGROUPSDATA
                            Call MsgRx_DecodeUserGroups()
                        Case gcMSG_DLIST
                            Call MsgRx_DecodeDlist()
                        Case gcMSG_BTNTEMPLATE
                            Call MsgRx_DecodeBtnTemplates()
                        Case gcMSG_DEVIDINF
                            Call MsgRx_DecodeDevIdInf()
                        Case gcMSG_SILENCEDET
                            Call MsgRx_DecodeSilenceDetInfo()
                        Case gcMSG_PASSWORD
                            Call MsgRx_DecodePssword()
                        Case gcMSG_DEMOCMND
                            Call MsgRx_DecodeDemoCmnd()
                    End Select
                    '------------------
                    'Clear the message
                    '------------------
                    baDecodeBuffer(0) = 0
                    ' The buffer is reset after every dispatch, whether the decoder used the
                    ' message, failed its checksum or ignored it.
                    lDecodeBufCount = 0
                ElseIf bDum = gcMSG_POLL Then 'Got a ping msg response from server
                    ' A ping is answered at once with the single byte &HF4, and only the first
                    ' element of baAckMsg is sent. Control bytes never touch baDecodeBuffer, so
                    ' they can arrive in the middle of a message without breaking it.
                    baAckMsg(0) = gcMSG_ACK
                    iDum = sockClient.Write(baAckMsg, 1)
                    If iDum = -1 Then 'Send the ACK to the server.
                        MsgBox(sockClient.LastErrorString, vbExclamation)
                    End If
                ElseIf bDum = gcMSG_ACK Then 'Got a Ack of Ping from server
                    'We now know that the server is reachable, thus the "temp" status value is now good.
                    sysinfo.iTempServerConnectionStatus = 1
                ElseIf bDum = &HF3 Then 'Got a Ack of ConnectionAsCENP msg from server
                    'We now know that the server is reachable, thus the "temp" status value is now good.
                    sysinfo.iTempServerConnectionStatus = 1
                Else
                    '-----------------------
                    'It's the start of a msg
                    '-----------------------
                    baDecodeBuffer(0) = bDum
                    ' Any other command byte starts a new message. A message still being collected
                    ' is thrown away without a log entry, and that is how the receiver regains
                    ' sync after a lost terminator.
                    lDecodeBufCount = 1
                End If
            Else    'this is just more message data
                '------------------------------------
                'Check if we are collecting msg data
                '------------------------------------
                If (baDecodeBuffer(0) And &H80) And (lDecodeBufCount > 0) Then
                    '-----------------------
                    'ok, add the data to msg
                    '-----------------------
                    baDecodeBuffer(lDecodeBufCount) = bDum
                    lDecodeBufCount = lDecodeBufCount + 1
                    ' gcDECODEBUF_SIZE is 200000. The byte is written before the count is checked, so
                    ' baDecodeBuffer must have index 200000 (at least 200001 elements). The 255
                    ' terminator can also land at that index.
                    If lDecodeBufCount > gcDECODEBUF_SIZE Then
                        'We've filled up the buffer to the max
                        'This can overflow, so we're stuck. dump the msg.
                        baDecodeBuffer(0) = 0
                        lDecodeBufCount = 0
                        Call RecordError("MsgRx_CheckRecvd", "A Decode Bufferflow Occured. Data Was Lost!", scERROR)
                    End If
                Else    'Looks like we got out of buffer sync.
                    '-----------------------------------------
                    'We have data but no command to process it
                    '-----------------------------------------
                    baDecodeBuffer(0) = 0
                    ' A data byte with no start byte before it is thrown away. Stray data keeps
                    ' being dropped until the next start byte arrives.
                    lDecodeBufCount = 0
                End If
            End If
        Loop
        '---------------------------
MsgRx_CheckRecvd8888:
        '---------------------------
        If Err.Number Then
            ' A normal exit (empty buffer) also falls through to this label. Err.Number is 0 then,
            ' so nothing is logged.
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_CheckRecvd", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeLogin------------
    Public Sub MsgRx_DecodeLogin()
        'DESCR: we get this msg from the server whenever the server starts up.
        'If this happens, do the login procedure with the new server.
        'RPRTS: Nothing
        'ALTERS: File Based Error Logs
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim iCode As Integer    '0 for Command, else Value associated with Command
        ' Layout: start byte 129, a 14-bit code in bytes 1 and 2, then the checksum, which makes
        ' lDecodeBufCount 4. Example: code 100 arrives as 100, 0 with checksum 100.
        Dim sDbgMsg As String 'used to record the IPC error to file 
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeLogin8888
        '-------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeLogin", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        If lDecodeBufCount <> 4 Then
            'The msg is the wrong size. ERROR
            RecordError("MsgRx_DecodeLogin", "Incorrect Msg Length(" & lDecodeBufCount & ")", scERROR)
        End If
        '-----------------------------------------
        'Get the command code
        iCode = MsgRx_RxDecode14bInt(1)
        '-----------------------------------------
        If iCode = gcSERVER_LOGINREQ Then
            'Ok, record the resp, and tell the system to start polling the server after a short delay
            Call MsgTx_LoadLogin() 'retransmit the login here
            'Immediately start requesting information the server needs to update the control panel
            Call MsgTx_LoadInfoRequest(&H3FFF&, &H3FFF&)
            ' Only code 100 sends the login again and asks for the panel data. Any other code that
            ' passes the checksum only marks the connection good.
            iInfReqMsgSpacingCounter = gcINFREQPACE_RESET
            'Record the log item
            FileIO.RecordSysLogItem("MsgRx_DecodeLogin", "Recvd Server Login Msg", eLogMessageType.scINFO)
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '--------------------
MsgRx_DecodeLogin8888:
        '--------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeLogin", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub
    '-------------- MsgRx_DecodePssword------------
    Public Sub MsgRx_DecodePssword()
        'DESCR: we get this msg from the server in response when we send a password for login
        'RPRTS: Nothing
        'ALTERS:bWaitingForServerPasswordOK bDisplaySetupDialog
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim bDum, cChr, cPwdState As Byte
        ' Layout: status byte at 1, text length at 2, then that many text bytes and the checksum.
        ' Status 21 is logged as accepted and 20 as rejected, and any other status clears both
        ' flags. The length is a single data byte, so the text is at most 127 characters.
        Dim iDum, iCnt, iSize As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodePssword8888
        '-------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodePssword", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cPwdState = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the message, if any
        iSize = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        sDbgMsg = ""
        For iCnt = 1 To iSize
            cChr = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            sDbgMsg = sDbgMsg & ChrW(cChr)
        Next iCnt
        If iSize > 0 Then
            ' MsgBox blocks until the user closes it, so the flags below change only after that.
            MsgBox(sDbgMsg, vbInformation)
        End If
        '-----------------------------------------
        'Now, what are we supposed to do about it
        If cPwdState = gcPASSWORD_ACCEPTED Then
            'We are all done
            'bDisplaySetupDialog = True and bWaitingForServerPasswordOK = False to end the process
            If bWaitingForServerPasswordOK = True Then
                bWaitingForServerPasswordOK = False
                bDisplaySetupDialog = True
                FileIO.RecordSysLogItem("MsgRx_DecodePssword", "Login password was accepted by the server", eLogMessageType.scINFO)
            Else
                ' An accept that arrives while no password reply is awaited turns the setup dialog
                ' flag off instead of on.
                bDisplaySetupDialog = False
            End If
        ElseIf cPwdState = gcPASSWORD_REJECTED Then
            If bWaitingForServerPasswordOK = True Then
                bWaitingForServerPasswordOK = False
                FileIO.RecordSysLogItem("MsgRx_DecodePssword", "Login password was rejected by the server", eLogMessageType.scINFO)
                MsgBox("Supplied Password Was Rejected By The Server", vbInformation)
            End If
            bDisplaySetupDialog = False
        Else
            'Something is F-ed up
            bWaitingForServerPasswordOK = False
            bDisplaySetupDialog = False
        End If
        '-----------------------------------
        'If got past the crc's we know we have a good connection
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodePssword8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodePssword", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeUserGroups ------------
    Public Sub MsgRx_DecodeUserGroups()
        'DESCR: we get this msg from the server in response to a request for user config info
        'RPRTS: Nothing
        'ALTERS: 
        'CALLED BY: 
        'CALLS: Nothing
        Dim bNames As Byte
        ' Layout: a type byte at 1, then group count and first index (14-bit each) at 2 and 4, and
        ' the name length at 6. Then each group has its name bytes, a 14-bit member count and that
        ' many pairs of 14-bit member value and member type. The whole table comes in one message
        ' starting at index 0. Counts above 1024 are cut to 1024, and later groups are not read.
        Dim cMamt, cMemb As Byte, cRes As Byte
        Dim iDum, iGi, iCnt, iGrps, iGrpSize, iItmCnt, iSi, iVal, iSize, iTyp As Integer
        Dim iMX, iMO, iMI, iMS, iIndex As Integer
        Dim iaMX(), iaMO(), iaMI(), iaMS() As Integer
        Dim sName, sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeUserGroups8888
        '-------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeUserGroups", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cRes = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the group counts
        iGrps = MsgRx_RxDecode14bInt(lCurrBytePntr)
        '------------------------------
        lCurrBytePntr = lCurrBytePntr + 2
        If iGrps > gcMAXUSERGROUPS Then
            iGrps = gcMAXUSERGROUPS
        End If
        '--------------------------------------------
        iSi = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        bNames = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Init the groups array
        '-----------------------------------------
        If iSi <> 0 Then
            ' This check comes before groups.Init, so a rejected message leaves the previous
            ' tables in place.
            Call RecordError("MsgRx_DecodeUserGroups", _
                "Invalid First (" & (iSi + 1) & ") Group In Message", scERROR)
            Exit Sub
        End If
        ' A count of 0 makes every ReDim (-1) an empty array, and the group loop does not run.
        groups.Init(iGrps)
        ReDim saUgroupAlphas(iGrps - 1)
        ReDim iaUgroupSort(iGrps - 1)
        ReDim iaUgroupSortR(iGrps - 1)
        '------------------------------------------------
        For iGi = iSi To iGrps - 1
            '-----------------------------------
            'Get the group name if 1st time thru
            '-----------------------------------
            sName = ""
            ' Byte loop counters work here because every data byte, bNames included, is at most
            ' 127.
            For cMemb = 1 To bNames
                cRes = baDecodeBuffer(lCurrBytePntr)    'get a char
                lCurrBytePntr = lCurrBytePntr + 1
                sName = sName & ChrW(cRes)
            Next cMemb
            saUgroupAlphas(iGi) = sName
            iaUgroupSort(iGi) = iGi
            iaUgroupSortR(iGi) = iGi
            '------------------------------------
            'Get the member counts for the groups
            '------------------------------------
            iGrpSize = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2 'move up two bytes since the value is 2 bytes
            'Init the member list arrays, storage always starts with list 1
            iMX = 0
            iMO = 0
            iMI = 0
            iMS = 0
            ReDim iaMX(-1)
            ReDim iaMO(-1)
            ReDim iaMI(-1)
            ReDim iaMS(-1)
            For iCnt = 0 To iGrpSize - 1
                '--------------------------
                'get the member item itself
                '--------------------------
                iDum = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
                '----------------------
                'Now get the member id
                '----------------------
                iTyp = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
                '---------------------------------
                'Decide what member list to put it
                'into.
                '---------------------------------
                If iTyp = gcSPINDLISTS Then
                    ' Member types 11, 21, 31 and 41 go to the input, output, opto and relay
                    ' lists. Any other type is read and dropped, so the byte pointer stays
                    ' aligned.
                    ReDim Preserve iaMX(iMX)
                    iaMX(iMX) = iDum
                    iMX = iMX + 1
                ElseIf iTyp = gcSPOUTDLISTS Then
                    ReDim Preserve iaMO(iMO)
                    iaMO(iMO) = iDum
                    iMO = iMO + 1
                ElseIf iTyp = gcSPOPTODLISTS Then
                    ReDim Preserve iaMI(iMI)
                    iaMI(iMI) = iDum
                    iMI = iMI + 1
                ElseIf iTyp = gcSPRELAYDLISTS Then
                    ReDim Preserve iaMS(iMS)
                    iaMS(iMS) = iDum
                    iMS = iMS + 1
                End If
            Next iCnt
            '-------------------
            'Load up group data
            '-------------------
            With groups.group(iGi)
                .iInListCount = iMX
                .iOutListCount = iMO
                .iOptoListCount = iMI
                .iRelayListCount = iMS
                .iaInList = iaMX
                .iaOutList = iaMO
                .iaOptoList = iaMI
                .iaRelayList = iaMS
            End With
        Next iGi
        '-----------------------------------------
        'We are all done, create the alphanumeric sort table
        lInfoReqBits3 = (lInfoReqBits3 And Not 4)
        '-----------------------------------------
        'Sort the group alpha table and update the reversd index table
        For iCnt = 0 To iGrps - 1
            ' This is a case-insensitive exchange sort taking up to about 523000 compares for 1024
            ' groups. Names and indices are swapped together. Afterwards saUgroupAlphas is in
            ' alphabetic order and is no longer indexed by group, and iaUgroupSort(k) is the group
            ' shown at position k.
            For iSi = iCnt + 1 To iGrps - 1
                If UCase(saUgroupAlphas(iCnt)) > UCase(saUgroupAlphas(iSi)) Then
                    sName = saUgroupAlphas(iCnt)
                    iDum = iaUgroupSort(iCnt)
                    saUgroupAlphas(iCnt) = saUgroupAlphas(iSi)
                    iaUgroupSort(iCnt) = iaUgroupSort(iSi)
                    saUgroupAlphas(iSi) = sName
                    iaUgroupSort(iSi) = iDum
                End If
            Next iSi
        Next iCnt
        For iCnt = 0 To iGrps - 1
            iDum = iaUgroupSort(iCnt)
            If iDum > iGrps - 1 Then
                Call RecordError("MsgRx_DecodeUserGroups", "Chan Error Creating Reverse Sort Table", scERROR)
                Exit Sub
            End If
            ' The reverse table maps a group to its alphabetic position. Example: names c, a, b
            ' for groups 0, 1, 2 sort to a, b, c, so iaUgroupSort is 1, 2, 0 and iaUgroupSortR is
            ' 2, 0, 1. The name of group g is saUgroupAlphas(iaUgroupSortR(g)).
            iaUgroupSortR(iDum) = iCnt
        Next iCnt
        '-------------------------------------------------------------------
        'Sort the display list tables in the groups inkab list tables
        If ((Not lInfoReqBits3) And 16) <> 0 AndAlso _
                ((Not lInfoReqBits3) And 32) <> 0 Then
            ' This runs only when bits 16 and 32 of lInfoReqBits3 are already clear, that is, once
            ' MsgRx_DecodeDlist has taken the input and output display lists. MsgRx_DecodeDlist
            ' also calls groups.SortDlists itself.
            groups.SortDlists()
        End If
        '-----------------------------------------
        FileIO.RecordSysLogItem("MsgRx_DecodeUserGroups", _
            "User Groups data was recvd from the server", eLogMessageType.scINFO)
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeUserGroups8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeUserGroups", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeDlist ------------
    Public Sub MsgRx_DecodeDlist()
        'DESCR: we get this msg from the server in response to a request for DIsplaylist config info
        'RPRTS: Nothing
        'ALTERS: 
        'CALLED BY: 
        'CALLS: Nothing
        Dim bNames As Byte
        ' Layout: list type at 1 (11 input, 21 output, 31 opto, 41 relay), list count at 2, first
        ' index at 4, name length at 6. Each list then has a 14-bit channel count, that many
        ' 14-bit channel ids, and then its name. The name comes after the members here, which is
        ' the reverse of the user groups message.
        Dim cMemb, cMtyp, cChr As Byte, iCnt, iLcnt As Integer
        Dim iIndex, iMX As Integer
        Dim iaMX() As Integer
        Dim iOfst, iDum, iGrpNo, iGrps, iItmCnt, iMtyp As Integer
        Dim sName, sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeDlist8888
        '-------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeDlist", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cMtyp = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the total DisplayList Count.
        iGrps = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Get the starting offset, always 0 on this implementaion
        iIndex = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '----------------------------------------------------------------------
        'Get the number of bytes required to store each alpha label in the msg.
        'Max string size is 8 chan and null
        '-------------------------------------------------------------------
        bNames = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Init the DList Array for DList reception
        '-----------------------------------------
        If iIndex <> 0 Then
            Call RecordError("MsgRx_DecodeDlist", _
                "Invalid First (" & (iIndex + 1) & ") Group In Message", scERROR)
            Exit Sub
        End If
        ' Counts above 1024 are cut to 1024, and the lists beyond that are not read.
        If iGrps > gcMAXDLISTS Then
            iGrps = gcMAXDLISTS
        End If
        If cMtyp = gcSPINDLISTS Then      'Input Display List
            ReDim Idlist(iGrps - 1)
            ReDim saIdlistAlphas(iGrps - 1)
            ReDim iaIdlistSort(iGrps - 1)
            ReDim iaIdlistSortR(iGrps - 1)
        ElseIf cMtyp = gcSPOUTDLISTS Then  'Output Display List
            ReDim Odlist(iGrps - 1)
            ReDim saOdlistAlphas(iGrps - 1)
            ReDim iaOdlistSort(iGrps - 1)
            ReDim iaOdlistSortR(iGrps - 1)
        ElseIf cMtyp = gcSPOPTODLISTS Then  'Opto Display List
            ReDim OPdlist(iGrps - 1)
            ReDim saOPdlistAlphas(iGrps - 1)
            ReDim iaOPdlistSort(iGrps - 1)
            ReDim iaOPdlistSortR(iGrps - 1)
        ElseIf cMtyp = gcSPRELAYDLISTS Then  'Relay Display List 
            ReDim Rdlist(iGrps - 1)
            ReDim saRdlistAlphas(iGrps - 1)
            ReDim iaRdlistSort(iGrps - 1)
            ReDim iaRdlistSortR(iGrps - 1)
        Else
            ' An unknown type exits before any table is resized, so existing lists stay as they
            ' are.
            Exit Sub
        End If
        If cMtyp = gcSPINDLISTS Then
            FileIO.RecordSysLogItem("MsgRx_DecodeDlist", "Input Display List data was recvd from the server", eLogMessageType.scINFO)
            lInfoReqBits3 = (lInfoReqBits3 And Not 16)
        ElseIf cMtyp = gcSPOUTDLISTS Then
            FileIO.RecordSysLogItem("MsgRx_DecodeDlist", "Output Display List data was recvd from the server", eLogMessageType.scINFO)
            lInfoReqBits3 = (lInfoReqBits3 And Not 32)
        ElseIf cMtyp = gcSPOPTODLISTS Then
            FileIO.RecordSysLogItem("MsgRx_DecodeDlist", "Opto Display List data was recvd from the server", eLogMessageType.scINFO)
            lInfoReqBits3 = (lInfoReqBits3 And Not 64)
        ElseIf cMtyp = gcSPRELAYDLISTS Then
            FileIO.RecordSysLogItem("MsgRx_DecodeDlist", "Relay Display List data was recvd from the server", eLogMessageType.scINFO)
            lInfoReqBits3 = (lInfoReqBits3 And Not 128)
        End If
        '-----------------------------------------
        For iCnt = iIndex To iGrps - 1
            '--------------------------------------------
            'Get the total number of channels in the dlist
            '--------------------------------------------
            iItmCnt = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            '-----------------------
            ReDim iaMX(iItmCnt - 1)
            For iLcnt = 0 To iItmCnt - 1
                '--------------------------
                'get the member id itself
                '--------------------------
                iaMX(iLcnt) = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
            Next iLcnt
            '----------------------------
            'Get the dlist alpha display
            '----------------------------
            sName = ""
            For cMemb = 1 To bNames
                'get the date for this group from this msg
                cChr = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                sName = sName & ChrW(cChr)
            Next cMemb
            '-------------------------
            'Load up moved data
            '-------------------------
            If cMtyp = gcSPINDLISTS Then  'Input Display List
                Call Util_SortArray(iaMX, iaInptSortR)
                Idlist(iCnt).iChanCount = iItmCnt
                Idlist(iCnt).chan = iaMX
                saIdlistAlphas(iCnt) = sName
                ' The sort table starts as the identity here and is reordered by Util_SortArray
                ' after the loop.
                iaIdlistSort(iCnt) = iCnt
            ElseIf cMtyp = gcSPOUTDLISTS Then  'Output Display List
                Call Util_SortArray(iaMX, iaOutptSortR)
                Odlist(iCnt).iChanCount = iItmCnt
                Odlist(iCnt).chan = iaMX
                saOdlistAlphas(iCnt) = sName
                iaOdlistSort(iCnt) = iCnt
            ElseIf cMtyp = gcSPOPTODLISTS Then  'Opto Display List
                Call Util_SortArray(iaMX, iaOptoSortR)
                OPdlist(iCnt).iChanCount = iItmCnt
                OPdlist(iCnt).chan = iaMX
                saOPdlistAlphas(iCnt) = sName
                iaOPdlistSort(iCnt) = iCnt
            ElseIf cMtyp = gcSPRELAYDLISTS Then  'Relay Display List 
                Call Util_SortArray(iaMX, iaRelaySortR)
                Rdlist(iCnt).iChanCount = iItmCnt
                Rdlist(iCnt).chan = iaMX
                saRdlistAlphas(iCnt) = sName
                iaRdlistSort(iCnt) = iCnt
            End If
        Next iCnt
        '------------------------------------------------
        'Sort the alpha list and create the revers index tables
        '----------------------------------------------
        If cMtyp = gcSPINDLISTS Then
            ' The sort must come before the reverse table, because the reverse table is built from
            ' the final order.
            Call Util_SortArray(iaIdlistSort, saIdlistAlphas, saIdlistAlphas)
            Call Util_UpdateRevSortTable(iaIdlistSortR, iaIdlistSort)
        ElseIf cMtyp = gcSPOUTDLISTS Then
            Call Util_SortArray(iaOdlistSort, saOdlistAlphas, saOdlistAlphas)
            Call Util_UpdateRevSortTable(iaOdlistSortR, iaOdlistSort)
        ElseIf cMtyp = gcSPOPTODLISTS Then
            Call Util_SortArray(iaOPdlistSort, saOPdlistAlphas, saOPdlistAlphas)
            Call Util_UpdateRevSortTable(iaOPdlistSortR, iaOPdlistSort)
        ElseIf cMtyp = gcSPRELAYDLISTS Then
            Call Util_SortArray(iaRdlistSort, saRdlistAlphas, saRdlistAlphas)
            Call Util_UpdateRevSortTable(iaRdlistSortR, iaRdlistSort)
        End If
        '-------------------------------------------
        'And done if we have a complete dlist set
        '-------------------------------------------
        If sysinfo.iStatus = 1 Then
            ' Once iStatus is 1, every display list message re-sorts the group lists. Before that,
            ' only the relay list (type 41) triggers the sort.
            groups.SortDlists()
        ElseIf cMtyp = gcSPRELAYDLISTS Then  '*4 is the last msg supported by the Modebus svr in this xtion
            groups.SortDlists()
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeDlist8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeDlist", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeXmap------------
    Public Sub MsgRx_DecodeXmap()
        'DESCR: we get this msg from the server in response to an info request for the xmap
        'RPRTS: Nothing
        'ALTERS: File Based Error Logs
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim bClp As Boolean, bExp As Boolean, bInc As Boolean
        ' Layout: the command is at 1. Its low 6 bits are the type (0 or 10), and bit &H40 adds a
        ' source-type byte to each source. Output count is at 2 and first output at 4. Each output
        ' then has a 14-bit source count and a priority byte. Each source has the optional type
        ' byte, a 14-bit channel and a 14-bit gain, plus a 14-bit device id for type 10. Example:
        ' 3 sources with both options take 2 + 1 + 3 * 7 = 24 bytes.
        Dim cChr, cCmd, cNak, cTyp As Byte
        Dim iSi, iDum, iSc, iLen, iCnt, iLcnt As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeXmap8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeXmap", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the total number of xpoint entries for EC09
        iLen = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '--------------------------------------------
        'Get the starting point for this EC09 message
        iSi = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '--------------------------------------------
        'Get the message type, indicating what to expect and do
        cTyp = (cCmd And &H3F) 'Get message type
        If cTyp = 10 Then
            bExp = True
        Else
            bExp = False
        End If
        If cCmd And &H40 Then 'see if incremntal Msg
            bInc = True
        Else
            bInc = False
        End If
        ' bClp must be taken from the message count before iLen is turned into the last index
        ' below. A count of 1 refreshes the panels for that output right away. Larger counts
        ' refresh everything once, after the loop.
        If iLen = 1 Then 'If a singleton update, this will be a rare incremntal update type
            bClp = True
        Else
            bClp = False
        End If
        If Not (cTyp = 0) And Not (cTyp = 10) Then
            Call RecordError("MsgRx_DecodeXmap", "Invalid MsgType Value(" & cTyp & ")", scERROR)
            Exit Sub
        End If
        '---------------------------------
        'Make sure we are scanning outputs
        '---------------------------------
        If iSi >= gcMAXOUTCHANS Then
            Call RecordError("MsgRx_DecodeXmap", "Invalid First Outpt Value(" & (iSi + 1) & ")", scERROR)
            Exit Sub
        End If
        '--------------------------------
        'Make sure the length is cool
        '--------------------------------
        If iLen > gcMAXOUTCHANS Then
            Call RecordError("MsgRx_DecodeXmap", "Invalid Outpt Count Value(" & iLen & ")", scERROR)
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'Outputs message not should be higher than the highest possible outpt
        '-------------------------------------------------------------------------------
        iDum = iSi + iLen
        ' Example: first output 100 and count 50 give 150, so outputs 100 to 149 are written. The
        ' end may not pass 8192.
        If iDum > gcMAXOUTCHANS Then
            Call RecordError("MsgRx_DecodeXmap", "Invalid Outpt First/Count Values(" & iLen & "/" & (iSi + 1) & ")", scERROR)
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'Outputs message should not be higher than allocated space in the global array
        '-------------------------------------------------------------------------------
        If iDum > xmap.iOutptCount Then
            Call RecordError("MsgRx_DecodeXmap", "Xmap resized for " & (iSi + 1 + iLen) & " Outputs", scERROR)
            ' xmap grows when the range passes its current size. The resize is logged through
            ' RecordError but decoding goes on.
            Call xmap.Resize(gcMAXINCHANS, iDum)
        End If
        iLen = iSi + iLen - 1
        '-------------------------------------------------------------------------------------------
        'iLen now represents the last item we with process, so scan the Rx msg until we have to stop
        '-------------------------------------------------------------------------------------------
        For iCnt = iSi To iLen
            '----------------------------------------------
            'Start processing the incoming characters
            '----------------------------------------------
            'get the total number of sources for this o/p
            '----------------------------------------------
            iSc = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            ' Only 64 sources are stored per output, but the loop below still reads every source
            ' so that the byte pointer stays in step with the message.
            If iSc > &H40& Then
                xmap.out(iCnt).iSrcCount = &H40&
            Else
                xmap.out(iCnt).iSrcCount = iSc
            End If
            '----------------------------------------------
            'Get the output priority (and power) level
            '----------------------------------------------
            cChr = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            ' Priority is stored as 0 or 1; any larger value becomes 1.
            If cChr > 1 Then
                xmap.out(iCnt).cPlvl = 1
            Else
                xmap.out(iCnt).cPlvl = cChr
            End If
            '----------------------------------------------
            'Get the Active Source id IF Bit2 of cChr is 1
            '----------------------------------------------
            iSc = iSc - 1
            For iLcnt = 0 To iSc
                '----------------------------------------------
                'Get the sources source type IF allowd by cChr
                '----------------------------------------------
                If bInc = True Then
                    cChr = baDecodeBuffer(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 1
                    If iLcnt < 64 Then
                        xmap.out(iCnt).srctype(iLcnt) = cChr
                    End If
                End If
                '----------------------------------------------
                'Get the sources channel id IF allowd by cChr
                '----------------------------------------------
                iDum = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
                If iLcnt < 64 Then
                    xmap.out(iCnt).chan(iLcnt) = iDum
                End If
                '----------------------------------------------
                'Get the sources gain value (8.8) IF allowd by cChr
                '----------------------------------------------
                iDum = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
                If iLcnt < 64 Then
                    xmap.out(iCnt).gain(iLcnt) = iDum
                End If
                '*********************************************************************************
                '*********************************************************************************
                '********************************************* *********************************
                '* THIS WORK NEVER CAME TO FRUITION, BUT MAY AS WELL BE ALLOWED TO STAY IN THE CODE
                '********************************************************************************
                '********************************************************************************
                'Get the sources DEVICE ID IF allowd by cChr
                If bExp Then
                    iDum = MsgRx_RxDecode14bInt(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 2
                    If iLcnt < 64 Then
                        ' &H3FFF is kept as it is. Any other id keeps only its low 13 bits (0 to
                        ' 8191).
                        If iDum = &H3FFF& Then
                            xmap.out(iCnt).devid(iLcnt) = iDum
                        Else
                            xmap.out(iCnt).devid(iLcnt) = iDum And &H1FFF&
                        End If
                    End If
                End If
            Next iLcnt
            '---------------------------------------------------------------------
            'Update regarding status of current selected source if we need to
            '---------------------------------------------------------------------
            If bClp = True Then
                If sysinfo.iStatus <> 0 Then
                    iActiveSrcIndex = 0
                    Call Panels_UpdateActiveChannel(&H3FFF, iCnt, &H3FFF, 3)
                    Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_XPOINT, iCnt)
                End If
            End If
            '---------------------------------------------------------------------------------
        Next iCnt
        '------------------------------------
        'If non incremental, mark msg n done
        '------------------------------------
        If bClp = False Then
            ' Only a message with more than one output clears the pending bit. A single-output
            ' update never completes the request.
            If sysinfo.iStatus <> 0 Then
                iActiveSrcIndex = 0
                Call Panels_UpdateActiveChannel(&H3FFF, &H3FFF, &H3FFF, 3)
                Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_XPOINT, &H3FFF)
            End If
            'Mark the group as done.
            lInfoReqBits1 = (lInfoReqBits1 And Not 128)
            FileIO.RecordSysLogItem("MsgRx_DecodeXmap", "Xpoint Map data was recvd from the server", eLogMessageType.scINFO)
        End If
        '-----------------------------------
        'If got past the crc's we know we have a good connection
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeXmap8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeXmap", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeAlpha------------
    Public Sub MsgRx_DecodeAlpha()
        'DESCR: we get this msg from the server in response to an inforequest for alpha
        'RPRTS: Nothing
        'ALTERS: File Based Error Logs
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim cChr, cMtyp, cSize, cMamt, cSsiz, cLabelChr As Byte
        ' Layout: type at 1 (10 input, 20 output, 30 opto, 40 relay), label size at 2, label count
        ' at 3, first label at 5. Each label is then its characters followed by a 14-bit channel
        ' id. All four types allow up to 8192 labels of exactly 8 characters, sent in one message
        ' starting at 0.
        Dim iSi, iDum, iMaxLabels, iNmbr As Integer
        Dim iCnt, iLab, iCnt2, iLab2 As Integer, sSave As String, iSave As Integer
        Dim iaPntr() As Integer, iaSpntr() As Integer, saAlphas() As String
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        Dim bTemp As Boolean
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeAlpha8888
        '--------------------------------
        If MsgRx_TestCsum = False Then
            Call RecordError("MsgRx_DecodeAlpha", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cMtyp = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        cSize = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the number of labels in the message
        iNmbr = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '--------------------------
        'Get the first label in the message
        '--------------------------
        iSi = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Get the total number of channels for this grp
        Select Case cMtyp
            'Select the command. This determines the max # of Labels, and the expected string size.
            'All MAX INPUT/OUTPUT "alpha labels" lists are always dimensioned to the maximum possible size
            Case gcALPHAS_INPT   'Input Alpha Labels
                '------------------------------
                'Switching to All Labels (inputs, outputs, opto, relay) are always 8 Chars
                '------------------------------
                iMaxLabels = gcMAXINCHANS
                cSsiz = gcSYSTEMLABEL_SIZE
            Case gcALPHAS_OUTPT   'Output Alpha Labels
                '------------------------------
                'Switching to All Labels (inputs, outputs, opto, relay) are always 8 Chars
                '------------------------------
                iMaxLabels = gcMAXOUTCHANS
                cSsiz = gcSYSTEMLABEL_SIZE
            Case gcALPHAS_OPTO   'Opto Alpha Labels
                '------------------------------
                'Switching to All Labels (inputs, outputs, opto, relay) are always 8 Chars
                '------------------------------
                iMaxLabels = gcMAXOPTOS
                cSsiz = gcSYSTEMLABEL_SIZE
            Case gcALPHAS_RELAY   'Relay Alpha Labels
                '------------------------------
                'Switching to All Labels (inputs, outputs, opto, relay) are always 8 Chars
                '------------------------------
                iMaxLabels = gcMAXRELAYS
                cSsiz = gcSYSTEMLABEL_SIZE
            Case Else
                'unused alhas requested from server or invalid info
                Exit Sub
        End Select
        '--------------------------------
        'make sure the label count is OK
        '--------------------------------
        If iNmbr < 1 Then
            Call RecordError("MsgRx_DecodeAlpha", "No Labels Included In The Messge", scERROR)
            Exit Sub
        ElseIf iNmbr > iMaxLabels Then
            Call RecordError("MsgRx_DecodeAlpha", "Invalid Label Count(" & _
                iNmbr & ") In Messge", scERROR)
            Exit Sub
        End If
        '----------------------------------------------
        'Make Sure The String Size Répresented Is Cool
        '-------------------------------------------------
        If cSize <> cSsiz Then
            Call RecordError("MsgRx_DecodeAlpha", "Invalid Label Size (" & _
                cSize & ") In Message", scERROR)
            Exit Sub
        End If
        '--------------------------
        'Make sure the first label is cool
        '--------------------------
        If iSi <> 0 Then
            Call RecordError("MsgRx_DecodeAlpha", "Invalid First (" & (iSi + 1) & _
                ") Label In Message", scERROR)
            Exit Sub
        End If
        '---------------------------
        'Init The Local Temp Arrays
        '---------------------------
        ReDim saAlphas(iNmbr)
        ReDim iaPntr(iNmbr)
        ReDim iaSpntr(iNmbr)
        '************************************************************************************
        'NOTE: This is now a fixed step with dynamic messages. Thus, it is extremely important
        'the reception array is prepopulated with the proper value for each alpha.
        '************************************************************************************
        '------------------------------------------------------
        'Get the alpha strings and page numbers for this group
        '------------------------------------------------------
        For iSi = 0 To iNmbr - 1
            '----------------------
            'Prep for next alpha
            '----------------------
            saAlphas(iSi) = ""
            '---------------------------
            'get the truncated alpha
            '---------------------------
            For cChr = 1 To cSize
                cLabelChr = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                saAlphas(iSi) = saAlphas(iSi) & ChrW(cLabelChr)
            Next cChr
            '---------------------------
            'get the associated page num
            '---------------------------
            iaPntr(iSi) = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
        Next iSi
        '------------------
        'Alpha sort the list
        '------------------
        For iCnt = 0 To iNmbr - 1
            For iLab = iCnt + 1 To iNmbr - 1
                ' Labels and ids are swapped together, so after the sort iaPntr(k) is the id of
                ' the k-th label in case-insensitive order.
                If UCase(saAlphas(iCnt)) > UCase(saAlphas(iLab)) Then
                    'record the swapped info
                    sSave = saAlphas(iCnt)
                    iSave = iaPntr(iCnt)
                    'do the swap
                    saAlphas(iCnt) = saAlphas(iLab)
                    iaPntr(iCnt) = iaPntr(iLab)
                    saAlphas(iLab) = sSave
                    iaPntr(iLab) = iSave
                End If
            Next iLab
        Next iCnt
        '-----------------------------------------
        'Load The Sort Pointer Array Right
        '-----------------------------------------
        For iCnt = 0 To iNmbr - 1
            iDum = iaPntr(iCnt)
            If iDum >= iMaxLabels Then
                Call RecordError("MsgRx_DecodeAlpha", "Chan Error Creating Reverse Sort Table", scERROR)
                Exit Sub
            End If
            ' The reverse table maps an id to its position. Example: DRUM, BASS, CUE with ids 0,
            ' 1, 2 sort to BASS, CUE, DRUM. That gives iaPntr 1, 2, 0 and iaSpntr 2, 0, 1.
            iaSpntr(iDum) = iCnt
        Next iCnt
        '--------------------------------
        'Move the new alphas into place
        'NOTE,cSaize is at least one higher
        'than the request since the device
        '"reports" a digit larger than it stores
        'and this makes space for the NULL term
        '---------------------------------------
        Select Case cMtyp
            Case gcALPHAS_INPT   'Input Alpha Labels
                lInfoReqBits1 = (lInfoReqBits1 And Not 256)
                ' ReDim Preserve keeps existing channel data up to the new count and drops
                ' channels beyond it.
                ReDim Preserve inchan(iNmbr - 1)
                ' The global takes the same array object as saAlphas, so the Off entry written
                ' below lands in the global table.
                saInptAlphas = saAlphas
                iaInptSort = iaPntr
                iaInptSortR = iaSpntr
                ' iNumIns counts real inputs only. The Off entry at index iNmbr is outside that
                ' count.
                sysinfo.iNumIns = iNmbr
                'add the NO_INPT_PRES ITEM
                saInptAlphas(iNmbr) = "  Off   "
                ' The Off entry maps to &H3FFF and always sits last in the order, after every real
                ' label, because it was not part of the sort.
                iaInptSort(iNmbr) = gcNOTDEFINED
                iaInptSortR(iNmbr) = iNmbr
                FileIO.RecordSysLogItem("MsgRx_DecodeAlpha", "Input Alpha Labels data was recvd from the server", eLogMessageType.scINFO)
                If sysinfo.iStatus <> 0 Then
                    Call Panels_UpdatePanelAlphas(cMtyp)
                    Call Buttons_UpdateButtonData(&H3FFF)
                End If
            Case gcALPHAS_OUTPT   'Output Alpha Labels
                lInfoReqBits1 = (lInfoReqBits1 And Not 512)
                ReDim Preserve outchan(iNmbr - 1)
                saOutptAlphas = saAlphas
                iaOutptSort = iaPntr
                iaOutptSortR = iaSpntr
                sysinfo.iNumOuts = iNmbr
                'add the SELECT_ITEM
                saOutptAlphas(iNmbr) = "  Off   "
                iaOutptSort(iNmbr) = gcNOTDEFINED
                iaOutptSortR(iNmbr) = iNmbr
                FileIO.RecordSysLogItem("MsgRx_DecodeAlpha", "Output Alpha Labels data was recvd from the server", eLogMessageType.scINFO)
                If sysinfo.iStatus <> 0 Then
                    Call Panels_UpdatePanelAlphas(cMtyp)
                    Call Buttons_UpdateButtonData(&H3FFF)
                End If
            Case gcALPHAS_OPTO   'Opto Alpha Labels
                lInfoReqBits1 = (lInfoReqBits1 And Not 16777216)
                ReDim Preserve optocfg(iNmbr - 1)
                For iLab = 0 To iNmbr - 1
                    optocfg(iLab).iMomTimer = 0 'This is expected to be overwritten when a confi msg is recvd
                Next iLab
                sysinfo.iNumOptos = iNmbr
                saOptoAlphas = saAlphas
                iaOptoSort = iaPntr
                iaOptoSortR = iaSpntr
                'add the NO_CTL_OPTO item
                saOptoAlphas(iNmbr) = "  None  "
                iaOptoSort(iNmbr) = gcNOTDEFINED
                iaOptoSortR(iNmbr) = iNmbr
                FileIO.RecordSysLogItem("MsgRx_DecodeAlpha", "Opto Alpha Labels data was recvd from the server", eLogMessageType.scINFO)
                If sysinfo.iStatus <> 0 Then
                    Call Panels_UpdatePanelAlphas(cMtyp)
                    Call Buttons_UpdateButtonData(&H3FFF)
                End If
            Case gcALPHAS_RELAY   'Relay Alpha Labels
                lInfoReqBits1 = (lInfoReqBits1 And Not 33554432)
                ' Relays get no extra entry. The local arrays are trimmed to the label count
                ' before they are handed over.
                ReDim Preserve saAlphas(iNmbr - 1)
                ReDim Preserve iaPntr(iNmbr - 1)
                ReDim Preserve iaSpntr(iNmbr - 1)
                ReDim Preserve relaycfg(iNmbr - 1)
                For iLab = 0 To iNmbr - 1
                    relaycfg(iLab).iMomTimer = 0 'This is expected to be overwritten when a confi msg is recvd
                Next iLab
                sysinfo.iNumRelays = iNmbr
                saRelayAlphas = saAlphas
                iaRelaySort = iaPntr
                iaRelaySortR = iaSpntr
                FileIO.RecordSysLogItem("MsgRx_DecodeAlpha", "Relay Alpha Labels data was recvd from the server", eLogMessageType.scINFO)
                If sysinfo.iStatus <> 0 Then
                    Call Panels_UpdatePanelAlphas(cMtyp)
                    Call Buttons_UpdateButtonData(&H3FFF)
                End If
        End Select
        '-----------------------------------
        'If got past the crc's we know we have a good connection
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '------------------------
MsgRx_DecodeAlpha8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeAlpha", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeStLinks------------
    Public Sub MsgRx_DecodeStLinks()
        'DESCR: we get this msg from the server in response to an info request for
        'stereo links, which are subject to change at any time
        'RPRTS: Nothing
        'ALTERS: inchan[].cSlink, outchan[].cSlink
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim cCmd, cMtyp, cSlink As Byte
        ' Layout: type at 1 (10 inputs, 20 outputs), count at 2, first at 4, then one link byte
        ' per channel. The count must equal the current inchan or outchan length, which
        ' MsgRx_DecodeAlpha sets from the label count. A message that does not match is rejected.
        Dim iCnt, iSi, iCnt2, iMaxCount, iCount As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeStLinks8888
        '-------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeStLinks", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the total number of items for EC10 or ECS11
        Select Case cCmd
            Case 10   'stereo i/p links
                iMaxCount = gcMAXINCHANS
                iCount = inchan.Length
            Case 20   'stereo o/p links
                iMaxCount = gcMAXOUTCHANS
                iCount = outchan.Length
            Case Else
                Call RecordError("MsgRx_DecodeStLinks", _
                    "Invalid Stereo Link Msg Type(" & cCmd, scERROR)
                Exit Sub
        End Select
        '----------------------------------------------
        'Get the total number of xlink entries for Stereo links
        '----------------------------------------------
        iCnt = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '--------------------------------------------
        'Get the starting point for this Stereo Link message
        iSi = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '--------------------------------------------
        'Make sure the count looks OK
        If iCnt < 1 Then
            Call RecordError("MsgRx_DecodeStLinks", _
                "No Stereo Links Included In The Messge", scERROR)
            Exit Sub
        ElseIf iCnt > iMaxCount Then
            Call RecordError("MsgRx_DecodeStLinks", _
                "Invalid Stereo Link Count(" & iCnt & ") In Messge", scERROR)
            Exit Sub
        ElseIf iCnt <> iCount Then
            Call RecordError("MsgRx_DecodeStLinks", _
                "Invalid Stereo Link Count(" & iCnt & ") In Messge", scERROR)
            Exit Sub
        End If
        '----------------------------
        'FIRST Entry Can Be abt 8k-1
        '----------------------------
        If iSi <> 0 Then
            Call RecordError("MsgRx_DecodeStLinks", _
                "Invalid First (" & (iSi + 1) & ") Stereo Link In Message", scERROR)
            Exit Sub
        End If
        '-------------------------
        ' Process The Stereo Link s
        ' from the server
        '-------------------------
        For iCnt2 = iSi To iCnt - 1
            '--------------------------------
            'get the actual Stereo Link status
            '--------------------------------
            cSlink = baDecodeBuffer(lCurrBytePntr) 'grab the status
            lCurrBytePntr = lCurrBytePntr + 1
            '----------------------------
            'SET Stereo Link status
            '----------------------------
            Select Case cCmd
                Case 10   'Update stereo i/p links
                    inchan(iCnt2).cSlink = cSlink
                Case 20   'Update stereo O/p links
                    outchan(iCnt2).cSlink = cSlink
            End Select
        Next iCnt2
        Select Case cCmd
            Case 10   'Update stereo i/p links
                lInfoReqBits1 = (lInfoReqBits1 And Not 1024)
                FileIO.RecordSysLogItem("MsgRx_DecodeStLinks", _
                    "Stereo Input Links data was recvd from the server", eLogMessageType.scINFO)
            Case 20   'Update stereo O/p links
                lInfoReqBits1 = (lInfoReqBits1 And Not 2048)
                FileIO.RecordSysLogItem("MsgRx_DecodeStLinks", _
                    "Stereo Output Links data was recvd from the server", eLogMessageType.scINFO)
        End Select
        '-----------------------------------
        'If got past the crc's we know we have a good connection
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeStLinks8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeStLinks", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeBtnTemplates------------
    Public Sub MsgRx_DecodeBtnTemplates()
        'DESCR: Decodes alllthe Button Templates from the servers
        'RPRTS: Nothing
        'ALTERS: Nothing
        'CALLED BY: MsgRx_CheckRecvd
        'CALLS: none
        Dim cCmd, cChr, cBytesLabel, cSize, cLabelChr As Byte
        ' Layout: byte 1 is skipped and byte 2 must be 82. Then come total templates, templates in
        ' this message and first template (14-bit each), the button label size and the template
        ' label size. Each template has its label, 14-bit options and a 14-bit button count. Each
        ' button has type, options, item1 and item2 (14-bit each), plus its label.
        Dim iAp, iCnt, iLcnt, iSize, iEnd, iOption, iBtnCount As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeBtnTemplates8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            Call RecordError("MsgRx_DecodeBtnTemplates", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        lCurrBytePntr = 2
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If cCmd <> gcSPTEMPLATES Then Exit Sub
        '-----------------------------------------
        'Total Number of Items
        '-----------------------------------------
        iAp = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Number of Items In This Msg
        '-----------------------------------------
        iCnt = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Starting Offset
        '-----------------------------------------
        iSize = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Display Bytes Per Label
        '-----------------------------------------
        cBytesLabel = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Max Bytes Per Label
        '-----------------------------------------
        cSize = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Init btn array
        '-----------------------------------------
        If bdata.Length <> iAp Then
            ' bdata is resized to the total and existing templates are kept, so one message may
            ' fill only part of it.
            ReDim Preserve bdata(iAp - 1)
        End If
        '-----------------------------------------
        'Grab The Presets In Sequence
        '-----------------------------------------
        iEnd = iSize + iCnt
        ' Templates past index 1023 are not read. Example: first 1000 and count 40 stop at 1023.
        If iEnd > gcMAXBTNTEMPLATES Then
            iEnd = gcMAXBTNTEMPLATES
        End If
        For iLcnt = iSize To iEnd - 1
            bdata(iLcnt).sLabel = ""
            '------------------------------------------------
            'Grab the actual names out of each data block
            'Get the full string size from the server, but
            'only save the chars we can actually display
            '------------------------------------------------
            For cChr = 0 To cSize - 1
                cLabelChr = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                ' Only the first 32 template label characters and the first 8 button label
                ' characters are kept, but all the bytes are read.
                If cChr < gcBTNTEMPLATELABEL_MAXSIZE Then
                    bdata(iLcnt).sLabel = bdata(iLcnt).sLabel & ChrW(cLabelChr)
                End If
            Next cChr
            '------------------------------------------------
            'Grab button options, if any
            '------------------------------------------------
            iOption = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            bdata(iLcnt).iOptions = iOption
            '------------------------------------------------
            'Grab number of individual buttons in the template
            '------------------------------------------------
            iBtnCount = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            ' At most 32 buttons are stored per template. A count of 0 leaves btn empty.
            If iBtnCount > 32 Then
                ReDim bdata(iLcnt).btn(32 - 1)
                bdata(iLcnt).iBtnCount = 32
            Else
                ReDim bdata(iLcnt).btn(iBtnCount - 1)
                bdata(iLcnt).iBtnCount = iBtnCount
            End If
            '------------------------------------------------
            'Grab the button definitions
            '------------------------------------------------
            For iCnt = 0 To iBtnCount - 1
                If iCnt >= 32 Then
                    lCurrBytePntr = lCurrBytePntr + cBytesLabel + 8
                Else
                    '---------------------------------------
                    'Grab button type
                    '--------------------------------------
                    iOption = MsgRx_RxDecode14bInt(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 2
                    bdata(iLcnt).btn(iCnt).iType = iOption
                    '------------------------------------------------
                    'Grab button options, if any
                    '------------------------------------------------
                    iOption = MsgRx_RxDecode14bInt(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 2
                    bdata(iLcnt).btn(iCnt).iOptions = iOption
                    '------------------------------------------------
                    'Grab button item1, if any
                    '------------------------------------------------
                    iOption = MsgRx_RxDecode14bInt(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 2
                    bdata(iLcnt).btn(iCnt).iItem1 = iOption
                    '--------------------------------------
                    'Grab button item2, if any
                    '--------------------------------------
                    iOption = MsgRx_RxDecode14bInt(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 2
                    bdata(iLcnt).btn(iCnt).iItem2 = iOption
                    '------------------------------------------------
                    'Grab the actual names out of each data block
                    'Get the full string size from the server, but
                    'only save the chars we can actually display
                    '------------------------------------------------
                    bdata(iLcnt).btn(iCnt).sLabel = ""
                    For cChr = 0 To cBytesLabel - 1
                        cLabelChr = baDecodeBuffer(lCurrBytePntr)
                        lCurrBytePntr = lCurrBytePntr + 1
                        If cChr < 8 Then
                            bdata(iLcnt).btn(iCnt).sLabel = bdata(iLcnt).btn(iCnt).sLabel & ChrW(cLabelChr)
                        End If
                    Next cChr
                End If
            Next iCnt
        Next iLcnt
        '--------------------------------------
        'Clear the flag bit
        lInfoReqBits3 = (lInfoReqBits3 And Not 8)
        '--------------------------------------
        'Force any button page updates and tally updates
        If sysinfo.iStatus <> 0 Then
            Call Buttons_UpdateButtonData(&H3FFF)
            Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_ALL,
                &H3FFF)
        End If
        '----------------------------------
        'make the info available to display
        FileIO.RecordSysLogItem("MsgRx_DecodeBtnTemplates", _
            "Button Templates data was recvd from the server", eLogMessageType.scINFO)
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '-----------------------
MsgRx_DecodeBtnTemplates8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeBtnTemplates", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeVerInfo------------
    Public Sub MsgRx_DecodeVerInfo()
        'DESCR: Decodes The current version info of the Addressable MCU being uset with
        'This Implementation of MultiPanel EX
        'RPRTS: Nothing
        'ALTERS: Nothing
        'CALLED BY: MsgRx_CheckRecvd
        'CALLS: none
        Dim II, K As Integer
        ' Layout: vendor byte at 1, which must be 0, and structure count at 2. If that count is
        ' not zero, next come an array item number, a 14-bit lead element, the entry count and a
        ' start index. Entries follow, each a 14-bit module type, a length byte and the string.
        ' When a type does not match, its string and two nested lists of entries are skipped
        ' before the next entry.
        Dim cMtyp, iVtyp As Byte
        Dim iTempModuleType, iTempModuleElement, iSubCount As Integer
        Dim iTempVerNmbr_1, iTempVerNmbr_2, iTempVerNmbr_3, iTempVerNmbr_4 As Integer
        Dim iCnt, iLcnt, iLCnt2, iSi, iDum, iDumLength As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim iEntryModuleType As Integer
        Dim sTempString As String
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeVerInfo8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            Call RecordError("MsgRx_DecodeVerInfo", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'MULTIMODULE VERSION INFO
        '----------------------------------------------
        'My initial dev system had a single MCU in the pkg #2.0.1.2, which I name element #0
        '-----------------------------------------
        lCurrBytePntr = 1
        'Vendor code is 0. Assume we're the only vendor for now.
        cMtyp = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        ' A nonzero vendor leaves the version data and the pending bit unchanged.
        If cMtyp <> 0 Then Exit Sub	'bail out since we aren't dealing with us even though

        'Get # of Version Info Structures Included into this Message
        '-----------------------------------------
        iVtyp = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If iVtyp < 1 Then	'If zero version info is available from the box, clear the existing array
            ' With no structures the version is cleared to an empty string and &H3FFF numbers, and
            ' the pending bit is still cleared below.
            sysinfo.ver_mcu.sVerString = ""
            sysinfo.ver_mcu.iModuleType = gcNOTDEFINED
            sysinfo.ver_mcu.iVerNmbr_1 = gcNOTDEFINED
            sysinfo.ver_mcu.iVerNmbr_2 = gcNOTDEFINED
            sysinfo.ver_mcu.iVerNmbr_3 = gcNOTDEFINED
            sysinfo.ver_mcu.iVerNmbr_4 = gcNOTDEFINED
        Else    ' Find the version info we want from the data in this message
            '--------------------------------------------
            'This is where the serious demux begins Hang On!
            '--------------------------------------------
            'First get the array item number we're loading
            iVtyp = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            'Now get the lead item number
            iTempModuleElement = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            'Get the # of version info structures included in this array
            iSi = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            ' With no entries this exits without clearing the pending bit.
            If iSi < 1 Then Exit Sub 'bail out, no data is coming

            'This # (equal to iSi) indicates which module we want to get from the MCU
            'Single MCU Based Version Data is Module Type =6021
            If iSi = 1 Then
                ' One entry selects module type 6021 and more than one selects 2020. Only the
                ' entry with that type is stored.
                iTempModuleType = 6021
            Else 'this shold be a Panel Ver Info
                iTempModuleType = 2020
            End If

            'Now the actual type we want is stated, get and save the version data for it
            'Get String Count
            iVtyp = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            'Rather than skipping, we parse the string indicating the max possible string
            'has been returnedby the package, not the total string. Thus, we have to grab
            'each valid item and char value.
            For iDum = iVtyp To iSi - 1
                'get the next module type
                iEntryModuleType = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
                'Get version string length returned for this version info item
                iDumLength = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                If iEntryModuleType = iTempModuleType Then
                    'if the item is for is is, grab it, not, just skip it.
                    '----------------------
                    'Now get the version string itself
                    '----------------------
                    sTempString = ""
                    For iLcnt = 0 To iDumLength - 1
                        'Get each char of the actual string and store it in the count until iDumLength number of chars collected
                        sTempString = sTempString & ChrW(baDecodeBuffer(lCurrBytePntr))
                        lCurrBytePntr = lCurrBytePntr + 1
                    Next iLcnt
                    sysinfo.ver_mcu.iModuleType = iTempModuleType
                    sysinfo.ver_mcu.sVerString = sTempString
                    ' The string has to be in sysinfo.ver_mcu before this call, because
                    ' MsgRx_ParseVersionInfo(0) reads it from there.
                    Call MsgRx_ParseVersionInfo(0)
                    Exit For
                Else
                    lCurrBytePntr = lCurrBytePntr + iDumLength
                End If
                'get array element count
                iCnt = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                'get 1st element item no
                iTempModuleElement = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                For K = iTempModuleElement To iCnt - 1
                    'get the next module type
                    lCurrBytePntr = lCurrBytePntr + 2
                    'Get version string length returned for this version info item
                    iDumLength = baDecodeBuffer(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 1
                    lCurrBytePntr = lCurrBytePntr + iDumLength
                Next K
                'get array element count for sensor versions
                iCnt = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                'get 1st element item no
                iTempModuleElement = baDecodeBuffer(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 1
                For II = iTempModuleElement To iCnt - 1
                    'get 1st remote module element count
                    lCurrBytePntr = lCurrBytePntr + 2
                    iSubCount = baDecodeBuffer(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 1
                    'get 1st element item no
                    iTempModuleElement = baDecodeBuffer(lCurrBytePntr)
                    lCurrBytePntr = lCurrBytePntr + 1
                    For iLCnt2 = iTempModuleElement To iSubCount - 1
                        lCurrBytePntr = lCurrBytePntr + 2
                        'Get version string length returned for this version info item
                        iVtyp = baDecodeBuffer(lCurrBytePntr)
                        lCurrBytePntr = lCurrBytePntr + 1
                        lCurrBytePntr = lCurrBytePntr + iVtyp
                    Next iLCnt2
                Next II
            Next iDum
        End If
        'Remove the ActiveAddressable MCU status report
        lInfoReqBits1 = (lInfoReqBits1 And Not 4)
        'Record the log item
        FileIO.RecordSysLogItem("MsgRx_DecodeVerInfo", "Version information was recvd from the server", eLogMessageType.scINFO)
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '-----------------------
MsgRx_DecodeVerInfo8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeVerInfo", sDbgMsg, scERROR)
        End If
        '-----------------------

    End Sub

    '-------------- MsgRx_ParseVersionInfo------------
    Public Sub MsgRx_ParseVersionInfo(ByVal iType As Integer)
        'DESCR: Splits the dotted version string of the MCU or the server into its numbers
        'RPRTS: Nothing
        'ALTERS: sysinfo.ver_mcu or sysinfo.ver_serv version numbers
        'CALLED BY: MsgRx_DecodeVerInfo
        'CALLS: none
        Dim iInsertPtr, bDotPos, iBnds, iPrev As Byte
        ' This splits a dotted string into at most four numbers with Val, and fields not present
        ' stay &H3FFF. Type 0 is the MCU version and 100 the server version; any other type does
        ' nothing. There is no error handler here, so any error goes to the caller's handler.
        Dim sTempString As String
        Dim iaTemp(3) As Integer
        Dim iDum As Integer
        Dim sBuff As String
        '-----------------------------------------
        If iType = 0 Then
            sBuff = sysinfo.ver_mcu.sVerString
        ElseIf iType = 100 Then
            sBuff = sysinfo.ver_serv.sVerString
        Else
            Exit Sub
        End If
        'Clear the version array contents before processing a new version
        iaTemp(0) = gcNOTDEFINED
        iaTemp(1) = gcNOTDEFINED
        iaTemp(2) = gcNOTDEFINED
        iaTemp(3) = gcNOTDEFINED
        bDotPos = 0
        iInsertPtr = 0
        iBnds = 1
        sTempString = ""
        iDum = Len(sBuff)
        bDotPos = InStr(sBuff, ".")
        Do While bDotPos > 0
            sTempString = Mid$(sBuff, iBnds, bDotPos - iBnds)
            iaTemp(iInsertPtr) = Val(sTempString)
            iInsertPtr = iInsertPtr + 1
            iBnds = bDotPos + 1
            bDotPos = InStr(iBnds, sBuff, ".")
        Loop
        sTempString = Mid$(sBuff, iBnds, iDum - iBnds + 1)
        iaTemp(iInsertPtr) = Val(sTempString)
        'Get a local copy of the new version to save as the curret version
        If iType = 0 Then
            sysinfo.ver_mcu.iVerNmbr_1 = iaTemp(0)
            sysinfo.ver_mcu.iVerNmbr_2 = iaTemp(1)
            sysinfo.ver_mcu.iVerNmbr_3 = iaTemp(2)
            sysinfo.ver_mcu.iVerNmbr_4 = iaTemp(3)
        ElseIf iType = 100 Then
            sysinfo.ver_serv.iVerNmbr_1 = iaTemp(0)
            sysinfo.ver_serv.iVerNmbr_2 = iaTemp(1)
            sysinfo.ver_serv.iVerNmbr_3 = iaTemp(2)
            sysinfo.ver_serv.iVerNmbr_4 = iaTemp(3)
        End If
    End Sub

    '-------------- MsgRx_DeccodeDevIdInfo------------
    Public Sub MsgRx_DecodeDevIdInf()
        'DESCR: Decodes things like last source seen on a control (panel) id, chan id, id text, etc.
        'RPRTS: Nothing
        'ALTERS: Nothing
        'CALLED BY: MsgRx_CheckRecvd
        'CALLS: none
        Dim ucRecSelMtyp As Byte
        Dim cCmd, cEntrySize, cSrcType, cSourceOptions As Byte
        ' Layout: byte 1 is skipped, command at 2, entry count at 3, and command 0 adds a 14-bit
        ' first id. Next come a type byte and a size byte. Each entry has an optional 14-bit id
        ' (commands 1 and 2), then 14-bit active source, trim, fader and pan, then a source type
        ' byte and an options byte.
        Dim iSi, iAid, iSc, iCnt, iCnt2, iMaxEntries As Integer
        Dim iActiveSrc, iFader, iTrim, iPan, iHwId, iDum As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeDevIdInf8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            Call RecordError("MsgRx_DecodeDevIdInf", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 2
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Get the total entuies for this message
        iMaxEntries = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'If the Recv'd msg is for all devs, get the starting point
        If cCmd = 0 Then
            'Get the starting point for this EC05 message
            iSi = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            ' For command 0 the count becomes an end index. Example: first 10 and count 5 cover
            ' ids 10 to 14. The end is capped at 8192.
            iMaxEntries = iMaxEntries + iSi
        Else
            iSi = 0
        End If
        '--------------------------------------------
        If iMaxEntries < 1 Then
            Exit Sub
        ElseIf iMaxEntries > gcMAXDEVICEIDS Then
            iMaxEntries = gcMAXDEVICEIDS
        End If
        '----------------------------------
        'Get the type of id being updated
        ucRecSelMtyp = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '----------------------------------------------
        'Get the number of bytes in the data for each id
        cEntrySize = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-------------------------------
        For iCnt = iSi To iMaxEntries - 1
            '----------------------------
            'Get the xpoint info
            '----------------------------
            If cCmd = 1 Or cCmd = 2 Then
                'Get the id to be modified
                iAid = MsgRx_RxDecode14bInt(lCurrBytePntr)
                lCurrBytePntr = lCurrBytePntr + 2
            Else
                ' When entries carry no id, the ids run in sequence from the first index.
                iAid = iCnt
            End If
            '----------------------------
            iActiveSrc = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            iTrim = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            iFader = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            iPan = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            cSrcType = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            cSourceOptions = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            '----------------------------
            'Record Only if device is locally defined
            If iAid < devid.Length Then
                ' Entries for ids beyond devid are still read in full but are not stored. Active
                ' sources of 8192 or more become &H3FFF, and fader or pan values of 1264 or more
                ' become 1024.
                If iActiveSrc < gcMAXINCHANS Then
                    devid(iAid).iActiveSrc = iActiveSrc
                Else
                    devid(iAid).iActiveSrc = gcNOTDEFINED
                End If
                If iFader < gcMAXGAIN Then
                    devid(iAid).iFader = iFader
                Else
                    devid(iAid).iFader = gcUNITYGAIN
                End If
                'Trim is never dynamic
                devid(iAid).iTrim = gcUNITYGAIN
                If iPan < 1264 Then
                    devid(iAid).iPan = iPan
                Else
                    devid(iAid).iPan = 1024
                End If
                devid(iAid).cSourceOptions = cSourceOptions
                'If needed, update any panel who is monitoring this stat
                If cCmd = 1 Then
                    ' Only command 1 refreshes panels and buttons per entry. Command 0 refreshes
                    ' once after the loop when iStatus is 1, and only command 0 clears the pending
                    ' bit.
                    Call Panels_UpdateActiveChannel(&H3FFF, &H3FFF, iAid, 4)
                    'Its up to the panel to know if this item is relavent here.
                    Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_DEVIDSRCSEL, iAid)
                End If
            End If
        Next iCnt
        '--------------------------------------------
        'Update regarding status of current selected source if we need to. 
        '-------------------------------------------------------------------
        If sysinfo.iStatus = 1 And cCmd = 0 Then
            Call Panels_UpdateActiveChannel(&H3FFF, &H3FFF, &H3FFF, 4)
        End If
        '---------------------
        'Done Part of Init
        If cCmd = 0 Then
            lInfoReqBits2 = (lInfoReqBits2 And Not 256)
            FileIO.RecordSysLogItem("MsgRx_DecodeDevIdInf", "Device ID information was recvd from the server", eLogMessageType.scINFO)
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '-----------------------
MsgRx_DecodeDevIdInf8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeDevIdInf", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeGain------------
    Public Sub MsgRx_DecodeGain(ByVal bIsDemoMsg As Boolean)
        'DESCR: we get this msg from the server in response to an infor request forf the gainof an channel
        'RPRTS: the gain of 1 output (id chan), no other data is affected
        'ALTERS: one entry in the outmix gain structure
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim cFu As Byte
        ' Layout: the command is at 1, or at 3 in a demo message, whose bytes 1 and 2 hold the
        ' demo code. Then come the type, count and first output (14-bit each), and one 14-bit gain
        ' per output. Only commands with bit 0 set and type 15 are used.
        Dim cCmd As Byte, [cType] As Byte, cTest As Byte
        Dim iCnt As Integer, iBulkLoad As Integer, iTestPtr As Integer
        Dim iPntr, iNest, iNum, iVar As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeGain8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            Call RecordError("MsgRx_DecodeGain", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------
        'Set the pointer to the command based on if we have a demo msg or a regular one
        '-----------------------------------------------------------------------------------
        If bIsDemoMsg = True Then
            lCurrBytePntr = 3
        Else
            lCurrBytePntr = 1
        End If
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------------------------------------------------------
        'If the bit0 in the command is a 0, we have a gain value with a starting
        'channel value which follows. If the bit0 is a 1, the message only includes
        'the starting channel value of a singleton gain which has been changed.
        '-----------------------------------------------------------------------------------------
        If (Not cCmd) And &H1 Then
            'reject incremental updates durring system init
            Exit Sub
        End If
        [cType] = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '----------------------------------------------------------------------------
        'Make Sure Entry Length is OK
        'Normally I check this against the data avaiable to make it readable. However,
        'the server sends gains values to this box as Bytes and not as ints, thus this
        'has unfortinently no numeric relation to the total msg length. Thus, if I do the
        'standard check, most gain msgs fail everytime. So unfortunatly, I have to rely
        'on just trusting the server to know what the hell its doing, and try not to verify
        'a length vs data check.
        '----------------------------------------------------------------------------
        'Make Sure The Channel Count Répresented Is Cool
        '----------------------------------------------------------------------------
        If [cType] <> gcGSTAGE_DSPMASTERMIXOUTPTLVL Then
            'reject non DSP mixer gains during system init
            Exit Sub
        End If
        '----------------------------
        'Get the Total count
        iNum = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        If iNum > sysinfo.iNumOuts Then iNum = sysinfo.iNumOuts
        ' A count of 32 or more is a bulk load. Per-channel panel updates are skipped, one full
        ' update runs after the loop, and the pending bit is cleared. The count was already capped
        ' at iNumOuts, so with fewer than 32 outputs in the system this path never clears the bit.
        If iNum < 32 Then
            iBulkLoad = 0
        Else
            iBulkLoad = 1
        End If
        '-------------------------------------------------
        'First A starting point so, start there
        'if the msg was longer than the msg grp 0x55 bytes
        'you can break it into multiple message.
        '--------------------------------------------
        iPntr = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        If iPntr >= sysinfo.iNumOuts Then
            sDbgMsg = "Invalid Starting Channel(" & Str(iPntr) & _
                ") - SysSize(" & Str(sysinfo.iNumOuts) & ") Outputs"
            Call RecordError("MsgRx_DecodeGain", sDbgMsg, scERROR)
            Exit Sub
        End If
        '----------------------------------
        'Make sure the data avail or allowed
        '----------------------------------
        iNum = iNum + iPntr
        If iNum > sysinfo.iNumOuts Then
            iNum = sysinfo.iNumOuts
        End If
        iTestPtr = outchan.Length
        ' outchan must be at least as long as the end index. MsgRx_DecodeAlpha sizes it from the
        ' output labels.
        If iTestPtr < iNum Then
            sDbgMsg = "Gain Storage Size Mismatch(" & Str(iTestPtr) & _
                ") - SysSize(" & Str(sysinfo.iNumOuts) & ") Outputs"
            Call RecordError("MsgRx_DecodeGain", sDbgMsg, scERROR)
            Exit Sub
        End If
        '----------------------------
        'DO THE GAINS!
        '----------------------------
        For iNest = iPntr To iNum - 1
            iVar = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            outchan(iNest).iDSPMixOutgain = iVar
            'Don't update the gain screen while in the middle of a drag, or we get a cheap ugly thing
            If iBulkLoad = 0 AndAlso (iGainFaderUpdateDelay = 0) Then
                Call Panels_UpdateGainValue(iNest)
            End If
        Next iNest
        '---------------------------
        'Message has been processed
        If iBulkLoad Then
            'Only do the CLP group update if a single item was updated not if a msg was recvd
            'Mark the group as done.
            If iGainFaderUpdateDelay = 0 Then
                Call Panels_UpdateGainValue(&H3FFF)
            End If
            lInfoReqBits1 = (lInfoReqBits1 And Not 32768)
            FileIO.RecordSysLogItem("MsgRx_DecodeGain", _
                "DSP Mixer Output Gain init data was recvd from the server", eLogMessageType.scINFO)
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeGain8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeGain", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeAdvGain------------
    Public Sub MsgRx_DecodeAdvGain(ByVal bIsDemoMsg As Boolean)
        'DESCR: we get this msg from the server in response to an infor request forf the gainof an channel
        'RPRTS: the gain of 1 output (id chan), no other data is affected
        'ALTERS: one entry in the outmix gain structure
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim cCmd As Byte, cVar, cLntlds As Byte, cChdr, cMtyp As Byte
        ' Layout: byte 1 is skipped, and the command is at 2 (4 in a demo message). Bit &H40 must
        ' be set, and the low 4 bits pick the form: 10 for the full gain list, 0 for an entry
        ' list. An entry list has an entry count byte. Each entry then has a flags byte, a type
        ' byte, a 14-bit gain and a 14-bit output, plus 2 bytes if flag &H2 is set and 1 byte if
        ' flag &H4 is set. Example: flags 6 make an entry 9 bytes.
        Dim cFu As Byte, cTest As Byte
        Dim iCnt, iPntr, iNum, iEntryCount As Integer
        Dim cTestMsgType As Byte
        Dim cEntryFlags As Byte
        Dim iGainValue As Integer
        Dim cGainSrcOptions As Byte
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeAdvGain8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeAdvGain", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------
        'Set the pointer to the command based on if we have a demo msg or a regular one
        '-----------------------------------------------------------------------------------
        If bIsDemoMsg = True Then
            lCurrBytePntr = 4
        Else
            lCurrBytePntr = 2
        End If
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If (Not cCmd) And &H40 Then
            'reject incremental updates durring system init
            Exit Sub
        End If
        cCmd = (cCmd And &HF&)
        If cCmd = 10 Then
            'I KNOW THE SIZE IS LOCKED, DO IN ACTUAL INIT MSG SUB
            Call MsgRx_ProcSysGainInitMsg(bIsDemoMsg)
            Exit Sub
        ElseIf cCmd <> 0 Then
            'Don't know what this is so, ugnore it and wait for the init msg
            Exit Sub
        End If
        iEntryCount = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If iEntryCount < 1 Then
            'Msg must lack a survivor
            Exit Sub
        End If
        '----------------------------------------------------------------------------------------------
        'Process gain info remains here for incr update
        '----------------------------------------------------------------------------------------------
        iNum = outchan.Length
        For iCnt = 0 To iEntryCount - 1
            cEntryFlags = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            cMtyp = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            iGainValue = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            iPntr = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            If (cEntryFlags And &H2) Then
                'Skip The Source ID
                lCurrBytePntr = lCurrBytePntr + 2
            End If
            If (cEntryFlags And &H4) Then
                'Skip The Source Type
                lCurrBytePntr = lCurrBytePntr + 1
            End If
            If cMtyp = gcGSTAGE_DSPMASTERMIXOUTPTLVL Then  'Only care about DSP Mixer Update
                ' Entries of other types or for unknown outputs are still read, so the pointer
                ' stays aligned.
                If iPntr < iNum Then    'make sure we know about this chan id
                    outchan(iPntr).iDSPMixOutgain = iGainValue
                    If iGainFaderUpdateDelay = 0 Then
                        Call Panels_UpdateGainValue(iPntr)
                    End If
                End If
            End If
        Next iCnt
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeAdvGain8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeAdvGain", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- PrsXmitMsgGrpGainInitMsg------------
    Public Sub MsgRx_ProcSysGainInitMsg(ByVal bIsDemoMsg As Boolean)
        'DESCR: we get this msg from the server in response to an info request forf the gain
        'of all channels, its ussually to do this one time. During operatio, the gain of
        'anychannel is given rarely (if ever) in this format.
        'RPRTS: Nothing
        'ALTERS: outmxgn[]
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim cCmd, [cType] As Byte
        ' This is called from MsgRx_DecodeAdvGain after its checksum test, so no test is done
        ' here. The type is read right after the command byte: byte 3, or 5 in a demo message.
        ' Then come count, first output and one 14-bit gain per output, capped at iNumOuts. It
        ' clears the same pending bit as a bulk MsgRx_DecodeGain, so either form completes the
        ' gain request.
        Dim iCnt, iPntr, iNum, iVar As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_ProcSysGainInitMsg8888
        '-------------------------------
        If sysinfo.iNumOuts > gcMAXOUTCHANS Then
            'We have to have less than 64 of 8192 ob/ps for this to work
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        If bIsDemoMsg = True Then
            lCurrBytePntr = 5
        Else
            lCurrBytePntr = 3
        End If
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If cCmd <> gcGSTAGE_DSPMASTERMIXOUTPTLVL Then Exit Sub
        '----------------------------
        'Get the Total count
        iNum = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        If iNum < 1 Then
            Exit Sub    'I should never see this case. adding as an incase.
        ElseIf iNum > sysinfo.iNumOuts Then
            iNum = sysinfo.iNumOuts
        End If
        '-------------------------------------------------
        'First A starting point so, start there
        'if the msg was longer than the msg grp 0x55 bytes
        'you can break it into multiple message.
        '--------------------------------------------
        iPntr = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        If iPntr >= sysinfo.iNumOuts Then
            sDbgMsg = "Invalid Starting Channel(" & Str(iPntr) & _
                ") - SysSize(" & Str(sysinfo.iNumOuts) & ") Outputs"
            Call RecordError("MsgRx_ProcSysGainInitMsg", sDbgMsg, scERROR)
            Exit Sub
        End If
        iNum = iNum + iPntr
        If iNum > sysinfo.iNumOuts Then
            iNum = sysinfo.iNumOuts
        End If
        '----------------------------
        'DO THE GAINS
        '----------------------------
        For iCnt = iPntr To iNum - 1
            iVar = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            outchan(iCnt).iDSPMixOutgain = iVar
        Next iCnt
        '----------------------------
        lInfoReqBits1 = (lInfoReqBits1 And Not 32768)
        '-----------------------------------------------------------
        ''For the purposes of socket testing ONLY, JUST DO THIS
        '-----------------------------------------------------------
        If iGainFaderUpdateDelay = 0 Then
            Call Panels_UpdateGainValue(&H3FFF)
        End If
        '-------------------------------------------------
        FileIO.RecordSysLogItem("MsgRx_ProcSysGainInitMsg", _
            "DSP Mixer Output Gain init data was recvd from the server", eLogMessageType.scINFO)
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_ProcSysGainInitMsg8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_ProcSysGainInitMsg", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeOptoRelayTally------------
    Public Sub MsgRx_DecodeOptoRelayTally()
        'DESCR: arp ocesses the MCU response to the ecx00 msg (thus the info request)
        'RPRTS: nothing
        'ALTERS: relay value
        'CALLED BY: Ntwk_CheckRcvd()
        'CALLS: ouputs a frame if its a complete opto/relay string
        Dim cNewState, cCmd, cSingleItem As Byte
        ' Layout: command at 1 (30 optos, 40 relays), count at 2, then for each entry a 14-bit id
        ' and a state byte. A count of 1 refreshes the button tally for that one item. Larger
        ' counts refresh all items once, after the loop.
        Dim iActn, iBanner, iSamount As Integer
        Dim iCnt, iPntr, iAct, iNum As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeOptoRelayTally8888
        '-------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeOptoRelayTally", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If Not (cCmd = 30) And Not (cCmd = 40) Then
            Exit Sub
        End If
        '----------------------------------------------------------------------------
        'First get the total count
        iSamount = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        If iSamount < 1 Then
            Exit Sub    'I should never get anything with no count
        End If
        If iSamount = 1 Then
            cSingleItem = 1
        Else
            cSingleItem = 0
        End If
        For iCnt = 0 To iSamount - 1
            iPntr = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            cNewState = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            '----------------------
            'Get the request info
            'Set the relay status
            If cCmd = 30 Then
                ' Ids beyond the configured list are read and skipped.
                If iPntr < optocfg.Length Then
                    optocfg(iPntr).cState = cNewState
                    'See if the status impacts button tally here.
                    If cSingleItem = 1 Then
                        Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_OPTO, iPntr)
                    End If
                End If
            ElseIf cCmd = 40 Then
                If iPntr < relaycfg.Length Then
                    relaycfg(iPntr).cState = cNewState
                    'See if the status impacts button tally here.
                    If cSingleItem = 1 Then
                        Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_RELAY, iPntr)
                    End If
                End If
            End If
        Next iCnt
        'Check to see if we got the first 32 so, no request for next 32 is proper
        If iSamount >= 32 Then
            If cCmd = 30 Then
                lInfoReqBits1 = (lInfoReqBits1 And Not 131072)
            ElseIf cCmd = 40 Then
                lInfoReqBits1 = (lInfoReqBits1 And Not 65536)
            End If
        End If
        '----------------------------------------------
        'Update regarding status of current selected source if we need to. 
        '-------------------------------------------------------------------
        If cSingleItem = 0 Then
            If cCmd = 30 Then
                Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_OPTO,
                    &H3FFF)
            ElseIf cCmd = 40 Then
                Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_RELAY,
                    &H3FFF)
            End If
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeOptoRelayTally8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeOptoRelayTally", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeOptoConfig------------
    Public Sub MsgRx_DecodeOptoRelayConfig(ByVal bIsDemoMsg As Boolean)
        'DESCR: we get this msg from the server in response to an infor request forf the configuration of
        'Even (0 to 30) opto triggers
        'RPRTS: triggers
        'ALTERS: optoitn[]
        'CALLED BY: Ntwk_CheckRcvd
        'CALLS: Nothing
        Dim rconfig As IOConfigurationInfo
        ' Layout: the command is at 1, or at 3 in a demo message (30 optos, 40 relays). Item count
        ' is at 2 and first item at 4. Each item then has four 14-bit values: options, input,
        ' output and other IO. The list length comes from the opto or relay labels, so config can
        ' only be stored once those exist.
        Dim cMtyp, cCmd As Byte
        Dim iCnt, iPntr, iFirst, iNum, iListSize As Integer
        Dim sDbgMsg As String  'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeOptoRelayConfig8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeOptoRelayConfig", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------
        'Set the pointer to the command based on if we have a demo msg or a regular one
        '-----------------------------------------------------------------------------------
        If bIsDemoMsg = True Then
            lCurrBytePntr = 3
        Else
            lCurrBytePntr = 1
        End If
        'get the data
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        If cCmd = 30 Then
            iListSize = optocfg.Length
        ElseIf cCmd = 40 Then
            iListSize = relaycfg.Length
        Else
            Exit Sub
        End If
        iNum = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'AMOUNT of items
        '-----------------------------------------
        iFirst = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Starting Item
        '-----------------------------------------
        If iFirst >= iListSize Then   '20 Possible
            Call RecordError("MsgRx_DecodeOptoRelayConfig", "Invalid First Item (" & iFirst & ") In Messge", scERROR)
            Exit Sub
        End If
        If iNum < 1 Then
            Call RecordError("MsgRx_DecodeOptoRelayConfig", "No Data Included In The Messge", scERROR)
            Exit Sub
        ElseIf iNum > iListSize Then
            Call RecordError("MsgRx_DecodeOptoRelayConfig", "Invalid Item Count(" & iNum & ") In Messge", scERROR)
            Exit Sub
        End If
        ' Example: with 20 items, first 16 and count 4 cover items 16 to 19. A count of 5 reaches
        ' 21, and then the whole message is rejected.
        iNum = iFirst + iNum
        If iNum > iListSize Then
            Call RecordError("MsgRx_DecodeOptoRelayConfig", "Invalid Item Count(" & iNum & ") In Messge", scERROR)
            Exit Sub
        End If
        For iCnt = iFirst To iNum - 1
            rconfig.iCtlOptions = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            rconfig.iAssocInpt = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            rconfig.iAssocOutpt = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            rconfig.iAssocIO = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            If cCmd = 30 Then
                If iCnt < optocfg.Length Then
                    optocfg(iCnt) = rconfig
                End If
            ElseIf cCmd = 40 Then
                If iCnt < relaycfg.Length Then
                    relaycfg(iCnt) = rconfig
                End If
            Else
                Exit Sub
            End If
        Next iCnt
        If cCmd = 40 Then
            lInfoReqBits1 = (lInfoReqBits1 And Not 8388608)
            ' Only relay config refreshes the associations and tallies here. Opto config on its
            ' own is stored without any refresh.
            Call Panels_UpdateOptoAssoc(&H3FFF)
            Call Buttons_UpdateButtonTally(&H3FFF, gcTALLY_UPDATE_OPTO,
                &H3FFF)
            FileIO.RecordSysLogItem("MsgRx_DecodeOptoRelayConfig", "Relay Config data was recvd from the server", eLogMessageType.scINFO)
        ElseIf cCmd = 30 Then
            FileIO.RecordSysLogItem("MsgRx_DecodeOptoRelayConfig", "Opto Config data was recvd from the server", eLogMessageType.scINFO)
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeOptoRelayConfig8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeOptoRelayConfig", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeSilenceDetInfo------------
    Public Sub MsgRx_DecodeSilenceDetInfo()
        'DESCR: processes the MCU response to the ecx03 msg (thus the info request).
        'The key difference is the ecx03 "tally" response does not contain (-1) for
        'LEAVE_AS_IS until the last 8 (of the 64 sent), where the pnls and buttons
        'are updated.
        'RPRTS: ereyhing with the signal detect vars
        'ALTERS: sdetstat[] sigrdy
        'CALLED BY: Ntwk_CheckRcvd()
        'CALLS: Its all about SDET
        Dim cMtyp, cCmd, cStatus, cTmp1 As Byte
        ' Command 11 goes to the all-status form. Command 10 carries a count at 2 and, for each
        ' entry, a 14-bit output and a status byte. One or two entries refresh those outputs at
        ' once, whatever iStatus is. More entries refresh all outputs once, and only when iStatus
        ' is nonzero.
        Dim iDhbr, iLastMsg, iPntr, iTrgr, iMaxEntries As Integer
        Dim iCnt, iSi, iLcnt As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeSilenceDetInfo8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeSilenceDetInfo", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        'Modebus poll daved (silence det status query)
        If cCmd = 11 Then
            Call MsgRx_DecodeSilenceDetAllStatusInfo()
            Exit Sub
        ElseIf cCmd <> 10 Then
            Exit Sub
        End If
        '-----------------------------------------
        'Get the total number of channels for this grp
        iCnt = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '---------------------------------------------
        'Make sure There Are Some data to read
        '----------------------------------------------
        If iCnt < 1 Then
            Exit Sub
        End If
        '----------------------------------------------
        'Get the 1st channel expected in this frame, up
        'to 64 chans at a time. Last 8 are per char on
        'the RD #3, DR #4
        '----------------------------------------------
        iLastMsg = 0
        For iLcnt = 0 To iCnt - 1
            iPntr = MsgRx_RxDecode14bInt(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 2
            cStatus = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            '-----------------------
            'Process I/O states
            '-----------------------
            If iPntr < outchan.Length Then
                outchan(iPntr).cSilenceDetStatus = cStatus
                'this is a single byte request
                If (iCnt <= 2) Then
                    Call Panels_UpdateSignalPresentStatus(iPntr)
                Else
                    iLastMsg = 1
                End If
            End If
        Next iLcnt
        '----------------------------------------------
        'Update all chans, if we need to. 
        '-------------------------------------------------------------------
        If sysinfo.iStatus <> 0 AndAlso iLastMsg = 1 Then
            Call Panels_UpdateSignalPresentStatus(&H3FFF)
        End If
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeSilenceDetInfo8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeSilenceDetInfo", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_DecodeSilenceDetAllStatusInfo------------
    Public Sub MsgRx_DecodeSilenceDetAllStatusInfo()
        'DESCR: processes the MCU response to the ecx03 msg (thus the info request).
        'The key difference is the ecx03 "tally" response does not contain (-1) for
        'LEAVE_AS_IS until the last 8 (of the 64 sent), where the pnls and buttons
        'are updated.
        'RPRTS: ereyhing with the signal detect vars
        'ALTERS: sdetstat[] sigrdy
        'CALLED BY: Ntwk_CheckRcvd()
        'CALLS: Its all about SDET
        Dim cStatus, cCmd, cStoredAny As Byte
        ' This is reached only through MsgRx_DecodeSilenceDetInfo, which has already tested the
        ' checksum. Layout: count at 2, first output at 4, then one status byte per output, with
        ' no ids. bWaitingForSDStatusInf is cleared even when no output is stored, so the next
        ' poll can ask again.
        Dim iDhbr, iEndPntr, iStrPntr As Integer
        Dim iFirst, iLcnt As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        Dim lCurrBytePntr As Long
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeSilenceDetAllStatusInfo8888
        '-----------------------------------------
        'Get the command code
        lCurrBytePntr = 1
        cCmd = baDecodeBuffer(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 1
        '-----------------------------------------
        If cCmd <> 11 Then Exit Sub
        '-----------------------------------------
        'Get total number of items for this Modbus EC20a packet
        iEndPntr = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '-----------------------------------------
        'Get beginning point of the items
        iFirst = MsgRx_RxDecode14bInt(lCurrBytePntr)
        lCurrBytePntr = lCurrBytePntr + 2
        '---------------------------------------------
        'Make sure There Are Some data to read
        '----------------------------------------------
        If iEndPntr < 1 Then
            Exit Sub
        End If
        '----------------------------------------------
        'Get the 1st channel expected in this frame, up
        'to 64 chans at a time. Last 8 are per char on
        'the RD #3, DR #4
        '----------------------------------------------
        iEndPntr = iEndPntr + iFirst
        ' Example: first 5, count 10 and 12 outputs give an end of 15, cut to 12. Bytes for
        ' outputs 5 to 11 are stored and the rest of the message is ignored.
        If iEndPntr > outchan.Length Then
            iEndPntr = outchan.Length
        End If
        'frist clear out all chans
        'Clear them all before starting
        For iLcnt = 0 To outchan.Length - 1
            'this is a single byte request
            outchan(iLcnt).cSilenceDetStatus = &HFF
        Next iLcnt
        ' Every output was set to &HFF above, so any output this message does not cover reads &HFF
        ' afterwards. cStoredAny records whether at least one output was stored.
        cStoredAny = 0
        For iLcnt = iFirst To iEndPntr - 1
            cStatus = baDecodeBuffer(lCurrBytePntr)
            lCurrBytePntr = lCurrBytePntr + 1
            '-----------------------
            'Process I/O states
            '-----------------------
            If iLcnt < outchan.Length Then
                outchan(iLcnt).cSilenceDetStatus = cStatus
                cStoredAny = 1
            End If
        Next iLcnt
        '----------------------------------------------
        'Will need to have All status values every get poll
        'before we set any other add'l status boxes.
        '-------------------------------------------------------------------
        'Update all chans, if we need to. 
        '-------------------------------------------------------------------
        If sysinfo.iStatus <> 0 Then
            'update all status if we got at least 1 reported
            If cStoredAny = 1 Then
                Call Panels_UpdateSignalPresentStatus(&H3FFF)
            End If
        End If
        'flag flip to allow another update of allstatus when polled
        '------------------------------------------------------------
        bWaitingForSDStatusInf = False
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeSilenceDetAllStatusInfo8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeSilenceDetAllStatusInfo", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-----------------DemoCmnd-------
    Public Sub MsgRx_DecodeDemoCmnd()
        'DESCR: checks for a demo cmnd we should process and parse the msg to find out what to do
        'RPRTS: Nothing
        'ALTERS: System states, style environment, and data environment
        'CALLED BY:
        'CALLS: none
        Dim cCmd As Byte
        ' A demo message carries a 14-bit code in bytes 1 and 2, and the inner message starts at
        ' 3. That is why the decoders called here take True and shift their start. Those decoders
        ' test the checksum again on the same buffer. Code 100 and unknown codes exit without
        ' marking the connection good.
        Dim [cType] As Byte
        Dim iNum, iPntr, iDelt, iCmd As Integer
        Dim sDbgMsg As String
        '-----------------------------------------
        On Error GoTo MsgRx_DecodeDemoCmnd8888
        '--------------------------------
        If MsgRx_TestCsum() = False Then
            RecordError("MsgRx_DecodeDemoCmnd", "Checksum Failure", scERROR)
            Exit Sub
        End If
        '-----------------------------------------
        iCmd = MsgRx_RxDecode14bInt(1)
        Select Case iCmd
            Case 100    'sysinfo
                'Disabled. Demo system only returns info to requests
                'for ufo1 and stat information that can (and does) change
                'on a regular basis, thus is most useful to watch.
                Exit Sub
            Case gcDEMOMSGTYPE_STDGAIN    'demo gain msg
                'do the decode
                Call MsgRx_DecodeGain(True)
            Case gcDEMOMSGTYPE_ADVGAIN    'demo adv gain msg
                'do the decode
                Call MsgRx_DecodeAdvGain(True)
            Case gcDEMOMSGTYPE_OPTRELCFG    'demo opto/relay config msg
                'do the decode
                Call MsgRx_DecodeOptoRelayConfig(True)
            Case Else
                'Invalid Msg Type
                Call RecordError("MsgRx_DecodeDemoCmnd", "Unrecognized msg Type(" & iCmd & ")", eLogMessageType.scINFO)
                Exit Sub
        End Select
        'We got a valid message. connection must be good
        sysinfo.iTempServerConnectionStatus = 1
        Exit Sub
        '---------------------
MsgRx_DecodeDemoCmnd8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_DecodeDemoCmnd", sDbgMsg, scERROR)
        End If
        '-----------------------
    End Sub

    '-------------- MsgRx_TestCsum------------
    Public Function MsgRx_TestCsum() As Boolean
        'DESCR: calc and return the csum for a received msg
        'RPRTS: result through return value
        'ALTERS: Nothing
        'CALLED BY:
        'CALLS: none
        Dim iCsm, iTemp As Integer
        Dim sDbgMsg As String
        Dim lCurrBytePntr As Long
        '-----------------------------------
        On Error GoTo MsgRx_TestCsum8888
        '-------------------------------
        iCsm = 0
        ' This sums every byte between the start byte and the checksum. Example: with data 100 and
        ' 100, the sum is 200 and 200 And &H7F is 72, so the checksum byte must be 72. The Integer
        ' sum cannot overflow: even 200000 bytes of 127 only total about 25.4 million.
        For lCurrBytePntr = 1 To lDecodeBufCount - 2
            iCsm = iCsm + baDecodeBuffer(lCurrBytePntr)
        Next lCurrBytePntr
        iCsm = iCsm And &H7F
        ' With lDecodeBufCount = 1 the loop does not run, and the start byte (128 or more) is
        ' compared with 0, so a bare start byte always fails. With lDecodeBufCount = 2 the
        ' checksum byte must be 0.
        If iCsm <> baDecodeBuffer(lDecodeBufCount - 1) Then
            MsgRx_TestCsum = False
        Else
            MsgRx_TestCsum = True
        End If
        Exit Function
        '----------------
MsgRx_TestCsum8888:
        '----------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_TestCsum", sDbgMsg, scERROR)
        End If
        MsgRx_TestCsum = False
    End Function

    '-------------- MsgRx_RxDecode14bInt------------
    Public Function MsgRx_RxDecode14bInt(ByVal lIndex As Long) As Integer
        'DESCR: decodes the 2 bytes needed to make a 14 bit number
        'RPRTS: tester value
        'ALTERS: nothing
        'CALLED BY: PrsRecvdMsg and MANY MANY MANY others
        'CALLS: none
        Dim iNum, iTmp As Integer
        Dim sDbgMsg As String  'used to record the IPC error to file 
        '-----------------------------------------
        On Error GoTo MsgRx_RxDecode14bInt8888
        '--------------------------------
        iNum = baDecodeBuffer(lIndex)
        iTmp = baDecodeBuffer(lIndex + 1)
        ' The value is two 7-bit bytes, low byte first. Example: bytes 16 and 3 give 3 * 128 + 16
        ' = 400. Both bytes are below 128, so the Or acts as an add, and the largest result is 127
        ' * 128 + 127 = 16383 (&H3FFF).
        iTmp = iTmp * 128
        MsgRx_RxDecode14bInt = iTmp Or iNum
        Exit Function
        '---------------------
MsgRx_RxDecode14bInt8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_RxDecode14bInt", sDbgMsg, scERROR)
        End If
        ' An error returns &H3FFF, which is the same as the largest value two bytes can encode, so
        ' a caller cannot tell the two apart.
        MsgRx_RxDecode14bInt = &H3FFF&
        '-----------------------
    End Function

    '---------------------------------
    'MsgRx_RxStoreByte (cData Byte)
    '---------------------------------
    'Calling SubR: MsgRx_DecodeMsg
    '----------------------------
    Public Function MsgRx_RxStoreByte(ByVal cData As Byte) As Boolean
        'DESCR: Stores a byte into the baRxBuffer to be read by MsgRx_RxReadByte and convert it into a message
        'RPRTS: True if the byte was stored, False if the buffer is full
        'ALTERS: the RxBuffer and global string Rx_Data
        'CALLED BY: Winsock_Rx(), converts stream of data on RC232 port to msg, byte by byte.
        'CALLS: None
        Dim lInp As Long
        Dim sDbgMsg As String  'used to record the IPC error to file 
        '-----------------------------------------
        On Error GoTo MsgRx_RxStoreByte8888
        '--------------------------------
        ''+++++++++++++++++++++++++++++++++
        ''Writes the data to a circular buffer
        '++++++++++++++++++++++++++++++++++
        'Increment the in pointer, check for wrap condition
        lInp = lRxBufIn + 1
        'IS IN at end of buffer
        If lInp >= gcRXBUF_SIZE Then
            'ok, wrap in to beginning
            lInp = 0
        End If
        'is WRITE POINTER AT SAME SPOT READ POINTER IS?
        If lInp = lRxBufOut Then
            'trying to bounce off. return error -- no space
            MsgRx_RxStoreByte = False
            Exit Function
        End If
        'Got this far, we have space, so  update write pointer and store character.
        lRxBufIn = lInp
        baRxBuffer(lRxBufIn) = cData
        MsgRx_RxStoreByte = True
        Exit Function
        '-----------------------
MsgRx_RxStoreByte8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_RxStoreByte", sDbgMsg, scERROR)
        End If
        MsgRx_RxStoreByte = False
        '-----------------------
    End Function

    '------------------------------
    'MsgRx_RxReadByte ( )   
    '------------------------------
    Public Function MsgRx_RxReadByte() As Integer
        'DESCR: Gets the next char from the Rx buffer.
        'RPRTS: One byte from the Rx buffer or &H3FFF if the buffer is empty
        'ALTERS: is the index pointer for the circular Rx character buffer, baRxBuffer.
        'CALLED BY: MsgRx_GetMsg
        'CALLS: none
        Dim iOfst As Integer
        Dim sDbgMsg As String 'used to record the IPC error to file 
        '-----------------------------------------
        On Error GoTo MsgRx_RxReadByte8888
        '-------------------------------
        iOfst = lRxBufOut
        ' out = in means the ring is empty. lRxBufOut points at the slot read last, so it is
        ' advanced before the read, the same way MsgRx_RxStoreByte advances its pointer. Both
        ' functions must keep this pre-increment, or the reader would lag or skip a byte.
        If iOfst = lRxBufIn Then
            MsgRx_RxReadByte = &H3FFF&
            Exit Function
        End If
        'Increment the index, check for wrap condition
        iOfst = iOfst + 1
        If iOfst >= gcRXBUF_SIZE Then
            'don't get false matches from old/new data so leave 0 alone
            iOfst = 0
        End If
        '----------------------
        'update the index
        lRxBufOut = iOfst
        MsgRx_RxReadByte = baRxBuffer(lRxBufOut)
        Exit Function
        '---------------------
MsgRx_RxReadByte8888:
        '---------------------
        If Err.Number Then
            sDbgMsg = "Error # " & Str(Err.Number) & " was generated by " & _
                Err.Source & vbNewLine & Err.Description
            RecordError("MsgRx_RxReadByte", sDbgMsg, scERROR)
        End If
        MsgRx_RxReadByte = &H3FFF&
        '-----------------------
    End Function
End Module
