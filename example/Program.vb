''' <summary>Calls each CalraDor job from the command line, one verb a job (README lists them).</summary>
Public Class Program
    Inherits Settings

    ''' <summary>
    ''' ApplicationSettingsBase has to be set before any Settings property is used, because the
    ''' Settings tests show that reads with no settings object give only defaults (Nothing, False,
    ''' 0).
    ''' </summary>
    Public Shared Sub Main(ByVal args As String())
        ' The caller's part: hand in the project's settings.
        ApplicationSettingsBase = Global.CalraDor.My.MySettings.Default
        ' With no arguments the verb is "", which matches no Case and falls to Case Else, so the
        ' usage line is printed.
        Dim verb As String = If(args.Length > 0, args(0), "")
        Select Case verb
            Case "settings"
                ' NAME VALUE sets the named shared Settings property by reflection, with Nothing
                ' as the target because the property is shared, before the five flags below are
                ' printed. VALUE goes through CBool, so "True", "False" or a number.
                If args.Length > 2 Then GetType(Settings).GetProperty(args(1)).SetValue(Nothing, CBool(args(2)))
                For Each name As String In {"DebugMode", "IsWriteLog2", "ShowErrorMessage", "ShowProcessEndMessage", "IsDeleteCookie"}
                    Console.WriteLine(name & " = " & GetType(Settings).GetProperty(name).GetValue(Nothing))
                Next
            Case "devpc"
                Console.WriteLine("IsDevelopmentPC: " & SystemUtil.IsDevelopmentPC())
            Case "setreg"
                ' Without VALUE the parameterless SetReg runs, and the SystemUtil test shows that
                ' it writes 11000.
                Console.WriteLine("SetReg: " & If(args.Length > 1, SystemUtil.SetReg(CInt(args(1))), SystemUtil.SetReg()))
            Case "toollist"
                ' Any word other than "on" gives False, which removes this program from the tool
                ' list. True moves it to the end.
                Dim flg As Boolean = args(1) = "on"
                ToolListUtil.WriteToolListFilePath(flg)
                Console.WriteLine("WriteToolListFilePath(" & flg & ") done")
            Case "check"
                Dim value As Integer
                Dim result As Boolean
                ' The argument count picks the overload: five arguments pass MAX and MIN, four
                ' pass MAX only. For example, "check 数量 42 100" prints True with value 42.
                If args.Length > 4 Then
                    result = ValidateUtil.CheckInteger(args(1), args(2), value, CInt(args(3)), CInt(args(4)))
                ElseIf args.Length > 3 Then
                    result = ValidateUtil.CheckInteger(args(1), args(2), value, CInt(args(3)))
                Else
                    result = ValidateUtil.CheckInteger(args(1), args(2), value)
                End If
                Console.WriteLine("CheckInteger: " & result & ", value " & value)
            Case "download"
                ' A third argument of any text passes True, because only its presence is tested.
                Dim text As String = WebFileUtil.GetDownloadFileText(args(1), args.Length > 2)
                ' If() prints the fallback when GetDownloadFileText returns Nothing, as it does
                ' for a closed port.
                Console.WriteLine(If(text, "(no text downloaded)"))
            Case "mail"
                Console.WriteLine("IsContainMailAddress: " & WebUtil.IsContainMailAddress(args(1)))
            Case "ua"
                Select Case args(1)
                    ' "iphone" passes True and "ie" passes False. Any other text is passed on as
                    ' the agent string itself.
                    Case "iphone" : WebUtil.SetUserAgent(True)
                    Case "ie" : WebUtil.SetUserAgent(False)
                    Case Else : WebUtil.SetUserAgent(args(1))
                End Select
                Console.WriteLine("SetUserAgent done")
            Case "iframes"
                Dim form As New Form()
                Dim browser As New WebBrowser()
                form.Controls.Add(browser)
                form.Show()
                browser.Navigate(args(1))
                ' The WebBrowser loads asynchronously on the message loop, so DoEvents must pump
                ' messages or ReadyState never changes. The wait is capped at five seconds.
                Dim deadline As Date = Now.AddSeconds(5)
                Do While browser.ReadyState <> WebBrowserReadyState.Complete AndAlso Now < deadline
                    Application.DoEvents()
                Loop
                ' If no document has loaded, the WebUtil test shows this call logs a
                ' NullReferenceException and returns instead of throwing.
                WebUtil.SetWebBrowserIFrameNothing(browser)
                Console.WriteLine("Document: " & If(browser.Document Is Nothing, "Nothing (the error is in ErrorLog.txt)", "iframes blanked"))
                form.Close()
            Case Else
                Console.WriteLine("verbs: settings [NAME VALUE] | devpc | setreg [VALUE] | toollist on|off | check LABEL TEXT [MAX [MIN]] | download URL [timeout] | mail TEXT | ua iphone|ie|TEXT | iframes URL")
        End Select
    End Sub

End Class
