''' <summary>Message boxes and DebugUtil's error log, as the tests see them.</summary>
Friend Module Helpers

    ''' <summary>Runs action, closes each message box it shows, and returns their captions.</summary>
    Function ClosingBoxes(ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Using timer As New Timer() With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           captions.Add(box.Text)
                                           box.Close()
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return captions
    End Function

    ''' <summary>Runs action and returns what DebugUtil logged meanwhile; the log is removed.</summary>
    Function Logged(ByVal action As Action) As String
        Dim path As String = IO.Path.Combine(Application.StartupPath, "ErrorLog.txt")
        IO.File.Delete(path)
        action()
        If Not IO.File.Exists(path) Then Return ""
        Dim text As String = IO.File.ReadAllText(path)
        IO.File.Delete(path)
        Return text
    End Function

End Module
