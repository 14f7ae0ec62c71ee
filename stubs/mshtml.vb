' Stand-in for the mshtml interop assembly (the browser's HTML element interface), which no
' package served here holds: only the member that MainForm.GetAttribute calls.
Namespace Global.mshtml
    Public Interface IHTMLElement
        Function getAttribute(ByVal strAttributeName As String, Optional ByVal lFlags As Integer = 0) As Object
    End Interface
End Namespace
