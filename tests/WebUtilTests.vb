''' <summary>
''' Tests WebUtil, using Logged to read what DebugUtil appended to ErrorLog.txt while the errors
''' were swallowed. IsContainMailAddress finds an address within text, and given Nothing it logs an
''' ArgumentNullException and returns False. The SetUserAgent overloads log nothing.
''' SetWebBrowserIFrameNothing on an unnavigated browser logs a NullReferenceException instead of
''' throwing.
''' </summary>
Public Class WebUtilTests

    <Fact>
    Public Sub IsContainMailAddressFindsAnAddressInText()
        Assert.True(WebUtil.IsContainMailAddress("連絡先は taro.yamada@example.co.jp までどうぞ"))
        ' "@example" has nothing before '@' and no dotted domain, so it is not an address.
        Assert.False(WebUtil.IsContainMailAddress("連絡先は @example まで"))
    End Sub

    <Fact>
    Public Sub IsContainMailAddressLogsNothingAndGivesFalse()
        Dim result As Boolean = True
        Assert.Contains("ArgumentNullException", Logged(Sub() result = WebUtil.IsContainMailAddress(Nothing)))
        Assert.False(result)
    End Sub

    <Fact>
    Public Sub SetUserAgentReachesUrlmon()
        Assert.Equal("", Logged(Sub()
                                    WebUtil.SetUserAgent(True)
                                    WebUtil.SetUserAgent(False)
                                    WebUtil.SetUserAgent("CalraDor test agent")
                                End Sub))
    End Sub

    <Fact>
    Public Sub SetWebBrowserIFrameNothingLogsMissingDocument()
        Using browser As New WebBrowser()
            Assert.Contains("NullReferenceException", Logged(Sub() WebUtil.SetWebBrowserIFrameNothing(browser)))
        End Using
    End Sub

End Class
