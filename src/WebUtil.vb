' Browser helpers: an e-mail pattern test, a process-wide user-agent switch through urlmon, and
' removal of iframe content from a WebBrowser document. All of them catch their own exceptions and
' report them through DebugUtil.CatchException.
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports mshtml

Public Class WebUtil

    Public Shared Function IsContainMailAddress(ByVal strValue As String)
        Try
            Const strEMailExp As String = "\b[A-Z0-9._%+-]+@[A-Z0-9.-]+\.[A-Z]{2,4}\b"
            Dim xRegExp As New Regex(strEMailExp, RegexOptions.IgnoreCase)
            Return xRegExp.Match(strValue).Success
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
            Return False
        End Try
    End Function

    Public Shared Sub SetUserAgent(ByVal isChangeUA As Boolean)
        Try
            Dim strNewUserAgent As String
            ' True selects a mobile Safari user agent, False a desktop Internet Explorer 8 one.
            If isChangeUA Then
                strNewUserAgent = "Mozilla/5.0 (iPhone; U; CPU iPhone OS 2_0 like Mac OS X; ja-jp) AppleWebKit/525.18.1 (KHTML, like Gecko) Version/3.1.1 Mobile/5A345 Safari/525.20"
            Else
                strNewUserAgent = "Mozilla/4.0 (compatible; MSIE 8.0; Windows NT 5.1; Trident/4.0; .NET CLR 2.0.50727; .NET CLR 3.0.04506.30; .NET CLR 3.0.04506.648)"
            End If
            SetUserAgent(strNewUserAgent)
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
        End Try
    End Sub

    Public Shared Sub SetUserAgent(ByVal strUserAgent As String)
        Try
            Const URLMON_OPTION_USERAGENT As Integer = &H10000001
            ' Sets the user agent for URL Moniker requests made by this process, which include
            ' WebBrowser controls. The string is marshaled as ANSI and its character count is
            ' passed as the length; a null argument fails on Length and is caught.
            UrlMkSetSessionOption(URLMON_OPTION_USERAGENT, strUserAgent, strUserAgent.Length, 0)
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
        End Try
    End Sub

    <DllImport("urlmon.dll", CharSet:=CharSet.Ansi)> _
    Private Shared Function UrlMkSetSessionOption(ByVal dwOption As Integer, ByVal str As String, ByVal nLength As Integer, ByVal dwReserved As Integer) As Integer
    End Function

    ''' <summary>iframeの除去</summary>
    ''' <param name="WebBrowser1">WebBrowser1</param>
    Public Shared Sub SetWebBrowserIFrameNothing(ByVal WebBrowser1 As WebBrowser)
        Try
            Dim elementCollection As mshtml.IHTMLElementCollection
            Dim iHTMLFrameElement As mshtml.IHTMLFrameBase
            Dim doc As mshtml.HTMLDocument

            elementCollection = Nothing
            ' Fails if no document is loaded yet; the exception is caught below.
            doc = CType(WebBrowser1.Document.DomDocument, mshtml.HTMLDocument)
            Application.DoEvents()
            elementCollection = doc.getElementsByTagName("iframe")
            For Each iHTMLFrameElement In elementCollection
                ' Only iframes that have a source are blanked; setting src to "" stops their
                ' content, and DoEvents lets the browser apply each change.
                If iHTMLFrameElement.src <> "" Then
                    iHTMLFrameElement.src = ""
                    Application.DoEvents()
                End If
            Next iHTMLFrameElement
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
        End Try
    End Sub

End Class
