Imports System.Drawing

''' <summary>Job 4, processing the sample GPX through the stand-in server, and the login modes.</summary>
Public Class ProcessTests
    Private Sub Prepare(ParamArray settings() As String)
        ' GPXFile points to the sample and LoginWWW is 2 by default here; the caller's pairs
        ' follow.
        FreshSettings({"GPXFile", SampleGpx, "LoginWWW", "2"}.Concat(settings).ToArray())
    End Sub

    Private Function SizeOf(ByVal name As String) As Size
        ' Using disposes the image, so the file is not held open after its size is read.
        Using picture As Image = Image.FromFile(Path.Combine(Work, "sample", name))
            Return picture.Size
        End Using
    End Function

    <Fact>
    Public Sub SpoilersOnly_SavesMatchingCaptions_NumberedAndNamed()
        Prepare()
        WithMainForm(Sub(f) RunProcessing(f))
        ' All messages joined with | become the failure text, so any stray message shows in the
        ' report.
        Assert.True(Messages.Count = 0, String.Join("|", Messages))
        ' Only captions matching a spoiler are saved. A second image with the caption Spoiler
        ' becomes Spoiler (1).
        Assert.Equal({"GC1A2B_Spoiler (1).jpg", "GC1A2B_Spoiler.jpg", "GC3C4D_Hinweis  Baum Stein.jpg", "GC5E6F_Here you go.jpg"}, OutputFiles())
        ' Without a size limit the 800x600 image keeps its size.
        Assert.Equal(New Size(800, 600), SizeOf("GC3C4D_Hinweis  Baum Stein.jpg"))
        Dim list As String = File.ReadAllText(Path.Combine(Work, "sample", "cachelist.dat"))
        ' The list names every cache of the GPX, one per line, GC7G8H included although it has no
        ' image.
        Assert.Equal("GC1A2B,GC3C4D,GC5E6F,GC7G8H,", list.Replace(vbCrLf, ","))
    End Sub

    <Fact>
    Public Sub AllImages_WithSizeLimit_Rotation_AndAttributePictures()
        Prepare("GetAllFiles", "1", "SpoilerSizingActive", "1", "RotateImage", "1", "CreateAttributes", "1")
        WithMainForm(Sub(f) RunProcessing(f))
        ' All images adds the other captioned pictures. An attributes picture appears for GC1A2B,
        ' GC3C4D and GC7G8H but not for GC5E6F.
        Assert.Equal({"GC1A2B_Attributes.jpg", "GC1A2B_Blick vom Turm.jpg", "GC1A2B_Spoiler (1).jpg", "GC1A2B_Spoiler.jpg", "GC3C4D_Attributes.jpg", "GC3C4D_Hinweis  Baum Stein.jpg", "GC3C4D_Logo  Titel.jpg", "GC5E6F_Here you go.jpg", "GC7G8H_Attributes.jpg"}, OutputFiles())
        ' 800x600 fits 400x240 as 320x240, then turns to portrait; a portrait image only shrinks.
        Assert.Equal(New Size(240, 320), SizeOf("GC3C4D_Hinweis  Baum Stein.jpg"))
        Assert.Equal(New Size(200, 320), SizeOf("GC1A2B_Spoiler.jpg"))
        Assert.Equal(New Size(160, 240), SizeOf("GC1A2B_Spoiler (1).jpg"))
        ' The attributes picture is held to the same limit as the images.
        Assert.Equal(New Size(200, 320), SizeOf("GC1A2B_Attributes.jpg"))
    End Sub

    <Fact>
    Public Sub NoImages_OnlyAttributePictures_AndNoCacheList()
        Prepare("GetAllFiles", "2", "CreateAttributes", "1")
        WithMainForm(Sub(f) RunProcessing(f))
        Assert.Equal({"GC1A2B_Attributes.jpg", "GC3C4D_Attributes.jpg", "GC7G8H_Attributes.jpg"}, OutputFiles())
        ' With no images the list file is still written, but empty.
        Assert.Equal("", File.ReadAllText(Path.Combine(Work, "sample", "cachelist.dat")))
    End Sub

    <Fact>
    Public Sub CacheSelectionModes_AndOrphanCleanup()
        Prepare("SelectionMode", "2")
        Dim outDir As String = Path.Combine(Work, "sample")
        Directory.CreateDirectory(outDir)
        ' Listed: GC1A2B and the last cache, GC7G8H.
        File.WriteAllText(Path.Combine(outDir, "cachelist.dat"), "GC1A2B" & vbCrLf & "GC7G8H" & vbCrLf)
        ' GC9Z9Z is no cache of the GPX, so its image is an orphan. notiz.jpg has no code prefix
        ' and is left alone.
        File.WriteAllText(Path.Combine(outDir, "GC9Z9Z_alt.jpg"), "")
        File.WriteAllText(Path.Combine(outDir, "notiz.jpg"), "")
        WithMainForm(Sub(f) RunProcessing(f))
        ' Mode 2 skips the listed caches; the orphan of a cache not in the GPX is gone.
        Assert.Equal({"GC3C4D_Hinweis  Baum Stein.jpg", "GC5E6F_Here you go.jpg", "notiz.jpg"}, OutputFiles())

        ' Mode 1 skips caches that have images, mode 0 takes them all.
        File.Delete(Path.Combine(outDir, "GC3C4D_Hinweis  Baum Stein.jpg"))
        ' GC3C4D now has an image, so mode 1 skips it, while GC1A2B, which has none yet, is
        ' fetched. GC7G8H yields no file in any mode.
        File.WriteAllText(Path.Combine(outDir, "GC3C4D_eigenes.jpg"), "")
        SaveSetting(registryApp, "Settings", "SelectionMode", "1")
        WithMainForm(Sub(f) RunProcessing(f))
        Assert.Equal({"GC1A2B_Spoiler (1).jpg", "GC1A2B_Spoiler.jpg", "GC3C4D_eigenes.jpg", "GC5E6F_Here you go.jpg", "notiz.jpg"}, OutputFiles())
        SaveSetting(registryApp, "Settings", "SelectionMode", "0")
        WithMainForm(Sub(f) RunProcessing(f))
        Assert.Contains("GC3C4D_Hinweis  Baum Stein.jpg", OutputFiles())

        ' A GPX that breaks off midway ends the run as cancelled, and cleanup deletes nothing.
        Dim broken As String = Path.Combine(Work, "broken", "sample.gpx")
        Directory.CreateDirectory(Path.GetDirectoryName(broken))
        Dim text As String = File.ReadAllText(SampleGpx)
        ' The text is cut just before the name tag of GC3C4D, leaving an unclosed GPX that holds
        ' only GC1A2B.
        File.WriteAllText(broken, text.Substring(0, text.IndexOf("<name>GC3C4D")))
        SaveSetting(registryApp, "Settings", "GPXFile", broken)
        SaveSetting(registryApp, "Settings", "ShowError", "0")
        Dim before() As String = OutputFiles()
        WithMainForm(Sub(f)
                         RunProcessing(f)
                         Assert.Equal(My.Resources.Message1026, f.ToolStripStatusLabel4.Text)
                     End Sub)
        ' Cleanup would otherwise treat the images of GC3C4D and GC5E6F as orphans of the cut
        ' file, but they all remain.
        Assert.Equal(before, OutputFiles())
    End Sub

    <Fact>
    Public Sub RejectedToken_IsFetchedAnewForTheNextCall()
        Prepare()
        ' A token the API no longer takes, as one past its lifetime.
        GetType(MainForm).Assembly.GetType("IxvoNia.WebService").GetField("curToken", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, "token-expired")
        WithMainForm(Sub(f)
                         Reply = DialogResult.Cancel
                         RunProcessing(f)
                         ' With Cancel as the reply, the first run saves nothing.
                         Assert.Empty(OutputFiles())
                         RunProcessing(f)
                     End Sub)
        ' Both runs together leave one message, and the second run saves all four spoilers, so the
        ' rejected token was replaced.
        Assert.Single(Messages)
        Assert.Equal(4, OutputFiles().Length)
    End Sub

    <Fact>
    Public Sub Login_Mode1ReusesAcceptedCookie_Mode2AlwaysSignsIn()
        Prepare("GetAllFiles", "2")
        WithMainForm(Sub(f) RunProcessing(f))
        Dim first As String = GetSetting(registryApp, "Settings", "LastCookie")
        ' Mode 2 signs in and stores the cookie it got.
        Assert.StartsWith("gspkauth=", first)

        SaveSetting(registryApp, "Settings", "LoginWWW", "1")
        WithMainForm(Sub(f) RunProcessing(f))
        Assert.Equal(first, GetSetting(registryApp, "Settings", "LastCookie"))

        ' An unknown cookie in mode 1 is replaced by a fresh sign-in.
        SaveSetting(registryApp, "Settings", "LastCookie", "gspkauth=unknown")
        WithMainForm(Sub(f) RunProcessing(f))
        Dim second As String = GetSetting(registryApp, "Settings", "LastCookie")
        Assert.StartsWith("gspkauth=", second)
        Assert.NotEqual("gspkauth=unknown", second)

        SaveSetting(registryApp, "Settings", "LoginWWW", "2")
        WithMainForm(Sub(f) RunProcessing(f))
        ' Mode 2 signs in again even though the stored cookie works, which gives a new one.
        Assert.NotEqual(second, GetSetting(registryApp, "Settings", "LastCookie"))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Login_WithoutSessionCookie_Warns()
        Prepare("GetAllFiles", "2", "LoginWWW", "1", "LastCookie", "session=1")
        Dim proxy As String = Environment.GetEnvironmentVariable("http_proxy")
        ' The sign-in helper cannot reach the site, so the old cookie stays.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:9")
        Try
            WithMainForm(Sub(f) RunProcessing(f))
        Finally
            Environment.SetEnvironmentVariable("http_proxy", proxy)
        End Try
        Assert.Equal({rpl(My.Resources.Message1034, "")}, Messages)
    End Sub

    <Fact>
    Public Sub VersionBox_ShowsUserAndQuota_AndUpdateCheckReadsServedVersion()
        Prepare()
        WithMainForm(Sub(f)
                         RunProcessing(f)
                         f.VersionToolStripMenuItem.PerformClick()
                         RunProcessing(f)
                         f.VersionToolStripMenuItem.PerformClick()
                         Reply = DialogResult.No
                         f.AufToolStripMenuItem.PerformClick()
                     End Sub)
        ' The count is cut from the first version box, taking the text after "Remaining Requests:
        ' " up to the line end. One processing run between the boxes must lower it by exactly one,
        ' for example from 50 to 49.
        Dim before As Integer = CInt(Messages(0).Split({"Remaining Requests: "}, StringSplitOptions.None)(1).Split(vbLf)(0).Trim())
        Assert.Contains("Geocacher42", Messages(1))
        Assert.Contains("Remaining Requests: " & (before - 1), Messages(1))
        Assert.Equal(rpl(My.Resources.Message1006, "2.2.0.0"), Messages(2))
    End Sub

    <Fact>
    Public Sub Geotagging_MovesLatitudeTowardEquatorByOffset()
        Prepare("AddCoordinates", "1", "OffsetMode", "2")
        WithMainForm(Sub(f) RunProcessing(f))
        ' -n prints numbers in decimal degrees and -s3 prints bare values, one line per tag.
        ' Splitting on LF therefore gives latitude, its reference and longitude.
        Dim exiftool As Process = Process.Start(New ProcessStartInfo("exiftool", "-n -s3 -GPSLatitude -GPSLatitudeRef -GPSLongitude """ & Path.Combine(Work, "sample", "GC1A2B_Spoiler.jpg") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.Equal({"48.136954", "N", "11.576124"}, exiftool.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Sub
End Class
