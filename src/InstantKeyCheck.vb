' Wraps a native key-protection library shipped as a 32-bit and a 64-bit DLL that export the same
' aliased entry points. At each call it chooses between them by the pointer size of the running
' process. The constructor fills the key, program, module, image-file and path fields, and the
' path setter also hands the path to the native library. InstantProtection then passes those
' stored fields to the native check. ErrCode and ErrStr report only exceptions raised along the
' way.
Imports System.Runtime.InteropServices

Public Class InstantKeyCheck
    ''' <summary>
    ''' SUCCESS matches the cleared error code; EXCEPTION_ERR is the code recorded whenever a
    ''' managed exception is caught.
    ''' </summary>
    Public Const SUCCESS As Integer = 0
    Public Const EXCEPTION_ERR As Integer = 90

    Protected m_strInitLicenseKey As String
    Protected m_lKeyID As Integer
    Protected m_nProgramID As Integer
    Protected m_nModuleID As Integer
    Protected m_strAppPath As String
    Protected m_lInternalFlag As Integer
    Protected m_strSystemImageFile As String
    Protected m_nErrCode As Integer
    Protected m_strErrStr As String

    Private Declare Function fncInstantProtection32 Lib "EKC3220.dll" Alias "H81" _
       (ByVal hWnd As Integer, _
        ByVal AppPath As String, _
        ByVal KeyID As Integer, _
        ByVal ProgramID As Short, _
        ByVal ModuleID As Short, _
        ByVal SystemImageFile As String) As Boolean

    Private Declare Function fncInstantProtection64 Lib "EKC6420.dll" Alias "H81" _
       (ByVal hWnd As Integer, _
        ByVal AppPath As String, _
        ByVal KeyID As Integer, _
        ByVal ProgramID As Short, _
        ByVal ModuleID As Short, _
        ByVal SystemImageFile As String) As Boolean

    Private Declare Sub fncSetAppPath32 Lib "EKC3220.dll" Alias "H9A" (ByVal AppPath As String)
    Private Declare Sub fncSetAppPath64 Lib "EKC6420.dll" Alias "H9A" (ByVal AppPath As String)

    ''' <summary>
    ''' Returns the native result directly. A False from the DLL without an exception leaves ErrCode
    ''' at 0, so only code 90 means an exception was thrown, for example when the DLL cannot be
    ''' loaded.
    ''' </summary>
    Public Function InstantProtection(ByVal hWnd As Integer) As Boolean
        Try
            ' Initialize the error property.
            InitResProp()
            If isProcess64() Then
                ' Call the fncInstantProtection.
                InstantProtection = fncInstantProtection64(hWnd, m_strAppPath, m_lKeyID, m_nProgramID, m_nModuleID, m_strSystemImageFile)

            Else
                ' Call the fncInstantProtection.
                InstantProtection = fncInstantProtection32(hWnd, m_strAppPath, m_lKeyID, m_nProgramID, m_nModuleID, m_strSystemImageFile)
            End If
        Catch ex As Exception
            HandleException(ex.Message)
            InstantProtection = False
        End Try

    End Function

    Public ReadOnly Property ErrStr() As String
        Get
            Return m_strErrStr
        End Get
    End Property

    Public ReadOnly Property ErrCode() As Integer
        Get
            Return m_nErrCode
        End Get
    End Property

    Public Property AppPath() As String
        Get
            Return m_strAppPath
        End Get
        Set(ByVal Value As String)
            ' The native call comes before the field assignment. If it throws, the stored path
            ' keeps its previous value and the exception is discarded without touching ErrCode or
            ' ErrStr.
            Try
                If (isProcess64()) Then
                    fncSetAppPath64(Value)
                Else
                    fncSetAppPath32(Value)
                End If

                m_strAppPath = Value
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property SystemImageFile() As String
        Get
            Return m_strSystemImageFile
        End Get
        Set(ByVal Value As String)
            m_strSystemImageFile = Value
        End Set
    End Property

    Public Property ModuleID() As Integer
        Get
            Return m_nModuleID
        End Get
        Set(ByVal Value As Integer)
            m_nModuleID = Value
        End Set
    End Property

    Public Property ProgramID() As Integer
        Get
            Return m_nProgramID
        End Get
        Set(ByVal Value As Integer)
            m_nProgramID = Value
        End Set
    End Property

    Public Property KeyID() As Integer
        Get
            Return m_lKeyID
        End Get
        Set(ByVal Value As Integer)
            m_lKeyID = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the caught exception's message with EXCEPTION_ERR; InitResProp resets both to SUCCESS
    ''' and an empty string before each protection check.
    ''' </summary>
    Protected Sub HandleException(ByVal strMessage As String)
        m_nErrCode = EXCEPTION_ERR
        m_strErrStr = strMessage
    End Sub

    Protected Sub InitProp()
        m_lKeyID = 0
        m_nProgramID = 0
        m_nModuleID = 0
        m_strInitLicenseKey = ""
        m_strSystemImageFile = ""
        m_strAppPath = ""
    End Sub

    Protected Sub InitResProp()
        m_nErrCode = 0
        m_strErrStr = ""
    End Sub

    Private Function isProcess64() As Boolean
        ' IntPtr.Size is 8 in a 64-bit process and 4 in a 32-bit one, and this decides which DLL's
        ' entry points are called.
        If IntPtr.Size = 8 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub New(Optional ByVal lKeyID As Integer = 0, _
                   Optional ByVal nProgramID As Integer = 0, _
                   Optional ByVal nModuleID As Integer = 0, _
                    Optional ByVal strSystemImageFile As String = "", _
                    Optional ByVal strAppPath As String = "")
        ' Fields are cleared first and then assigned through the properties. The AppPath setter
        ' therefore forwards the path, even the empty default, to the native library before any
        ' InstantProtection call.
        InitProp()
        InitResProp()

        KeyID = lKeyID
        ProgramID = nProgramID
        ModuleID = nModuleID
        SystemImageFile = strSystemImageFile
        AppPath = strAppPath

    End Sub

End Class
