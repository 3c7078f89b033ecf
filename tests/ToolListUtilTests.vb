''' <summary>
''' Tests WriteToolListFilePath, which edits the list file whose path is stored in
''' HKCU\Software\PriroRel as ToolListFilePath. True moves this exe's line to the end, and False
''' removes it, keeping the other lines in order, Japanese ones included. Without a registered path
''' it logs nothing and creates no value.
''' </summary>
Public Class ToolListUtilTests

    Const KEY_PATH As String = "Software\PriroRel\"

    <Fact>
    Public Sub TrueMovesThisExeLastAndFalseRemovesIt()
        Dim list As String = IO.Path.GetTempFileName()
        Dim exe As String = Application.ExecutablePath
        Const first As String = "C:\tools\first.exe"
        Const japanese As String = "C:\ツール\日本語.exe"
        ' The list is written in MainClass.TEXT_ENCODING so the Japanese line survives the
        ' rewrite.
        IO.File.WriteAllText(list, first & vbCrLf & exe & vbCrLf & japanese & vbCrLf, MainClass.TEXT_ENCODING)
        Registry.CurrentUser.CreateSubKey(KEY_PATH).SetValue("ToolListFilePath", list)
        Try
            ToolListUtil.WriteToolListFilePath(True)
            Assert.Equal(first & vbCrLf & japanese & vbCrLf & exe & vbCrLf, IO.File.ReadAllText(list, MainClass.TEXT_ENCODING))
            ToolListUtil.WriteToolListFilePath(False)
            Assert.Equal(first & vbCrLf & japanese & vbCrLf, IO.File.ReadAllText(list, MainClass.TEXT_ENCODING))
        Finally
            Registry.CurrentUser.OpenSubKey(KEY_PATH, True).DeleteValue("ToolListFilePath", False)
            IO.File.Delete(list)
        End Try
    End Sub

    <Fact>
    Public Sub NoRegisteredPathWritesNothing()
        Assert.Equal("", Logged(Sub() ToolListUtil.WriteToolListFilePath(True)))
        Assert.Null(Registry.CurrentUser.OpenSubKey(KEY_PATH).GetValue("ToolListFilePath"))
    End Sub

End Class
