' Finds a connected Garmin unit by scanning each logical drive for a garmin folder holding
' GarminDevice.xml, and reads the model details and storage paths from the first such file.
' RefreshDeviceData does the scan and stores its results in private fields, and the read-only
' properties only return those fields. Until the first refresh, every property holds its empty or
' False default. Option Compare Text makes the string comparisons case-insensitive.
Option Compare Text

Imports System.Xml

Public Class deviceClass
    Public ReadOnly Property isAvailable() As Boolean
        Get
            Return int_available
        End Get
    End Property
    Public ReadOnly Property name() As String
        Get
            Return int_name
        End Get
    End Property
    Public ReadOnly Property version() As String
        Get
            Return int_version
        End Get
    End Property
    Public ReadOnly Property ID() As String
        Get
            Return int_ID
        End Get
    End Property

    Public ReadOnly Property imagePath() As String
        Get
            Return int_imagePath
        End Get
    End Property
    Public ReadOnly Property GGZPath() As String
        Get
            Return int_GGZPath
        End Get
    End Property
    Public ReadOnly Property spoilerEnabled() As Boolean
        Get
            Return int_spoilerEnabled
        End Get
    End Property

    ''' <summary>
    ''' Set only by RefreshDeviceData, and cleared by DisableDevice.
    ''' </summary>
    Private int_available As Boolean = False
    Private int_name As String = ""
    Private int_version As String = ""
    Private int_imagePath As String = ""
    Private int_spoilerEnabled As Boolean = False
    Private int_ID As String = ""
    Private int_GGZPath As String = ""

    ''' <summary>
    ''' Clears only the availability flag, so name, version, ID and paths keep their last values
    ''' until the next refresh.
    ''' </summary>
    Public Sub DisableDevice()
        int_available = False
    End Sub
    Public Sub RefreshDeviceData()
        Dim DriveList() As String
        Dim strDeviceXMLFile As String
        DriveList = System.IO.Directory.GetLogicalDrives()
        Dim photoFolder As String = ""
        Dim descr As String = ""
        Dim firmware As String = ""
        Dim hasSpoilers As Boolean = False
        Dim deviceId As String = ""
        Dim ggz As String = ""
        Dim reader As Xml.XmlReader = Nothing
        Try
            For Each dr As String In DriveList
                ' GetLogicalDrives returns roots such as "E:\", so this becomes "E:\garmin\".
                photoFolder = dr & "garmin\"
                Dim found As Boolean = System.IO.Directory.Exists(photoFolder)
                If found Then
                    strDeviceXMLFile = photoFolder + "GarminDevice.xml"
                    If (System.IO.File.Exists(strDeviceXMLFile)) Then
                        Dim settings As New XmlReaderSettings
                        ' Fragment conformance and disabled character checks let the reader accept
                        ' files that are not strict single-root documents or that contain invalid
                        ' characters.
                        settings.ConformanceLevel = ConformanceLevel.Fragment
                        settings.IgnoreWhitespace = True
                        settings.IgnoreComments = True
                        settings.CheckCharacters = False
                        reader = Xml.XmlReader.Create(strDeviceXMLFile, settings)
                        ' The state tracks the enclosing element: 1 after Model, 2 after a
                        ' DataType, 3 once that DataType is named GeocachePhotos, and 4 once it is
                        ' named GGZ. A Path element is used only in state 3 or 4.
                        Dim status As Integer = 0
                        'id of last inner tag
                        While reader.Read
                            If LCase(reader.Name) = "model" And reader.NodeType = XmlNodeType.Element Then
                                status = 1
                            ElseIf LCase(reader.Name) = "description" And reader.NodeType = XmlNodeType.Element And status = 1 Then
                                ' ReadString returns the element's text and moves the reader past
                                ' it.
                                descr = reader.ReadString
                            ElseIf LCase(reader.Name) = "softwareversion" And reader.NodeType = XmlNodeType.Element And status = 1 Then
                                firmware = reader.ReadString
                                ' Inserts a dot after the first digit, so "290" becomes "2.90";
                                ' values shorter than three characters are left as they are.
                                If Len(firmware) >= 3 Then firmware = Mid(firmware, 1, 1) & "." & Mid(firmware, 2)
                            ElseIf LCase(reader.Name) = "id" And reader.NodeType = XmlNodeType.Element And status = 1 Then
                                deviceId = reader.ReadString
                            ElseIf LCase(reader.Name) = "datatype" And reader.NodeType = XmlNodeType.Element Then
                                status = 2
                            ElseIf LCase(reader.Name) = "name" And reader.NodeType = XmlNodeType.Element And status = 2 Then
                                Dim name As String = LCase(reader.ReadString)
                                If name = "geocachephotos" Then status = 3
                                If name = "ggz" Then status = 4

                            ElseIf LCase(reader.Name) = "path" And reader.NodeType = XmlNodeType.Element And status = 3 Then
                                ' Turns a drive-relative path like "Garmin/GeocachePhotos" into
                                ' "E:\Garmin\GeocachePhotos\", replacing the garmin folder that
                                ' was probed earlier.
                                photoFolder = dr & Replace(reader.ReadString, "/", "\") & "\"
                                hasSpoilers = True
                            ElseIf LCase(reader.Name) = "path" And reader.NodeType = XmlNodeType.Element And status = 4 Then
                                ggz = dr & Replace(reader.ReadString, "/", "\") & "\"
                            End If
                        End While
                        reader.Close()
                        ' Only the first drive that has the file is parsed, even if that file
                        ' yields no description.
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any read or parse failure leaves the device unavailable, and the file is let go.
            If reader IsNot Nothing Then reader.Close()
            descr = ""
        End Try

        ' A device counts as present only if a Model description was read. Otherwise every field
        ' is reset.
        If descr <> "" Then
            int_name = descr

            ' The image path is assigned only when a GeocachePhotos path was found. Otherwise it
            ' keeps its earlier value.
            If hasSpoilers Then int_imagePath = photoFolder
            int_version = firmware
            int_spoilerEnabled = hasSpoilers
            int_available = True
            int_ID = deviceId
            int_GGZPath = ggz
        Else
            int_available = False
            int_name = ""
            int_imagePath = ""
            int_version = ""
            int_spoilerEnabled = False
            int_ID = ""
            int_GGZPath = ""
        End If
    End Sub
End Class
