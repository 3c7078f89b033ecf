' Wraps a shared ApplicationSettingsBase as typed static properties, one for each key constant
' below. The ApplicationSettingsBase field must be assigned before use. Until then every getter
' returns Nothing, which becomes False, 0 or a null String depending on the property type, while
' setters work on the missing object directly. Every setter writes its value and then calls Save,
' so each assignment is persisted on its own. IsWriteLog2 is the one property that falls back to
' DebugMode when its key cannot be read or written.
Imports System.Configuration

Public Class Settings
    ''' <summary>
    ''' Key names passed to the settings indexer; each must match a setting defined on the assigned
    ''' settings object, or reading it throws. Only this key and the process-end key are visible
    ''' outside the class.
    ''' </summary>
    Public Const SETTINGS_CODE As String = "Code"
    Const SETTINGS_KKTYPE As String = "KKType"
    Const SETTINGS_DEBUG_MODE As String = "DebugMode"
    Const SETTINGS_IS_WRITE_LOG2 As String = "IsWriteLog2"
    Const SETTINGS_SHOW_ERROR_MESSAGE As String = "ShowErrorMessage"
    Const SETTINGS_SHOW_PROCESS_END_MESSAGE As String = "ShowProcessEndMessage"
    Public Const SETTINGS_PROCESS_END_EXE As String = "ProcessEndExe"
    Const SETTINGS_IS_DELETE_COOKIE As String = "IsDeleteCookie"
    Const SETTINGS_USE_PASSIVE As String = "UsePassive"
    Const SETTINGS_FTP_TIMEOUT As String = "FTPTimeout"
    Const SETTINGS_AUTO_KIDOU As String = "AutoKidou"

    ''' <summary>
    ''' Shared by all properties: whichever object is stored here decides where values are read from
    ''' and saved to.
    ''' </summary>
    Protected Friend Shared ApplicationSettingsBase As ApplicationSettingsBase = Nothing

    ''' <summary>コード</summary>
    Friend Shared Property Code() As String
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CStr(ApplicationSettingsBase(SETTINGS_CODE))
        End Get
        Set(ByVal value As String)
            ApplicationSettingsBase(SETTINGS_CODE) = value
            Save()
        End Set
    End Property

    Friend Shared Property KKType() As String
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CStr(ApplicationSettingsBase(SETTINGS_KKTYPE))
        End Get
        Set(ByVal value As String)
            ApplicationSettingsBase(SETTINGS_KKTYPE) = value
            Save()
        End Set
    End Property

    Public Shared Property DebugMode() As Boolean
        Get
            ' Nothing converted to Boolean is False, so debug mode reads as off until a settings
            ' object is assigned.
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CBool(ApplicationSettingsBase(SETTINGS_DEBUG_MODE))
        End Get
        Set(ByVal value As Boolean)
            ApplicationSettingsBase(SETTINGS_DEBUG_MODE) = value
            Save()
        End Set
    End Property

    Public Shared Property IsWriteLog2() As Boolean
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            ' If the IsWriteLog2 key is absent or unreadable, the getter reports DebugMode
            ' instead, so a settings object without this key logs in step with debug mode.
            Try
                Return CBool(ApplicationSettingsBase(SETTINGS_IS_WRITE_LOG2))
            Catch ex As Exception
                Return DebugMode
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                ApplicationSettingsBase(SETTINGS_IS_WRITE_LOG2) = value
                Save()
            Catch ex As Exception
                ' When storing the value fails, it is written to DebugMode instead, which changes
                ' debug mode as a side effect and saves through that property.
                DebugMode = value
            End Try
        End Set
    End Property

    Public Shared Property ShowErrorMessage() As Boolean
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CBool(ApplicationSettingsBase(SETTINGS_SHOW_ERROR_MESSAGE))
        End Get
        Set(ByVal value As Boolean)
            ApplicationSettingsBase(SETTINGS_SHOW_ERROR_MESSAGE) = value
            Save()
        End Set
    End Property

    Public Shared Property ShowProcessEndMessage() As Boolean
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CBool(ApplicationSettingsBase(SETTINGS_SHOW_PROCESS_END_MESSAGE))
        End Get
        Set(ByVal value As Boolean)
            ApplicationSettingsBase(SETTINGS_SHOW_PROCESS_END_MESSAGE) = value
            Save()
        End Set
    End Property

    ''' <summary>プロセス終了時起動EXE</summary>
    Friend Shared Property ProcessEndExe() As String
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CStr(ApplicationSettingsBase(SETTINGS_PROCESS_END_EXE))
        End Get
        Set(ByVal value As String)
            ApplicationSettingsBase(SETTINGS_PROCESS_END_EXE) = value
            Save()
        End Set
    End Property

    Public Shared Property IsDeleteCookie() As Boolean
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CBool(ApplicationSettingsBase(SETTINGS_IS_DELETE_COOKIE))
        End Get
        Set(ByVal value As Boolean)
            ApplicationSettingsBase(SETTINGS_IS_DELETE_COOKIE) = value
            Save()
        End Set
    End Property

    Friend Shared Property UsePassive() As Boolean
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CBool(ApplicationSettingsBase(SETTINGS_USE_PASSIVE))
        End Get
        Set(ByVal value As Boolean)
            ApplicationSettingsBase(SETTINGS_USE_PASSIVE) = value
            Save()
        End Set
    End Property

    Friend Shared Property FTPTimeout() As Integer
        Get
            ' Returns 0, the Integer default, when no settings object is assigned.
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CInt(ApplicationSettingsBase(SETTINGS_FTP_TIMEOUT))
        End Get
        Set(ByVal value As Integer)
            ApplicationSettingsBase(SETTINGS_FTP_TIMEOUT) = value
            Save()
        End Set
    End Property

    Friend Shared Property AutoKidou() As Boolean
        Get
            If ApplicationSettingsBase Is Nothing Then Return Nothing
            Return CBool(ApplicationSettingsBase(SETTINGS_AUTO_KIDOU))
        End Get
        Set(ByVal value As Boolean)
            ApplicationSettingsBase(SETTINGS_AUTO_KIDOU) = value
            Save()
        End Set
    End Property

    ''' <summary>
    ''' Persists all current values of the assigned object; a failure is handed to
    ''' DebugUtil.CatchException with False and not rethrown, so callers of the setters never see
    ''' save errors.
    ''' </summary>
    Public Shared Sub Save()
        Try
            ApplicationSettingsBase.Save()
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
        End Try
    End Sub

End Class
