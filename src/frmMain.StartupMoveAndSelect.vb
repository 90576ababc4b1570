Option Strict Off
Option Explicit On

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Called repeatedly. Each call moves the startup state machine by at most one state and
	''' decrements the wait timers once, so the timer values count calls.
	''' </summary>
	Public Sub frmMAIN_CheckCurrentState()
		
		' Each state ORs in exactly one request bit and advances only after all three bit groups
		' read zero again, so requests go out strictly one at a time in the order of the cases.
		' Reordering cases changes the request order.
		Select Case sysinfo.iState
			
			Case 0 'this is our "shut down" state so we want to initialize all or our variables, etc.
				sysinfo.iStatus = 0
				lInfoReqBits1 = 0
				lInfoReqBits2 = 0
				lInfoReqBits3 = 0
				
				' set the first bit of infotype 1 (this is the config id request")
				
				lInfoReqBits1 = lInfoReqBits1 Or 256 'config id
				iInfReqMsgSpacingCounter = 0
				sysinfo.iState = 1
				RecordSysLogItem("frmMAIN_CheckCurrentState", "Status Change - WakingUp", eLogMessageType.scINFO)
				
			Case 1
				
				' in this state we're waiting for information type 1 info to be requested.  If all the
				' bits have been reset, then we move on to retrieve system information type 2 info.
				' note: we don't do anything to check the system information type 1 info for a response, that
				' take places from within the messaging system
				
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 512 'system master config
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 2
				End If
			Case 2
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					
					lInfoReqBits1 = lInfoReqBits1 Or 16777216 'cidb revision
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 3
				End If
				
			Case 3
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					
					lInfoReqBits1 = lInfoReqBits1 Or 33554432 'max num samps/blk
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 4
				End If
				
			Case 4
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					
					lInfoReqBits1 = lInfoReqBits1 Or 1024 'num ins
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 5
				End If
			Case 5
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 2048 'num outs
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 6
					
				End If
			Case 6
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 8388608 'max num syssources
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 7
				End If
			Case 7
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 65536 'cfg sampling rate
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 8
				End If
				
			Case 8
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 131072 'applied sampling rate
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 9
				End If
				
			Case 9
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 32768 'num speakers
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 10
				End If
			Case 10
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits3 = lInfoReqBits3 Or 4 'system name
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 11
				End If
				
			Case 11
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits3 = lInfoReqBits3 Or 16 'input description
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 12
				End If
				
			Case 12
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits3 = lInfoReqBits3 Or 32 'output description
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 13
				End If
				
			Case 13
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits3 = lInfoReqBits3 Or 64 'syssource description
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 14
				End If
				
			Case 14
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits3 = lInfoReqBits3 Or 128 'speaker description
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 15
				End If
			Case 15
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits3 = lInfoReqBits3 Or 8 'source config
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 16
				End If
				
			Case 16
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 128 'root speaker associations
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 17
				End If
			Case 17
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits1 = lInfoReqBits1 Or 4 'system version info
					iInfReqMsgSpacingCounter = 0
					iWaitForVerInfoTimer = 100
					sysinfo.iStatus = 0
					sysinfo.iState = 18
				End If
			Case 18
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					lInfoReqBits2 = lInfoReqBits2 Or 256 'device Identify info
					iInfReqMsgSpacingCounter = 0
					iWaitForDevIdInfoTimer = 100
					sysinfo.iStatus = 0
					sysinfo.iState = 19
				ElseIf lInfoReqBits1 = 4 Then
					' we're waiting for some system version info response (if there is any comming), so...
					' decrement the wait timer (if active)
					If iWaitForVerInfoTimer > 0 Then
						' if we're waiting for the version info message
						iWaitForVerInfoTimer = iWaitForVerInfoTimer - 1
						' The timer counts down only while the version bit (4) is the only bit
						' left in group 1, so it expires on the 100th such call. Timing out jumps
						' straight to state 19 without setting the device ID bit or its timer.
						' That skips the device ID request too, which is why both messages are
						' logged.
						If (iWaitForVerInfoTimer = 0) Then
							' and we timed out waiting for some version info message, then...
							RecordSysLogItem("frmMAIN_CheckCurrentState", "Continuing without system version info", eLogMessageType.scINFO)
							RecordSysLogItem("frmMAIN_CheckCurrentState", "Continuing without device ID info", eLogMessageType.scINFO)
							lInfoReqBits1 = 0
							sysinfo.iState = 19
						End If
					End If
				End If
				
			Case 19
				If lInfoReqBits1 = 0 And lInfoReqBits2 = 0 And lInfoReqBits3 = 0 Then
					
					' Sent directly rather than through the bit groups, so its wait is tracked by
					' bWaitingForSDStatusInf and its own 100-call timer.
					MsgTx_LoadAdvancedInfoRequest(91)
					
					iWaitForSDStatusInfoTimer = 100
					bWaitingForSDStatusInf = True
					
					iInfReqMsgSpacingCounter = 0
					sysinfo.iStatus = 0
					sysinfo.iState = 20
				ElseIf lInfoReqBits2 = 256 Then
					' we're waiting for some Device Identifier info response (if there is any comming), so...
					' decrement the wait timer (if active)
					If iWaitForDevIdInfoTimer > 0 Then
						' if we're waiting for the device identifier info message
						iWaitForDevIdInfoTimer = iWaitForDevIdInfoTimer - 1
						' Clearing only lInfoReqBits2 lets the next call, with all bits zero, go
						' on to the silence detect request.
						If (iWaitForDevIdInfoTimer = 0) Then
							' and we timed out waiting for some device identifier info message, then...
							RecordSysLogItem("frmMAIN_CheckCurrentState", "Continuing without device ID info", eLogMessageType.scINFO)
							lInfoReqBits2 = 0
						End If
					End If
				End If
				
			Case 20
				' State 20 holds until bWaitingForSDStatusInf is False. Within this method only
				' the timeout below clears it.
				If (bWaitingForSDStatusInf) Then
					' we're waiting for some silence detect enable status message (if there is any comming), so...
					' decrement the wait timer (if active)
					If iWaitForSDStatusInfoTimer > 0 Then
						' if we're waiting for the silence detect status info message
						iWaitForSDStatusInfoTimer = iWaitForSDStatusInfoTimer - 1
						If (iWaitForSDStatusInfoTimer = 0) Then
							' and we timed out waiting for some silence detect enable info message, then...
							RecordSysLogItem("frmMAIN_CheckCurrentState", "Continuing without silence detect status info", eLogMessageType.scINFO)
							bWaitingForSDStatusInf = False
						End If
					End If
				Else
					
					' iStatus is 1 only while the setup calls below run. It drops back to 0 at the
					' end of this branch and returns to 1 on the next call, in state 50. The
					' button handlers refuse to act while it is not 1.
					sysinfo.iStatus = 1 'everything's now loaded
					iActiveSrcIndex = 0
					Panels_SetInitialChans(gcNOTDEFINED) 'now that we think all the system info has been retrieved, go ahead and set the default source 'panel' assignments.
					
					Panels_UpdatePanelAlphas(gcALPHAS_INPT)
					Panels_UpdatePanelAlphas(gcALPHAS_OUTPT)
					Panels_UpdatePanelAlphas(gcALPHAS_OPTO)
					Panels_UpdatePanelAlphas(gcALPHAS_RELAY)
					
					Panels_UpdateActiveChannel(gcNOTDEFINED, gcNOTDEFINED, gcNOTDEFINED, 7)
					Panels_UpdateOptoAssoc(gcNOTDEFINED) 'this makes sure that we are set up for controling all optos from all panels
					Buttons_UpdateButtonData(gcNOTDEFINED)
					Buttons_UpdateButtonTally(gcNOTDEFINED, gcTALLY_UPDATE_ALL, gcNOTDEFINED)
					Panels_UpdateSignalPresentStatus(gcNOTDEFINED)
					
					sysinfo.iStatus = 0
					' we set the state machine for running
					sysinfo.iState = 50
					RecordSysLogItem("frmMAIN_CheckCurrentState", "Status Change - Running", eLogMessageType.scINFO)
				End If
				
			Case 50
				sysinfo.iStatus = 1 'everything's now loaded
				
			Case Else
				sysinfo.iStatus = 0
				sysinfo.iState = 0 'just start back at the beginning if we find a bad state here
				RecordSysLogItem("frmMAIN_CheckCurrentState", "Status Change - WakingUp", eLogMessageType.scINFO)
				' Leaving early means no request is sent on the pass that resets the state. State
				' 0 runs on the next call.
				Exit Sub
		End Select
		
		' the below stuff supports our intialization process in so much as forcing our system information update
		' process until as time as we seem to have received a complete set of information from the General Purpose Mixer
		
		If sockClient.IsConnected Then
			' While connected, a zero counter sends the request at once and reloads 600, so it
			' repeats every 601 calls. Every state change zeroes the counter so its new request
			' goes out on that same call. The counter keeps running in state 50 and freezes while
			' disconnected.
			If iInfReqMsgSpacingCounter = 0 Then
				MsgTx_LoadInfoRequest(16383, 16383)
				iInfReqMsgSpacingCounter = gcINFREQPACE_RESET
			Else
				iInfReqMsgSpacingCounter = iInfReqMsgSpacingCounter - 1
			End If
		End If
		
	End Sub
	
	
	''' <summary>
	''' Clearing the flag ends the drag. Later moves over lblMove are ignored until the next
	''' MouseDown.
	''' </summary>
	Public Sub lblMove_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMove.MouseUp
		On Error GoTo perr
		
		' this is to stop the drag/drop operation of panel
		' controls.
		
		bGlobalPanelMoveActive = False
		
		Exit Sub
perr: 
		If (Err.Number) Then
			
			RecordError("lblMove_MouseUp", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
	End Sub
	
	Public Sub lblMove_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMove.MouseDown
		On Error GoTo perr
		
		' this allows us to initiate a global "was clicked" 'tag focus setting for the panel
		' whose move labels were clicked on.
		
		
		Dim iPanelCount As Integer
		
		
		iPanelCount = pnlinfo.Length
		If iPanelCount > gcMAXPANELS Then
			iPanelCount = 0
		End If
		
		Dim iPanelIndex As Integer
		
		iPanelIndex = CType(sender, Label).Tag
		If iPanelIndex > iPanelCount Then
			iPanelIndex = 0
		End If
		
		
		' Raised first so the dragged panel draws over the others.
		pnlinfo(iPanelIndex).pnlPanel.BringToFront()
		
		' Dragging follows the menu check at click time. With it unchecked, a click still raises
		' the panel, but mouse moves do nothing.
		bGlobalPanelMoveActive = AllowPanelMoveToolStripMenuItem.Checked
		
		Exit Sub
perr: 
		If (Err.Number) Then
			
			RecordError("lblMove_MouseDown", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
		
	End Sub
	
	Public Sub lblMove_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMove.MouseMove
		On Error GoTo perr
		
		' When we do the mousemove detect here, we need to let the
		' mouse move throughout the grid, not just within the outer
		' bounds of the enclosing panel
		
		If (bGlobalPanelMoveActive) Then
			Dim pNew As System.Drawing.Point
			Dim iPanelCount As Integer
			Dim iPanelIndex As Integer
			Dim iCtlXposOffset As Integer
			
			iCtlXposOffset = 0 'will be the pixel offset between the left edge of the panel and the point where the mouse is to attach to for moving purposes
			
			iPanelCount = pnlinfo.Length
			If iPanelCount > gcMAXPANELS Then
				iPanelCount = 0
			End If
			
			iPanelIndex = CType(sender, Label).Tag
			If iPanelIndex >= iPanelCount Then
				iPanelIndex = 0
			End If
			
			iCtlXposOffset = pnlinfo(iPanelIndex).iCtlXposOffset
			
			Dim sngLeft As Single
			Dim sngTop As Single
			
			' Turns the screen mouse position into a panel origin, shifted by fixed offsets and
			' the panel's grab offset. Example: mouse X 900, form X 100, offset 20 gives 900 - 100
			' - 528 = 272. Negative results are clamped to zero, so a panel cannot go past the
			' left or top edge.
			sngLeft = MousePosition.X - Me.Location.X - (508 + iCtlXposOffset)
			sngTop = MousePosition.Y - Me.Location.Y - 70
			
			If sngLeft < 0.0# Then sngLeft = 0.0#
			If sngTop < 0.0# Then sngTop = 0.0#
			
			'YES, move our panel ( make sure to use the panels tag property as an
			'index to which panel control is to be moved
			
			pNew = New System.Drawing.Point(sngLeft, sngTop)
			
			' The location is applied only if the overlap check passes. iLocX and iLocY are then
			' updated, so the stored and shown positions stay equal.
			If Not frmMain_CheckMoveInterference(pNew, iPanelIndex) Then
				Exit Sub
			End If
			
			pnlinfo(iPanelIndex).pnlPanel.Location = pNew
			
			pnlinfo(iPanelIndex).iLocX = CInt(sngLeft)
			pnlinfo(iPanelIndex).iLocY = CInt(sngTop)
			
		End If
		
		Exit Sub
perr: 
		If (Err.Number) Then
			
			RecordError("lblMove_MouseMove", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
		
	End Sub
	
	''' <summary>
	''' Returns True when the panel may be placed at pNew, and always True when overlap prevention
	''' is unchecked. Neither ByRef argument is changed.
	''' </summary>
	Public Function frmMain_CheckMoveInterference(ByRef pNew As System.Drawing.Point, ByRef iPanel As Integer) As Boolean
		On Error GoTo perr
		Dim iNumPanels As Integer
		Dim iPanel2 As Integer
		Dim iLeft2 As Integer
		Dim iTop2 As Integer
		Dim iRight2 As Integer
		Dim iBottom2 As Integer
		
		Dim iRight1, iBottom1, iWidth1, iHeight1 As Integer
		
		
		' if we don't have the preventoverlap checkmark selected in the client properties then
		' we don't do anything
		
		If Not PreventPanelOverlapToolStripMenuItem.Checked Then
			frmMain_CheckMoveInterference = True
			Exit Function
		End If
		
		' Width minus one makes the right and bottom edges the last pixel covered. A panel at
		' X=100 with width 50 ends at 149, so a neighbour starting at 150 only touches and is
		' allowed.
		iWidth1 = pnlinfo(iPanel).pnlPanel.Size.Width - 1
		iHeight1 = pnlinfo(iPanel).pnlPanel.Size.Height - 1
		
		iRight1 = pNew.X + iWidth1
		iBottom1 = pNew.Y + iHeight1
		
		
		iNumPanels = pnlinfo.Length
		'do a quick check to set the actual number of panels
		'based on the array size to the max number of panels
		' than can fit on screen.
		If iNumPanels > gcMAXPANELS Then
			iNumPanels = gcMAXPANELS
		End If
		
		
		' Only the first 28 entries are compared, and the panel being moved is skipped.
		For iPanel2 = 0 To iNumPanels - 1
			If iPanel2 <> iPanel Then
				iLeft2 = pnlinfo(iPanel2).pnlPanel.Location.X
				iTop2 = pnlinfo(iPanel2).pnlPanel.Location.Y
				iRight2 = iLeft2 + (pnlinfo(iPanel2).pnlPanel.Size.Width - 1)
				iBottom2 = iTop2 + (pnlinfo(iPanel2).pnlPanel.Size.Height - 1)
				
				
				' we first make sure that the new rectangle does not intersect the comparison rectangle
				If (pNew.X <= iRight2) And (pNew.Y <= iBottom2) Then
					If (iRight1 >= iLeft2) And (iBottom1 >= iTop2) Then
						
						'since we got here, we know the two rectangles are definitely intersecting somewhere,
						'we just have to check if BOTH of the source rectangles (major and minor) intersect
						
						'if the major rectangle is doing the interfering, we want to just stop the motion
						'in the x direction adjacent to the comparison rectangle or, if the minor rectangle
						'is doing the interfering, we want to stop the motion in the y direction
						
						'major interference can occur if the x-coords are within the pattern or if the y-coords
						'are within the pattern.  so, for any major interference, we just exit the sub and don't
						'moves happen in either direction
						
						
						If (pNew.X >= iLeft2) And (pNew.X <= iRight2) Then
							If (pNew.Y >= iTop2) And (pNew.Y <= iBottom2) Then
								' Any False makes lblMove_MouseMove drop the whole step. The panel
								' stays at its last location on both axes instead of stopping at
								' the neighbour's edge.
								frmMain_CheckMoveInterference = False
								Exit Function 'major interference
							End If
							' yy is above the comparison rectangle so we can only move it up
							' is it's bottom passes into the comparison rectangle
							If iBottom1 >= iTop2 Then
								frmMain_CheckMoveInterference = False
								Exit Function 'minor y-coords interference
							End If
						End If
						
						If (iRight1 >= iLeft2) And (iRight1 <= iRight2) Then
							If (pNew.Y >= iTop2) And (pNew.Y <= iBottom2) Then
								frmMain_CheckMoveInterference = False
								Exit Function  'major interference
							End If
							
							' yy is above the comparison rectangle so we can only move it up
							' is it's bottom passes into the comparison rectangle
							If iBottom1 >= iTop2 Then
								frmMain_CheckMoveInterference = False
								Exit Function 'minor y-coords interference
							End If
						End If
						
						If (pNew.Y <= iBottom2) And (pNew.Y >= iTop2) Then
							' left side is in the same column bounds but to the left
							' this means that potentially it could pass the starting edge
							' of the comparison rectangle moving from left to right
							' so we need to see if it could do to by checking if it's right edge
							' will pass through the starting left edge of the comparison rectangle
							If (iRight1 >= iLeft2) And (iRight1 <= iRight2) Then
								frmMain_CheckMoveInterference = False
								Exit Function 'minor x-coord interference
							End If
							
							If (pNew.X <= iRight2) Then
								frmMain_CheckMoveInterference = False
								Exit Function 'minor x-coord interference
							End If
						End If
						
						If (iBottom1 >= iTop2) And (iBottom1 <= iBottom2) Then
							' left side is above the top edge of the comparison rectangle 'top edge of the comparison rectangle
							' this means that potentially it could pass the"bottom" edge
							' of the comparison rectangle moving from top to bottom
							' so we need to see if it could do that by checking if its
							' bottom edge will pass throught the starting top edge of
							' the comparison rectangle
							
							'If pNew.XX initial left coord is between the left
							'coord and the right coord of the comparison rectangle,
							'we need to stop the move in the x direction
							
							If (iRight1 >= iLeft2) And (iRight1 <= iRight2) Then
								frmMain_CheckMoveInterference = False
								Exit Function 'minor x-coord interference
							End If
							
							If (pNew.X <= iRight2) Then
								frmMain_CheckMoveInterference = False
								Exit Function
							End If
						End If
					End If
				End If
				
			End If
		Next iPanel2
		
		
		' If an error occurs, the handler leaves the result False, so the move is refused.
		frmMain_CheckMoveInterference = True
		
		Exit Function
perr: 
		If (Err.Number) Then
			
			RecordError("frmMain_CheckMoveInterference", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
	End Function
	
	Public Sub btnUserBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserBtn1.Click
		' Until the handler switches to perr, a failed cast of e to MouseEventArgs jumps to pexit
		' and leaves without logging.
		On Error GoTo pexit
		
		Dim oMouseBtn As Object
		Dim oBtnName As Object
		Dim iBtnIndex As Integer
		Dim iTemplateIndex As Integer
		Dim iPanelCount As Integer
		Dim iPanelIndex As Integer
		
		oMouseBtn = CType(e, System.Windows.Forms.MouseEventArgs).Button
		
		
		On Error GoTo perr
		
		If sysinfo.iStatus <> 1 Then
			MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		'get the total number of panels known about
		iPanelCount = pnlinfo.Length
		' More than 28 pnlinfo entries is logged as an error and the click is ignored. The Tag
		' index must also be below pnlinfo.Length.
		If iPanelCount > gcMAXPANELS Then
			RecordError("btnUserBtn_Click", "Invalid Number Of Panels Defined(" & CStr(iPanelCount) & ")", scERROR)
			Exit Sub
		End If
		
		
		'get the index of the panel that we are to service from the
		'sender tag property
		iPanelIndex = CType(sender, Button).Tag
		
		If iPanelIndex >= iPanelCount Then
			RecordError("btnUserBtn_Click", "Invalid Panel Index Value(" & CStr(iPanelIndex) & "/" & CStr(iPanelCount) & ")", scERROR)
			Exit Sub
		End If
		
		iTemplateIndex = pnlinfo(iPanelIndex).iBtnTemplate
		' A template index of 0 is treated as no template. Anything above bdata.Length is also
		' refused.
		If iTemplateIndex > bdata.Length Or iTemplateIndex = 0 Then
			MsgBox("This Panel Is Not Assigned A Valid Button Template(" & CStr(iTemplateIndex) & ")", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		'ok, here's the section to figure out which button was pressed
		
		'uses new 5 character button number naming format
		
		oBtnName = CType(sender, Button).Name
		' Characters 11 to 15 of the name, counted from 1, hold the button number. For a name such
		' as btnUserBtn00003, Mid gives "00003", Val gives 3 and the index becomes 2. A name
		' without digits there gives 0, so the index is -1 and the range check rejects it.
		iBtnIndex = Val(Mid(oBtnName, 11, 5))
		
		
		'use a zero relative index vice one relative index
		iBtnIndex = iBtnIndex - 1
		
		' Accepted indexes are 0 to 32, which is button numbers 1 to 33.
		If iBtnIndex > 32 Or iBtnIndex < 0 Then
			RecordError("btnUserBtn_Click", "Invalid Button Number Detected(" & CStr(iBtnIndex) & ")", scERROR)
			Exit Sub
		End If
		
		
		Buttons_ServiceUserButton(iPanelIndex, iTemplateIndex, iBtnIndex)
		
pexit: 
		Exit Sub
perr: 
		If (Err.Number) Then
			
			RecordError("btnUserBtn_Click", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
	End Sub
	
	Public Sub btnOutptSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOutptSel.Click
		' As in btnUserBtn_Click, a failed cast of e exits quietly through pexit.
		On Error GoTo pexit
		
		Dim oMouseBtn As Object
		Dim iPanelIndex, iPanelCount As Integer
		
		oMouseBtn = CType(e, System.Windows.Forms.MouseEventArgs).Button
		
		On Error GoTo perr
		
		' 16383 in iServicingPanelIndex means no panel is being serviced. Any other value blocks a
		' second picker.
		If iServicingPanelIndex <> gcNOTDEFINED Then
			MsgBox("Already Servicing Panel(" & CStr(iServicingPanelIndex) & ")", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		If sysinfo.iStatus <> 1 Then
			MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		'get the total number of panels known about
		iPanelCount = pnlinfo.Length
		If iPanelCount > gcMAXPANELS Then
			RecordError("btnOutptSel_Click", "Invalid Number Of Panels Defined(" & CStr(iPanelCount) & ")", scERROR)
			Exit Sub
		End If
		
		
		'get the index of the panel that we are to service from the
		'sender tag property
		iPanelIndex = CType(sender, Button).Tag
		
		If iPanelIndex >= iPanelCount Then
			RecordError("btnOutptSel_Click", "Invalid Panel Index Value(" & CStr(iPanelIndex) & "/" & CStr(iPanelCount) & ")", scERROR)
			Exit Sub
		End If
		
		'we have a valid panelindex situation
		
		If pnlinfo(iPanelIndex).iPanelType = gcPNLTYPE_STDOPTRELASSOC Then
			iCurrentLabelSelectionType = gcALPHAS_RELAY
		Else
			iCurrentLabelSelectionType = gcALPHAS_OUTPT
		End If
		' The panel index and selection type are set before ShowDialog, which blocks until the
		' picker closes.
		iServicingPanelIndex = iPanelIndex
		frmSourceExplorer.ShowDialog()
		
pexit: 
		Exit Sub
perr: 
		If (Err.Number) Then
			
			RecordError("btnOutptSel_Click", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
		
	End Sub
	
	Public Sub btnPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreset.Click
		' As in btnUserBtn_Click, a failed cast of e exits quietly through pexit.
		On Error GoTo pexit
		
		Dim oMouseBtn As Object
		Dim iPanelIndex, iPanelCount As Integer
		
		oMouseBtn = CType(e, System.Windows.Forms.MouseEventArgs).Button
		
		On Error GoTo perr
		
		If iServicingPanelIndex <> gcNOTDEFINED Then
			MsgBox("Already Servicing Panel(" & CStr(iServicingPanelIndex) & ")", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		If sysinfo.iStatus <> 1 Then
			MsgBox("Complete Information Not Yet Received From System", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		'get the total number of panels known about
		iPanelCount = pnlinfo.Length
		If iPanelCount > gcMAXPANELS Then
			RecordError("btnPreset_Click", "Invalid Number Of Panels Defined(" & CStr(iPanelCount) & ")", scERROR)
			Exit Sub
		End If
		
		
		'get the index of the panel that we are to service from the
		'sender tag property
		iPanelIndex = CType(sender, Button).Tag
		
		If iPanelIndex >= iPanelCount Then
			RecordError("btnPreset_Click", "Invalid Panel Index Value(" & CStr(iPanelIndex) & "/" & CStr(iPanelCount) & ")", scERROR)
			Exit Sub
		End If
		
		'we have a valid panelindex situation
		'make a quick check to be sure that this "user configured" panel
		'has configuration for the assigned input
		If pnlinfo(iPanelIndex).iControlMode = gcPANEL_ASSOC_DEVID Then
			If pnlinfo(iPanelIndex).iDevID >= gcMAXDEVICEIDS Then
				MsgBox("This Panel Is Not Configured For Control Of A Valid System Device ID", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		ElseIf pnlinfo(iPanelIndex).iControlMode = gcPANEL_ASSOC_INPUT Then
			If pnlinfo(iPanelIndex).iInpt >= sysinfo.iNumIns Then
				MsgBox("This Panel Is Not Configured For Control Of A Valid System Input Channel", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		ElseIf pnlinfo(iPanelIndex).iControlMode = gcPANEL_ASSOC_OUTPUT Then
			If pnlinfo(iPanelIndex).iOutpt >= sysinfo.iNumOuts Then
				MsgBox("This Panel Is Not Configured For Control Of A Valid System Output Channel", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		Else
			MsgBox("This Panel Is Not Configured For Control Of A Valid System Resource", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		' Panel type 50 gets 30. Otherwise input-controlled panels get 20 and the rest get 10.
		If pnlinfo(iPanelIndex).iPanelType = gcPNLTYPE_STDOPTRELASSOC Then
			iCurrentLabelSelectionType = gcALPHAS_OPTO
		Else
			
			If pnlinfo(iPanelIndex).iControlMode = gcPANEL_ASSOC_INPUT Then
				iCurrentLabelSelectionType = gcALPHAS_OUTPT
			Else
				iCurrentLabelSelectionType = gcALPHAS_INPT
			End If
		End If
		
		iServicingPanelIndex = iPanelIndex
		frmSourceExplorer.ShowDialog()
		
pexit: 
		Exit Sub
perr: 
		If (Err.Number) Then
			
			RecordError("btnPreset_Click", "Error # " & Str(Err.Number) & " was generated by " & Err.Source & vbCrLf & Err.Description, scERROR)
		End If
	End Sub
End Class
