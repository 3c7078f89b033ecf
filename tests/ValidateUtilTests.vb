''' <summary>
''' Tests CheckInteger, which parses the text into value and returns True inside the range, or warns
''' and returns False. Both bounds are inclusive: with MAX 100, 100 passes and 101 fails, and
''' without MIN, 1 passes and 0 fails. Non-numeric text fails.
''' </summary>
Public Class ValidateUtilTests

    <Fact>
    Public Sub CheckIntegerAcceptsNumberInRange()
        Dim value As Integer
        Dim result As Boolean
        ' The empty caption list shows that a valid number raises no warning.
        Assert.Empty(ClosingBoxes(Sub() result = ValidateUtil.CheckInteger("数量", "42", value, 100)))
        Assert.True(result)
        Assert.Equal(42, value)
    End Sub

    <Fact>
    Public Sub CheckIntegerWarnsOutsideItsRules()
        Dim value As Integer
        Dim results As New List(Of Boolean)
        Dim boxes As List(Of String) = ClosingBoxes(
            Sub()
                results.Add(ValidateUtil.CheckInteger("数量", "abc", value))
                results.Add(ValidateUtil.CheckInteger("数量", "101", value, 100))
                results.Add(ValidateUtil.CheckInteger("数量", "0", value))
                ' The bounds themselves are in range.
                results.Add(ValidateUtil.CheckInteger("数量", "100", value, 100))
                results.Add(ValidateUtil.CheckInteger("数量", "1", value))
            End Sub)
        Assert.Equal({False, False, False, True, True}, results)
        ' There is one warning for each False result and none for the two bounds.
        Assert.Equal({"警告", "警告", "警告"}, boxes)
    End Sub

End Class
