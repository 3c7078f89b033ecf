Public Class ValidateUtil

    ''' <summary>
    ''' The accepted range is inclusive, from minValue to maxValue. The default minimum of 1 rejects
    ''' zero and negatives. Text that is not a number or overflows Int32 fails TryParse.
    ''' </summary>
    Public Shared Function CheckInteger(ByVal strLabel As String, ByVal strValue As String, ByRef intValue As Integer, _
                   Optional ByVal maxValue As Integer = Integer.MaxValue, Optional ByVal minValue As Integer = 1) As Boolean
        Dim result As Boolean = Int32.TryParse(strValue, intValue)
        If result = False Then
            DebugUtil.ShowMessageWarning(strLabel & "は数字で入力してください")
            Return False
        ElseIf intValue > maxValue Then
            DebugUtil.ShowMessageWarning(strLabel & "は" & maxValue & "以下の値を入力してください")
            Return False
        ElseIf intValue < minValue Then
            DebugUtil.ShowMessageWarning(strLabel & "は" & minValue & "以上の値を入力してください")
            Return False
        End If
        Return result
    End Function

End Class
