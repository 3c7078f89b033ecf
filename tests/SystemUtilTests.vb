''' <summary>
''' Tests SystemUtil. IsDevelopmentPC has two forms: the parameterless one returns False here after
''' warning twice, and the five-argument one is True only when every value matches. SetReg writes a
''' value named after the exe under the HKCU browser-emulation key, and ReplaceCheckName normalises
''' text or warns when it is empty. ClosingBoxes closes each warning box so the tests do not block,
''' and records its caption.
''' </summary>
Public Class SystemUtilTests

    <Fact>
    Public Sub IsDevelopmentPCIsFalseHere()
        Dim result As Boolean = True
        Dim boxes As List(Of String) = ClosingBoxes(Sub() result = SystemUtil.IsDevelopmentPC())
        Assert.False(result)
        ' Here the MAC address and the CPU text cannot be read: each warns.
        Assert.Equal({"警告", "警告"}, boxes)
    End Sub

    <Fact>
    Public Sub SetRegWritesBrowserEmulationValueNamedAfterExe()
        Const keyPath As String = "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION\"
        Dim name As String = IO.Path.GetFileName(Application.ExecutablePath)
        Dim result As Boolean
        Try
            ClosingBoxes(Sub() result = SystemUtil.SetReg())
            Assert.True(result)
            ' The parameterless SetReg writes 11000, and SetReg(10001) overwrites it.
            Assert.Equal(11000, Registry.CurrentUser.OpenSubKey(keyPath).GetValue(name))
            ClosingBoxes(Sub() result = SystemUtil.SetReg(10001))
            Assert.True(result)
            Assert.Equal(10001, Registry.CurrentUser.OpenSubKey(keyPath).GetValue(name))
        Finally
            ' With False, DeleteValue does not throw when the value is missing, so the cleanup
            ' also runs after a failed SetReg.
            Registry.CurrentUser.OpenSubKey(keyPath, True).DeleteValue(name, False)
        End Try
    End Sub

    <Fact>
    Public Sub IsDevelopmentPCNeedsEveryRule()
        Const os As String = "microsoftwindowsnt6.2.9200.0"
        Const cpu As String = "2amd64intel64family6model69stepping1,genuineintel"
        Const path As String = "c:prirorel開発ソースtoolbinrelease"
        ' The arguments are the machine name, the OS text, an empty third value, the CPU text and
        ' the path, all lowercase with the separators removed.
        Assert.True(SystemUtil.IsDevelopmentPC("devbox01", os, "", cpu, path))

        ' Each call below changes one value: the name, the letter case of the name, the OS, the
        ' CPU, the folder, and bin to obj. Each change alone gives False.
        Assert.False(SystemUtil.IsDevelopmentPC("devbox09", os, "", cpu, path))
        Assert.False(SystemUtil.IsDevelopmentPC("DevBox01", os, "", cpu, path))
        Assert.False(SystemUtil.IsDevelopmentPC("devbox01", "microsoftwindowsnt6.1.7601.0", "", cpu, path))
        Assert.False(SystemUtil.IsDevelopmentPC("devbox01", os, "", "4amd64intel64family6model69stepping1,genuineintel", path))
        Assert.False(SystemUtil.IsDevelopmentPC("devbox01", os, "", cpu, "c:othertoolbinrelease"))
        Assert.False(SystemUtil.IsDevelopmentPC("devbox01", os, "", cpu, "c:prirorel開発ソースtoolobjrelease"))
    End Sub

    <Fact>
    Public Sub ReplaceCheckNameNormalisesOrWarnsOnEmpty()
        Dim text As String = "00-1A:2B C\D/E.F,G"
        Assert.True(SystemUtil.ReplaceCheckName(text, "MACアドレス"))
        ' "00-1A:2B C\D/E.F,G" becomes "001a2bcde.f,g": the text is lowercased, '-', ':', space,
        ' '\' and '/' are dropped, and '.' and ',' are kept.
        Assert.Equal("001a2bcde.f,g", text)

        Dim empty As String = ""
        Dim result As Boolean = True
        Dim boxes As List(Of String) = ClosingBoxes(Sub() result = SystemUtil.ReplaceCheckName(empty, "MACアドレス"))
        Assert.False(result)
        ' Empty text stays "", and the method returns False after one warning.
        Assert.Equal("", empty)
        Assert.Equal({"警告"}, boxes)
    End Sub

End Class
