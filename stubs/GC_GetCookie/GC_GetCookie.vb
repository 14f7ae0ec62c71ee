' Stand-in for GC_GetCookie.exe, the program's interactive sign-in helper: it signs in by fetching
' the login URL it is given (through http_proxy, where the stand-in server answers) and leaves the
' session cookie it gets in the LastCookie setting, where the program reads it.
Imports System.Net

Module GC_GetCookie
    Sub Main(ByVal args() As String)
        Using response As WebResponse = WebRequest.Create(args(0)).GetResponse()
            Dim cookie As String = Split(response.Headers("Set-Cookie"), ";")(0)
            If cookie <> "" Then SaveSetting("GarminDownloadHandler", "Settings", "LastCookie", cookie)
        End Using
    End Sub
End Module
