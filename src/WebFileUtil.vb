' Downloads a file to a local path and, for text, reads it back and deletes the temporary copy.
' DownloadFile always clears the target first and reports any failure as False rather than
' throwing. The text helper repeats the download while a reported success leaves no file behind.
Imports System.Net
Imports System.IO

Public Class WebFileUtil

    ''' <summary>ネットからテキストファイルのダウンロード</summary>
    Public Shared Function GetDownloadFileText(ByVal strWebUrl As String, _
                                               ByVal isTimeout As Boolean) As String
        ' Uses a fixed file name in the startup folder as the temporary copy.
        Return GetDownloadFileText(strWebUrl, Application.StartupPath & "\prirorel.txt", isTimeout)
    End Function

    ''' <summary>ネットからテキストファイルのダウンロード</summary>
    Private Shared Function GetDownloadFileText(ByVal strWebUrl As String, _
                                                ByVal strLocalFilePath As String, _
                                                ByVal isTimeout As Boolean) As String
        Do
            Try
                If DownloadFile(strWebUrl, strLocalFilePath, isTimeout) = False Then
                    Return Nothing
                End If
            Catch exWeb As System.Net.WebException
                If DownloadFile(strWebUrl, strLocalFilePath, False) = False Then
                    Return Nothing
                End If
            End Try
        Loop Until System.IO.File.Exists(strLocalFilePath)

        Dim strAllText As String = System.IO.File.ReadAllText(strLocalFilePath)
        Try
            Return strAllText
        Catch ex As Exception
            Return Nothing
        Finally
            ' Runs after the text has been read, so the temporary copy is already gone when the
            ' caller receives the text.
            System.IO.File.Delete(strLocalFilePath) '一時ファイルは削除
        End Try
    End Function

    Public Shared Function DownloadFile(ByVal strWebUrl As String, _
                                        ByVal strLocalFilePath As String, _
                                        ByVal isTimeout As Boolean) As Boolean
        Try
            System.IO.File.Delete(strLocalFilePath)
            Application.DoEvents()

            If isTimeout = False Then
                ' This also clears the process-wide default proxy, so later WebRequest calls
                ' anywhere in the program go without a proxy too.
                WebRequest.DefaultWebProxy = Nothing
                Application.DoEvents()

                Using wc As New WebClient()
                    Application.DoEvents()
                    wc.Proxy = Nothing 'プロクシ削除（7秒短縮による）
                    Application.DoEvents()
                    wc.DownloadFile(strWebUrl, strLocalFilePath) 'ダウンロード
                    Application.DoEvents()
                End Using
            Else
                ' Passes an empty user name and password, no progress UI, a 10000 ms connection
                ' timeout, and permission to overwrite.
                My.Computer.Network.DownloadFile(strWebUrl, strLocalFilePath, "", "", False, 10000, True)
            End If
            Application.DoEvents()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
