' Bundles a Process with an index into a URL list, a start date and an info string; the
' constructor only copies its four arguments into the public fields, with no checks.
Imports System.Diagnostics

Public Class ProcessEx
    Public process As Process
    Public UrlListCurrentIndex As Integer
    Public StartDate As Date
    Public ProcessInfo As String

    Public Sub New(ByVal _process As Process, ByVal _UrlListCurrentIndex As Integer, ByVal _StartDate As Date, ByVal _ProcessInfo As String)
        process = _process
        UrlListCurrentIndex = _UrlListCurrentIndex
        StartDate = _StartDate
        ProcessInfo = _ProcessInfo
    End Sub

End Class
