' Gathers machine facts and passes each through ReplaceCheckName. The facts are the domain or
' computer name, the user name, the OS version string, the first MAC address found through WMI,
' CPU environment variables and the startup folder. ReplaceCheckName warns on an empty value and
' turns any other value into lower case with spaces, hyphens, colons and slashes removed.
' IsDevelopmentPC takes these normalized facts and returns True only when every fixed check on
' name, OS, processor and folder passes. SetReg uses that result when it registers the executable
' under the browser emulation key.
Imports System.Management
Imports System.Text
Imports Microsoft.Win32

Public Class SystemUtil

    ''' <summary>
    ''' Returns Nothing after a warning when the name is empty; otherwise the normalized form, so
    ''' "My-PC" becomes "mypc".
    ''' </summary>
    Friend Shared Function GetUserDomainName() As String
        Dim computerName As String = System.Environment.UserDomainName
        If ReplaceCheckName(computerName, "PC名") = False Then Return Nothing
        Return computerName
    End Function

    Friend Shared Function GetNinsyouUserName() As String
        Dim PCUserName As String = System.Environment.UserName
        If ReplaceCheckName(PCUserName, "PCユーザー名") = False Then Return Nothing
        Return PCUserName
    End Function

    ''' OS（バージョン）
    Friend Shared Function GetOSVersion() As String
        Dim OSVersion As String
        OSVersion = System.Environment.OSVersion.VersionString
        If ReplaceCheckName(OSVersion, "OSバージョン") = False Then Return Nothing
        Return OSVersion
    End Function

    ''' MACアドレス
    Friend Shared Function GetMacAddress() As String
        Dim macAddress As String = GetMacAddressMain()
        If ReplaceCheckName(macAddress, "MACアドレス") = False Then Return Nothing
        Return macAddress
    End Function

    ''' <summary>
    ''' Queries WMI for adapters with AdapterTypeID 0 and keeps only the first MAC address returned,
    ''' because the loop exits after one item. No matching adapter gives an empty string, which
    ''' GetMacAddress then rejects; any WMI error gives Nothing.
    ''' </summary>
    Private Shared Function GetMacAddressMain() As String
        Try
            Dim scope As New ManagementScope()
            scope.Connect()

            Dim oQuery As New ObjectQuery("select MACAddress from Win32_NetworkAdapter where AdapterTypeID=0")
            Dim oSearcher As New System.Management.ManagementObjectSearcher(scope, oQuery)

            Dim queryCollection As System.Management.ManagementObjectCollection = oSearcher.Get()
            Dim strResult As New StringBuilder
            Dim m As System.Management.ManagementObject

            For Each m In queryCollection
                ' Trim removes the trailing space, so a single address such as "00:11:22:33:44:55"
                ' comes back unchanged here and loses its colons later in ReplaceCheckName.
                strResult.Append(m.GetPropertyValue("MACAddress")).Append(" ")
                Exit For
            Next
            Return strResult.ToString.Trim()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>CPU情報</summary>
    Friend Shared Function GetProcessorText() As String
        Dim NUMBER_OF_PROCESSORS As String = System.Environment.GetEnvironmentVariable("NUMBER_OF_PROCESSORS")
        Dim PROCESSOR_ARCHITECTURE As String = System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
        Dim PROCESSOR_IDENTIFIER As String = System.Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER")
        ' Missing variables add empty strings, so the result is empty only when all three are
        ' unset.
        Dim processorText As String = NUMBER_OF_PROCESSORS & PROCESSOR_ARCHITECTURE & PROCESSOR_IDENTIFIER
        ' The Boolean result is ignored. An empty value still shows the warning but comes back as
        ' an empty string rather than Nothing, and a non-empty one is normalized in place through
        ' ByRef.
        ReplaceCheckName(processorText, "CPU情報")
        Return processorText
    End Function

    Friend Shared Function GetSPath() As String
        Dim sPath As String = Application.StartupPath
        ReplaceCheckName(sPath, "StartupPath")
        Return sPath
    End Function

    ''' <summary>
    ''' Changes str in place through ByRef, so callers receive the normalized text in their own
    ''' variable; "Microsoft Windows NT 6.2.9200.0" becomes "microsoftwindowsnt6.2.9200.0", with
    ''' dots and commas kept. A null or empty input shows a warning naming strName and returns
    ''' False, leaving str untouched.
    ''' </summary>
    Friend Shared Function ReplaceCheckName(ByRef str As String, ByVal strName As String) As Boolean
        If String.IsNullOrEmpty(str) Then
            DebugUtil.ShowMessageWarning(strName & "の取得に失敗しました。")
            Return False
        End If
        str = str.ToLower _
                .Replace(" ", "") _
                .Replace("-", "") _
                .Replace(":", "") _
                .Replace("\", "") _
                .Replace("/", "")
        Return True 'OK
    End Function

    '開発ＰＣのチェック
    Public Shared Function IsDevelopmentPC() As Boolean
        ' Passes the raw UserDomainName without normalizing it, so it is compared case-sensitively
        ' with the listed names.
        Return IsDevelopmentPC(System.Environment.UserDomainName)
    End Function
    Friend Shared Function IsDevelopmentPC(ByVal ninsyouPCName As String) As Boolean
        Dim OSVersion As String = GetOSVersion()
        Dim processorText As String = GetProcessorText()
        Dim sPath As String = GetSPath()
        Dim macAddress As String = GetMacAddress()
        ' The gathered values are already normalized, so the fixed strings they are compared
        ' against must also be lower case with those characters removed.
        Return IsDevelopmentPC(ninsyouPCName, OSVersion, macAddress, processorText, sPath) '参照ＰＣ名
    End Function
    Friend Shared Function IsDevelopmentPC(ByVal ninsyouPCName As String, _
                                           ByVal OSVersion As String, _
                                           ByVal macAddress As String, _
                                           ByVal processorText As String, _
                                           ByVal sPath As String) As Boolean
        ' Each check returns False as soon as it fails, so all four groups (name, OS version,
        ' processor, startup folder) must match for a True result.
        If Not (ninsyouPCName = "devbox01" OrElse _
                ninsyouPCName = "devbox02" OrElse _
                ninsyouPCName = "DevBox-02" OrElse _
                ninsyouPCName = "devbox03") Then Return False

        If Not OSVersion.Contains("6.2.9200.0") Then Return False
        If Not (processorText.Contains("2amd64intel64family6model69stepping1,genuineintel") OrElse _
                processorText.Contains("12amd64intel64family6model158stepping10,genuineintel")) Then Return False
        ' The folder must contain the project folder text and also a bin\Release or bin\Debug
        ' part, which reads as "binrelease" or "bindebug" once the backslashes are removed.
        If Not (sPath.Contains("prirorel開発ソース") AndAlso _
                (sPath.Contains("binrelease") OrElse sPath.Contains("bindebug"))) Then Return False
        Return True '開発PC
    End Function

    ''' <summary>
    ''' InternetExplorer11用のレジストリキーを作成する
    ''' </summary>
    ''' <param name="value">対応する値。11000で対応。</param>
    ''' <returns>成否</returns>
    Public Shared Function SetReg(Optional ByVal value As Integer = 11000) As Boolean
        Try
            'レジストリキーのルートパス
            Dim keypath As String = "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION\"

            'サブキーの作成
            Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(keypath)
            '値の追加
            'レジストリキーの名前 == 実行ファイル名
            Dim str As String = System.Windows.Forms.Application.ExecutablePath
            ' LastIndexOf returns -1 when there is no path separator ("\" on Windows), and
            ' Substring(0) then keeps the whole string.
            Dim nfindStart As Integer = str.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
            ' For "C:\Tools\App.exe" this leaves "App.exe"; FEATURE_BROWSER_EMULATION looks up the
            ' running process by this value name.
            str = str.Substring(nfindStart + 1)
            regKey.SetValue(str, value)
            If IsDevelopmentPC() Then
                ' On a development machine the same value is also written for the Visual Studio
                ' hosting process name, so "App.EXE" becomes "App.vshost.exe" and debugging runs
                ' get the same emulation mode.
                str = str.Replace(".EXE", ".exe").Replace(".exe", ".vshost.exe")
                regKey.SetValue(str, value)
            End If
            'キーを閉じる
            regKey.Close()
            Application.DoEvents()
            Return True
        Catch ex As Exception
            ' Any registry error is reported through DebugUtil.CatchException without rethrowing,
            ' and the caller only sees False.
            DebugUtil.CatchException(ex, False)
            Return False
        End Try
    End Function


End Class
