Imports System.Configuration

Public Class SettingsTests

    ''' <summary>A settings object without the IsWriteLog2 key.</summary>
    Public Class DebugOnlySettings
        Inherits ApplicationSettingsBase

        ''' <summary>
        ''' DebugOnlySettings defines only DebugMode (user scope, default False), so the IsWriteLog2
        ''' key is absent.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property DebugMode() As Boolean
            Get
                Return CBool(Me("DebugMode"))
            End Get
            Set(ByVal value As Boolean)
                Me("DebugMode") = value
            End Set
        End Property
    End Class

    <Fact>
    Public Sub SettersSaveAtOnce()
        Settings.ApplicationSettingsBase = Global.CalraDor.My.MySettings.Default
        Try
            Settings.Code = "KK-001"
            Settings.DebugMode = True
            Settings.FTPTimeout = 30
            ' A fresh MySettings instance reloads the stored user settings, so matching values
            ' prove each setter saves at once rather than only in memory.
            Dim reread As New Global.CalraDor.My.MySettings()
            Assert.Equal("KK-001", reread.Code)
            Assert.True(reread.DebugMode)
            Assert.Equal(30, reread.FTPTimeout)
        Finally
            ' The Finally block writes back "", False and 0 so the test values do not stay in the
            ' stored settings.
            Settings.Code = ""
            Settings.DebugMode = False
            Settings.FTPTimeout = 0
        End Try
    End Sub

    <Fact>
    Public Sub NoSettingsGivesDefaultsAndIsWriteLog2FallsBackToDebugMode()
        ' With no settings object each getter gives its type's default.
        Settings.ApplicationSettingsBase = Nothing
        Assert.Null(Settings.Code)
        Assert.False(Settings.IsWriteLog2)
        Assert.Equal(0, Settings.FTPTimeout)

        Dim lacking As New DebugOnlySettings()
        Settings.ApplicationSettingsBase = lacking
        Try
            ' Because the lacking object has no IsWriteLog2 key, the setter writes DebugMode, and
            ' the getter reads that same value back.
            Settings.IsWriteLog2 = True
            Assert.True(lacking.DebugMode)
            Assert.True(Settings.IsWriteLog2)
        Finally
            Settings.IsWriteLog2 = False
            ' The project's settings are restored for the tests that follow.
            Settings.ApplicationSettingsBase = Global.CalraDor.My.MySettings.Default
        End Try
    End Sub

End Class
