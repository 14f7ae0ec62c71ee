' Reads geocache images and the signed-in user's profile from the Groundspeak API, turning the
' JSON into the WS_ classes at the end of the file. Each function first makes sure curToken holds
' a bearer token, taken from the geocaching.com token page using the caller's cookie, then calls
' the API with it. An empty response clears the token and returns Nothing, so the next call of
' either function fetches a new one.
Option Compare Text

Imports Newtonsoft.Json

Module WebService
    ''' <summary>
    ''' Fetched when empty, then shared by both functions. A failed call empties it, so a token
    ''' that ran out or was never one is fetched anew for the next call.
    ''' </summary>
    Private curToken As String = ""

    Public Function GetGeocacheLiveData(ByVal referenceCodes As String, ByVal useCookie As String) As WS_Geocache()
        Dim ret_value As WS_Geocache()
        Dim fields As String = "referenceCode,images[url,description]"
        Dim pos As Integer

        'Gatewaytoken besorgen
        If curToken = "" Then
            curToken = getHTTP("https://www.geocaching.com/account/oauth/token", True, useCookie)
            ' Drops the first 17 characters and cuts at the next double quote; if there is no
            ' quote, or the quote comes first, the rest is kept whole.
            curToken = Mid(curToken, 18)
            pos = InStr(curToken, """", CompareMethod.Text)
            If pos > 1 Then curToken = Mid(curToken, 1, pos - 1)
        End If

        'Geocache(s) laden
        Dim data As String = getHTTP("https://api.groundspeak.com/v1/geocaches?referenceCodes=" & referenceCodes & "&lite=false&expand=images:20&fields=" & fields, True, "", curToken)
        If data = "" Then
            curToken = ""
            ret_value = Nothing
        Else
            ' The response is a JSON array, one entry per requested code; members missing from the
            ' JSON stay Nothing.
            ret_value = JsonConvert.DeserializeObject(Of WS_Geocache())(data)
        End If

        Return ret_value

    End Function

    Public Function GetUserLiveData(ByVal useCookie As String) As WS_GeocacheUser
        Dim ret_value As WS_GeocacheUser
        Dim fields As String = "username,avatarUrl,geocacheLimits[fullCallsRemaining]"
        Dim pos As Integer

        'Gatewaytoken besorgen
        If curToken = "" Then
            curToken = getHTTP("https://www.geocaching.com/account/oauth/token", True, useCookie)
            curToken = Mid(curToken, 18)
            pos = InStr(curToken, """", CompareMethod.Text)
            If pos > 1 Then curToken = Mid(curToken, 1, pos - 1)
        End If

        Dim data As String = getHTTP("https://api.groundspeak.com/v1/users/me?fields=" & fields, True, "", curToken)
        If data = "" Then
            curToken = ""
            ret_value = Nothing
        Else
            ' Only fullCallsRemaining is requested, so the other three WS_GeocacheLimit properties
            ' keep their default of 0.
            ret_value = JsonConvert.DeserializeObject(Of WS_GeocacheUser)(data)
        End If

        Return ret_value

    End Function

End Module

Public Class WS_Image
    Public Property url As String
    Public Property description As String
End Class

''' <summary>
''' Newtonsoft matches these property names to the JSON keys, so renaming them breaks
''' deserialization.
''' </summary>
Public Class WS_Geocache
    Public Property referenceCode As String
    Public Property images As WS_Image()
End Class

Public Class WS_GeocacheLimit
    Public Property liteCallsRemaining As Integer
    Public Property liteCallsSecondsToLive As Integer
    Public Property fullCallsRemaining As Integer
    Public Property fullCallsSecondsToLive As Integer
End Class

Public Class WS_GeocacheUser
    Public Property username As String
    Public Property avatarUrl As String
    Public Property geocacheLimits As WS_GeocacheLimit
End Class
