Module PanelBuild
    Public Sub BuildStdAlphaPanel(ByVal inf As PanelCreateInfo)
    End Sub
    Public Sub BuildStdXyAlphaPanel(ByVal inf As PanelCreateInfo)
    End Sub
    Public Sub BuildStdButtonPanel(ByVal inf As PanelCreateInfo)
    End Sub
    Public Sub BuildButtonOnlyPanel(ByVal inf As PanelCreateInfo)
    End Sub
    Public Sub BuildVertBtnPanel(ByVal inf As PanelCreateInfo)
    End Sub
End Module
