Public Class MainClass

    ''' <summary>The encoding of the shared tool list file.</summary>
    Public Shared ReadOnly TEXT_ENCODING As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

End Class
