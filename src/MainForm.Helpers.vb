Option Compare Text

Imports System.Net
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Methoden"
    ''' <summary>
    ''' Check for latest version
    ''' </summary>
    Public Sub CheckOnlineVersion(ByRef curVersion As String, ByRef curInstaller As String)
        ' If the download throws, this stays empty and the split below yields two empty strings.
        Dim latestVersion As String = ""
        Dim xPos As Integer

        Try
            Dim responseStream As Stream
            Dim response As HttpWebResponse = DirectCast(WebRequest.Create(New System.Uri("http://www.example-updates.example/spoilertool/currentversion.dat")).GetResponse(), HttpWebResponse)

            responseStream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            ' The whole response body is read as one string, so a trailing line break stays in
            ' curInstaller.
            latestVersion = reader.ReadToEnd()

            reader.Close()
            responseStream.Close()
            response.Close()
        Catch ex As Exception
        End Try

        ' The text is split at the first ";". For example, "2.10;setup.exe" gives curVersion
        ' "2.10" and curInstaller "setup.exe". With no ";" (xPos 0) or a leading ";" (xPos 1),
        ' both come back empty, and AufToolStripMenuItem_Click then reports that no newer version
        ' exists, because Version.TryParse rejects "".
        xPos = InStr(latestVersion, ";", CompareMethod.Text)
        If xPos > 1 Then
            curVersion = Mid(latestVersion, 1, xPos - 1)
            curInstaller = Mid(latestVersion, xPos + 1)
        Else
            curVersion = ""
            curInstaller = ""
        End If
    End Sub

    ''' <summary>
    ''' Unzip the file
    ''' </summary>
    Public Function UnzipGPXFile(ByVal zipfilename) As String
        Dim fileName As String
        Dim files As Collection
        Dim gpxfile As String = ""

        ' The label is written directly, so this must run on the UI thread. DoEvents repaints it
        ' before the unzip blocks.
        ToolStripStatusLabel4.Text = "Unzipping..."
        Application.DoEvents()
        ' The returned names are joined to the temp path below, so they are treated as relative to
        ' the temp folder.
        files = ZIP.Unzip(zipfilename, System.IO.Path.GetTempPath)
        For Each fileName In files
            ' Names are compared with extensions and spaces removed and, under Option Compare
            ' Text, ignoring case. For example, "My Caches.zip" matches "mycaches.gpx". If several
            ' entries match, the last one wins.
            If Replace(System.IO.Path.GetFileNameWithoutExtension(fileName), " ", "", 1, -1, CompareMethod.Text) = Replace(System.IO.Path.GetFileNameWithoutExtension(zipfilename), " ", "", 1, -1, CompareMethod.Text) Then
                gpxfile = System.IO.Path.GetTempPath & fileName
            End If
        Next
        ToolStripStatusLabel4.Text = ""
        ' An empty result means that no entry matched or that the file is missing. The message
        ' names the expected "<zipname>.gpx".
        If gpxfile = "" Or System.IO.File.Exists(gpxfile) = False Then
            MsgBox(PublicStuff.rpl(My.Resources.Message1036, System.IO.Path.GetFileName(zipfilename), System.IO.Path.GetFileNameWithoutExtension(zipfilename) & ".gpx", "", "", ""), MsgBoxStyle.Exclamation)
            UnzipGPXFile = ""
        Else
            UnzipGPXFile = gpxfile
        End If
    End Function

    ''' <summary>
    ''' Paint the attributes to an image of a rectangle colored with attribute symbols
    ''' </summary>
    Public Function PaintAttributesImage(ByVal attributes As List(Of Attribute), ByVal width As Integer, ByVal height As Integer) As Image
        Dim myImage As Bitmap = New Bitmap(width, height)
        Dim G As Graphics = Graphics.FromImage(myImage)
        Dim attrImage As Image
        Dim currentAttribute As Attribute

        ' Icons are laid out left to right in rows that start at x 4, y 1, with a one-pixel gap
        ' between icons and between rows.
        Dim lastX As Integer = 4
        Dim lastY As Integer = 1
        Dim maxHeight As Integer = 0

        G.FillRegion(Brushes.White, New Region(New Rectangle(0, 0, width, height)))

        For Each currentAttribute In attributes
            ' Unknown IDs and failed loads give Nothing and are skipped without taking up space.
            attrImage = Me.GetImageOfAttribute(currentAttribute.GetID(), currentAttribute.GetEnabled())
            If Not attrImage Is Nothing Then
                If attrImage.Height > maxHeight Then
                    maxHeight = attrImage.Height
                End If
                ' A row wraps when the next icon would pass the right edge. maxHeight is never
                ' reset, so each row steps down by the tallest icon seen so far. For example, with
                ' width 100 and 30×30 icons, x runs 4, 35, 66, and the next icon would end at 127,
                ' so it moves to x 4, y 32.
                If lastX + attrImage.Width > width Then
                    lastX = 4
                    lastY = lastY + (maxHeight + 1)
                End If
                G.DrawImage(attrImage, New Point(lastX, lastY))
                lastX = lastX + attrImage.Width + 1
            End If
        Next

        ' The bitmap itself is handed back: the caller saves and disposes it.
        G.Dispose()
        Return myImage
    End Function

    ''' <summary>
    ''' Gets the image of the given Attribute-ID, in its enabled or disabled version
    ''' </summary>
    Private Function GetImageOfAttribute(ByVal id As Integer, ByVal enabled As Boolean) As Image
        Dim stringFilename As String
        ' The index is the attribute ID. IDs without a name here (0, 16, 42, 45 and 61) stay empty
        ' and get no image.
        Dim cache_attributes(67) As String
        ' Under Mono, setting ImageLocation starts an asynchronous load unless WaitOnLoad is set.
        Dim pic As New PictureBox With {.WaitOnLoad = True}
        Dim ipath As String

        'Attribut Cache Icons
        cache_attributes(1) = "dogs"
        cache_attributes(2) = "fee"
        cache_attributes(3) = "rappelling"
        cache_attributes(4) = "boat"
        cache_attributes(5) = "scuba"
        cache_attributes(6) = "kids"
        cache_attributes(7) = "onehour"
        cache_attributes(8) = "scenic"
        cache_attributes(9) = "hiking"
        cache_attributes(10) = "climbing"
        cache_attributes(11) = "wading"
        cache_attributes(12) = "swimming"
        cache_attributes(13) = "available"
        cache_attributes(14) = "night"
        cache_attributes(15) = "winter"
        cache_attributes(17) = "poisonoak"
        cache_attributes(18) = "dangerousanimals"
        cache_attributes(19) = "ticks"
        cache_attributes(20) = "mine"
        cache_attributes(21) = "cliff"
        cache_attributes(22) = "hunting"
        cache_attributes(23) = "danger"

        cache_attributes(24) = "wheelchair"
        cache_attributes(25) = "parking"
        cache_attributes(26) = "public"
        cache_attributes(27) = "water"
        cache_attributes(28) = "restrooms"
        cache_attributes(29) = "phone"
        cache_attributes(30) = "picnic"
        cache_attributes(31) = "camping"
        cache_attributes(32) = "bicycles"
        cache_attributes(33) = "motorcycles"
        cache_attributes(34) = "quads"
        cache_attributes(35) = "jeeps"
        cache_attributes(36) = "snowmobiles"
        cache_attributes(37) = "horses"
        cache_attributes(38) = "campfires"
        cache_attributes(39) = "thorn"
        cache_attributes(40) = "stealth"
        cache_attributes(41) = "stroller"
        cache_attributes(43) = "cow"
        cache_attributes(44) = "flashlight"
        cache_attributes(46) = "rv"
        cache_attributes(47) = "field_puzzle"
        cache_attributes(48) = "UV"
        cache_attributes(49) = "snowshoes"
        cache_attributes(50) = "skiis"
        cache_attributes(51) = "s-tool"
        cache_attributes(52) = "nightcache"
        cache_attributes(53) = "parkngrab"
        cache_attributes(54) = "AbandonedBuilding"

        cache_attributes(55) = "hike_short"
        cache_attributes(56) = "hike_med"
        cache_attributes(57) = "hike_long"

        cache_attributes(58) = "fuel"
        cache_attributes(59) = "food"
        cache_attributes(60) = "wirelessbeacon"

        cache_attributes(62) = "seasonal"
        cache_attributes(63) = "touristOK"
        cache_attributes(64) = "treeclimbing"
        cache_attributes(65) = "frontyard"
        cache_attributes(66) = "teamwork"
        cache_attributes(67) = "geotour"

        'Bild entsprechend dem Attribut zuweisen
        If id > UBound(cache_attributes) Then ' If it is a higher id, we will just use the no image
            Return Nothing
        End If

        If cache_attributes(id) = "" Then Return Nothing ' If we don't know the attribute belonging to the image, don't display an image.

        ' For example, ID 1 enabled gives "dogs-yes.gif", and disabled gives "dogs-no.gif".
        stringFilename = cache_attributes(id) + "-" + IIf(enabled, "yes", "no") + ".gif"

        ' Icons are cached per user under local application data in GC_Attributes, which is
        ' created on first use.
        ipath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\GC_Attributes\"
        If Not Directory.Exists(ipath) Then
            MkDir(ipath)
        End If

        Try

            ' The first request for an icon downloads it and saves a local copy. Later requests
            ' load only that file. Any failure in either branch returns Nothing, so the icon is
            ' left out.
            If Not File.Exists(ipath + stringFilename) Then
                pic.ImageLocation = "http://www.geocaching.com/images/attributes/" + stringFilename
                pic.Load()
                pic.Image.Save(Path.GetFullPath(ipath + stringFilename))
            Else
                pic.Load(Path.GetFullPath(ipath + stringFilename))
            End If

            Return pic.Image
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Handels crashing Programm
    ''' </summary>
    Private Sub MYExHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        Dim ex As Exception
        ex = CType(e.ExceptionObject, Exception)

        ' Only the stack trace is shown after the message, and then the form is disposed.
        MsgBox(My.Resources.Message1044 & vbNewLine & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Handles crashing threads
    ''' </summary>
    Private Sub MYThreadHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)

        ' This is the same reaction as MYExHandler, but for exceptions reported through
        ' ThreadException, where the exception comes directly from the event arguments.
        MsgBox(My.Resources.Message1044 & vbNewLine & vbNewLine & e.Exception.StackTrace, MsgBoxStyle.Critical)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Regains device informations
    ''' </summary>
    Private Sub DeviceAnalyzer()
        ' This loops forever and polls every 10000 ms. With deviceAnalyze 1 the device data is
        ' refreshed. Any other value disables the device, so GetGarminImageDirectory then falls
        ' back to the saved or chosen folder.
        While True
            If deviceAnalyze = 1 Then
                device.RefreshDeviceData()
            Else
                device.DisableDevice()
            End If
            ' Buttons are re-enabled only while the GPX worker started by Button1_Click is not
            ' running, so a refresh never unlocks the GUI mid-run.
            If thread.IsAlive = False Then
                AsyncEnableButton(Me, New AsyncEnableButtonEventArgs)
            End If
            System.Threading.Thread.Sleep(10000)
        End While
    End Sub

    ''' <summary>
    ''' Asynchronus function to enable the button by other thread
    ''' </summary>
    Private Sub AsyncEnableButton(ByVal sender As System.Object, ByVal e As AsyncEnableButtonEventArgs)
        ' InvokeRequired compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        If Me.InvokeRequired Then
            ' This uses the same marshalling as UpdateStatus. Invoke waits until the UI thread has
            ' run the call again.
            Dim d As New System.EventHandler(AddressOf AsyncEnableButton)
            Me.Invoke(d, New Object() {sender, e})
            Exit Sub
        End If
        ' The check is repeated on the UI thread because the worker may have started after
        ' DeviceAnalyzer checked it.
        If thread.IsAlive = False Then
            EnableButton()
        End If
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose runs even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
