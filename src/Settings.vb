' Holds shared configuration values for the whole program as module properties, each backed by a
' private field that starts as an empty string or False. Assigning Company, DataTarget, License or
' Password sets ConfigChanged to True, but ConString and Version do not. Nothing here clears the
' flag, so callers must reset it themselves.
Option Explicit On

Module Settings
    ''' <summary>
    ''' Once set, the flag stays True until a caller assigns False.
    ''' </summary>
    Private m_bConfigChanged As Boolean = False
    Property ConfigChanged() As Boolean
        Get
            Return m_bConfigChanged
        End Get
        Set(ByVal Value As Boolean)
            m_bConfigChanged = Value
        End Set
    End Property

    Private m_sConString As String = ""
    Property ConString() As String
        Get
            Return m_sConString
        End Get
        Set(ByVal Value As String)
            m_sConString = Value
        End Set
    End Property

    Private m_sVersion As String = ""
    Property Version() As String
        Get
            Return m_sVersion
        End Get
        Set(ByVal Value As String)
            m_sVersion = Value
        End Set
    End Property

    Private m_sCompanyName As String = ""
    Property Company() As String
        Get
            Return m_sCompanyName
        End Get
        Set(ByVal Value As String)
            m_sCompanyName = Value
            ' The flag is set even when the new value equals the old one.
            m_bConfigChanged = True
        End Set
    End Property

    Private m_sDataTarget As String = ""
    Property DataTarget() As String
        Get
            Return m_sDataTarget
        End Get
        Set(ByVal Value As String)
            m_sDataTarget = Value
            m_bConfigChanged = True
        End Set
    End Property

    Private m_sLicense As String = ""
    Property License() As String
        Get
            Return m_sLicense
        End Get
        Set(ByVal Value As String)
            m_sLicense = Value
            m_bConfigChanged = True
        End Set
    End Property

    Private m_sPassword As String = ""
    Property Password() As String
        Get
            Return m_sPassword
        End Get
        Set(ByVal Value As String)
            m_sPassword = Value
            m_bConfigChanged = True
        End Set
    End Property

End Module
