''' <summary>
''' Exposes one public license-key string constant, readable anywhere without module qualification.
''' </summary>
Module SocketToolsLicense
    Public Const SocketWrenchLicenseKey As String = "YOUR-SOCKETWRENCH-LICENSE-KEY"
End Module
