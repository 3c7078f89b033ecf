' Adds or removes this executable's full path in a line-based list file, whose location comes from
' a per-user registry value. The path is first removed wherever it appears and then appended once
' when requested, so repeated calls never duplicate it.
Imports Microsoft.Win32

''' <summary>TOOLLIST.txtの記述</summary>
Public Class ToolListUtil

    ''' <summary>TOOLLIST.txtの記述</summary>
    Public Shared Sub WriteToolListFilePath(ByVal flg As Boolean)
        Try
            Dim toolListPath As String = GetToolListFilePath()
            If Not String.IsNullOrEmpty(toolListPath) Then
                Dim strAll As String = ""
                If System.IO.File.Exists(toolListPath) Then strAll = System.IO.File.ReadAllText(toolListPath, MainClass.TEXT_ENCODING).Trim & vbCrLf
                ' For the file "A" CRLF "B" with this exe "B", trimming and adding CRLF gives
                ' "A\r\nB\r\n" and the removal leaves "A\r\n". With flg True, "B" is appended and
                ' a final CRLF restored, because both colon-joined statements belong to the
                ' single-line If.
                If strAll.Contains(Application.ExecutablePath & vbCrLf) Then strAll = strAll.Replace(Application.ExecutablePath & vbCrLf, "")
                If flg Then strAll &= Application.ExecutablePath : strAll = strAll.Trim & vbCrLf
                System.IO.File.WriteAllText(toolListPath, strAll, MainClass.TEXT_ENCODING)
            End If
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' CreateSubKey creates the key if it is missing; a missing value comes back as "", and then
    ''' the writer does nothing.
    ''' </summary>
    Private Shared Function GetToolListFilePath() As String
        Try
            'レジストリキーのルートパス
            Dim str As String = "Software\PriroRel\"

            'サブキーの作成
            Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(str)
            'キーからデータを読み出す
            Dim o As Object = regKey.GetValue("ToolListFilePath", "")
            'キーを閉じる
            regKey.Close()

            Return o.ToString
        Catch ex As Exception
            DebugUtil.CatchException(ex, False)
            Return ""
        End Try
    End Function

End Class
