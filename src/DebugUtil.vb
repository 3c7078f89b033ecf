''' <summary>The error path of the other classes: warning boxes and the error log.</summary>
Public Class DebugUtil

    ''' <summary>Shows text in a warning box with an OK button.</summary>
    Public Shared Sub ShowMessageWarning(ByVal strMessage As String)
        MessageBox.Show(strMessage, "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Appends the time and the exception to ErrorLog.txt beside the program, and shows its message in an
    ''' error box when isShowMessage or Settings.ShowErrorMessage is True. It never rethrows.
    ''' </summary>
    Public Shared Sub CatchException(ByVal ex As Exception, ByVal isShowMessage As Boolean)
        Try
            System.IO.File.AppendAllText(Application.StartupPath & "\ErrorLog.txt", Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & ex.ToString & vbCrLf)
            If isShowMessage OrElse Settings.ShowErrorMessage Then
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch
        End Try
    End Sub

End Class
