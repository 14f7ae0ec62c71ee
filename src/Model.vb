''' <summary>
''' Attribute class, holds id and setting for a single cache attribute
''' </summary>
Public Class Attribute
    Private int_id As Integer
    Private int_enabled As Boolean

    Public Sub New(ByVal id As Integer, ByVal enabled As Boolean)
        int_id = id
        int_enabled = enabled
    End Sub

    ''' <summary>
    ''' Give the attribute id for delegation
    ''' </summary>
    ''' <returns>The integer id of the attribute</returns>
    Public Function GetID() As Integer
        Return int_id
    End Function

    ''' <summary>
    ''' Give text representation of the setting, usable as xml enabled value
    ''' </summary>
    ''' <returns>-1 for default icon, 0 for hidden cache</returns>
    Public Function GetEnabled() As Integer
        ' VB converts the Boolean to Integer: True gives -1 (default icon), False gives 0
        ' (hidden cache).
        Return int_enabled
    End Function

End Class


''' <summary>
''' Represents a single cache with all necessary information, default conditions.
''' </summary>
Public Class cacheClass
    Public id As String
    Public lat As Decimal
    Public lon As Decimal
    Public url As String
    Public type As String
    Public imageList As ArrayList
    Public attributes As Generic.List(Of Attribute)

    Sub New()
        ' Lists start empty rather than Nothing so callers can add images and attributes
        ' directly; id stays Nothing.
        attributes = New Generic.List(Of Attribute)
        imageList = New ArrayList
        url = ""
        lat = 0
        lon = 0
        type = ""
    End Sub

    ''' <summary>
    ''' Fetches the image details of the image named in the given url
    ''' </summary>
    ''' <param name="url">Name or Url, must end with the image filename</param>
    ''' <returns>Object with the image details or nothing if not found</returns>
    Public Function getImageByURL(ByVal url As String) As cacheImageClass
        Dim strSearchText As String
        Dim intEqual As Integer = InStrRev(url, "/", , CompareMethod.Text)

        'get filename
        If intEqual > 0 Then
            strSearchText = LCase(Mid(url, intEqual))
        Else
            strSearchText = url
        End If

        'Search all images for searchstring
        For Each image As cacheImageClass In Me.imageList
            ' Text comparison ignores case; the first image in list order whose url contains
            ' the search text is returned.
            If InStr(LCase(image.url), strSearchText, CompareMethod.Text) > 0 Then
                Return image
            End If
        Next
        Return Nothing
    End Function

End Class

''' <summary>
''' Holds details about a cache image
''' </summary>
Public Class cacheImageClass

    Public text As String
    Public url As String
End Class
