Module Buttons
    Public Sub Buttons_UpdateButtonData(ByVal iPanelIndex As Integer)
    End Sub
    Public Sub Buttons_UpdateButtonTally(ByVal iPanelIndex As Integer, ByVal iTallyType As Integer, ByVal iChan As Integer)
    End Sub
    Public Sub Buttons_ServiceUserButton(ByVal iPanelIndex As Integer, ByVal iTemplateIndex As Integer, ByVal iBtnIndex As Integer)
    End Sub
    Public Function Buttons_CalcMaxButtons(ByVal iPanelIndex As Integer) As Integer
        Return 0
    End Function
End Module
