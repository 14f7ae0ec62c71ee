' At startup, saves the command line and switches the UI culture to English unless GetLanguage
' returns "de" and no /en switch is present.
Option Compare Text

Namespace My
    Partial Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            PublicStuff.commandLine = Command()
            'Change to English language
            If PublicStuff.GetLanguage() <> "de" Or InStr(PublicStuff.commandLine, "/en", vbTextCompare) > 0 Then
                My.Application.ChangeUICulture("en-us")
                ' A count of -1 with text compare removes every /en in any letter case.
                PublicStuff.commandLine = Replace(PublicStuff.commandLine, "/en", "", 1, -1, vbTextCompare)
            End If
        End Sub

    End Class


End Namespace
