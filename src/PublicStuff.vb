' Holds shared constants, settings-backed globals and small helpers used across the program. The
' spoiler size globals are loaded by ReadSpoilerMaxValues from the same keys ImageSizeDialog
' writes, and that dialog reads them when it is shown. SplitSpoilerTexte turns a multi-line filter
' text into lowercased include and exclude lists, rpl fills numbered placeholders in message text,
' and getHTTP fetches a URL as text, with an optional cookie or bearer token. Option Compare Text
' makes the module's string comparisons case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Threading

Module PublicStuff
    Public Const registryApp As String = "GarminDownloadHandler"
    Public Const checkPage As String = "https://www.geocaching.com/play/search"
    Public Const loginPage As String = "https://www.geocaching.com/account/login"
    Public Const checkLoggedInElement As String = "<span class=" & Chr(34) & "user-name" & Chr(34) & ">"

    'For spoiler image
    Public spoilerMax_X, spoilerMax_Y As Integer
    Public spoilerMax_Active As Boolean

    'Commandline
    Public commandLine As String

    'Show error
    Public showError As Integer

    Public Sub SplitSpoilerTexte(ByVal text As String, ByRef includes As ArrayList, ByRef excludes As ArrayList)
        Dim lg As String

        ' Both lists are new instances, so anything the caller passed in is dropped rather than
        ' appended to.
        includes = New ArrayList
        excludes = New ArrayList

        ' Mono's settings file gives the saved line breaks back as vbLf alone.
        For Each lg In Split(Replace(text, vbCrLf, vbLf), vbLf)
            ' Empty lines are skipped; "Spoiler" goes to includes as "spoiler", "-Hint" goes to
            ' excludes as "hint", and a lone "-" adds an empty string to excludes.
            If lg <> "" And Mid(lg, 1, 1) <> "-" Then
                includes.Add(LCase(lg))
            ElseIf lg <> "" And Mid(lg, 1, 1) = "-" Then
                excludes.Add(LCase(Mid(lg, 2)))
            End If
        Next

    End Sub

    Public Sub ReadSpoilerMaxValues()
        ' With nothing saved, sizing is off with 400 by 240; Val turns non-numeric text into 0.
        spoilerMax_Active = GetSetting(registryApp, "Settings", "SpoilerSizingActive", "0") = "1"
        spoilerMax_X = Val(GetSetting(registryApp, "Settings", "SpoilerSizeX", "400"))
        spoilerMax_Y = Val(GetSetting(registryApp, "Settings", "SpoilerSizeY", "240"))
    End Sub

    Public Function GetLanguage() As String
        ' Takes the first two letters of the UI culture name, so "de-DE" gives "de"; the invariant
        ' culture has an empty name and gives "".
        Return Mid(Thread.CurrentThread.CurrentUICulture.ToString(), 1, 2)
    End Function

    Public Function rpl(ByVal text As String, ByVal rpl1 As String, Optional ByVal rpl2 As String = "", Optional ByVal rpl3 As String = "", Optional ByVal rpl4 As String = "", Optional ByVal rpl5 As String = "") As String
        ' Placeholders are replaced in order on the running result, so rpl("Found %1 of %2", "3",
        ' "5") gives "Found 3 of 5", unused ones become empty, and a "%2" inside rpl1 would itself
        ' be replaced by rpl2.
        Return Replace(Replace(Replace(Replace(Replace(Replace(text, "%1", rpl1, , , CompareMethod.Text), "%2", rpl2, , , CompareMethod.Text), "%3", rpl3, , , CompareMethod.Text), "%4", rpl4, , , CompareMethod.Text), "%5", rpl5, , , CompareMethod.Text), "\crlf", vbCrLf, , , CompareMethod.Text)
    End Function

    ''' <summary>
    ''' Returns the response body, or "" on failure; with showGetError the user can retry in a loop,
    ''' otherwise only one attempt is made.
    ''' </summary>
    Public Function getHTTP(ByVal url As String, ByVal showGetError As Boolean, Optional ByVal cookieString As String = "", Optional ByVal tokenString As String = "") As String
        Dim oError As Exception
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader
        Dim rdata As Stream
        Dim tryGetHTTP As Boolean
        Dim ret_value As String

        ret_value = "" 'Default Return Value
        tryGetHTTP = True

        'Requesting URL
        While tryGetHTTP

            Try
                ' This sets the protocol for the whole process, so later requests elsewhere also
                ' use TLS 1.2.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

                'Neue Anfrage erzeugen
                request = WebRequest.Create(New Uri(url))

                'Die Daten der Anfrage initialisieren
                request.MaximumAutomaticRedirections = 100
                request.AllowAutoRedirect = True

                'Cookies hinzufügen, falls mitgegeben
                If cookieString <> "" Then
                    request.Headers.Add("Cookie: " & cookieString)
                End If
                If tokenString <> "" Then
                    request.Headers.Add("Authorization: Bearer " & tokenString)
                End If

                'Antwort abrufen
                response = request.GetResponse()
                rdata = response.GetResponseStream()
                reader = New StreamReader(rdata)
                ret_value = reader.ReadToEnd()

                'Antwortobjekt sauber schließen
                reader.Close()
                rdata.Close()

                response.Close()

                tryGetHTTP = False

            Catch oError
                ' Callers treat the empty string as the failure signal.
                ret_value = ""
                If showGetError Then
                    If MsgBox(RTrim(url) & vbCrLf & oError.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.RetryCancel) = MsgBoxResult.Cancel Then
                        tryGetHTTP = False
                    End If
                Else
                    tryGetHTTP = False
                End If
            End Try

        End While

        Return ret_value
    End Function
End Module
