' Stand-in for the MSHTML interop assembly: only the members that WebUtil calls.
' On Windows, Internet Explorer's engine (a renderer, not rebuilt here) fills these from a WebBrowser's document.
Namespace mshtml

    Public Interface HTMLDocument
        Function getElementsByTagName(ByVal v As String) As IHTMLElementCollection
    End Interface

    ''' <summary>Walked with For Each.</summary>
    Public Interface IHTMLElementCollection
        Inherits IEnumerable
    End Interface

    ''' <summary>Both frame and iframe elements have it.</summary>
    Public Interface IHTMLFrameBase
        Property src() As String
    End Interface

End Namespace
