''' <summary>Jobs 6, 7, 13, 15, 16 and 17: the device, the copy jobs and the outside programs.</summary>
Public Class DeviceTests
    ''' <summary>
    ''' Named after the sample GPX. MainWindowTests sees the same Work\sample\ as the output folder
    ''' shown for it. Prepare puts here the images that the copy jobs start from.
    ''' </summary>
    Private ReadOnly outDir As String = Path.Combine(Work, "sample")

    Private Sub Prepare(ParamArray settings() As String)
        ' Settings go in as alternating name/value pairs. GPXFile with the sample comes first and
        ' the caller's pairs follow, so each test adds only what differs.
        FreshSettings({"GPXFile", SampleGpx}.Concat(settings).ToArray())
        Directory.CreateDirectory(outDir)
        ' Each file holds its own name as text, so a later check can tell which source a copy came
        ' from. ab_x.jpg has a lowercase prefix instead of a cache code: it must reach the flat
        ' own-folder copy, but no /garmin/GeocachePhotos/b folder is made for it.
        For Each name As String In {"GC12AB_photo.jpg", "GC12AB_Spoiler Karte.jpg", "ab_x.jpg"}
            File.WriteAllText(Path.Combine(outDir, name), name)
        Next
    End Sub

    <Fact>
    Public Sub CopyToGarmin_DeviceTree_TargetModes_AndOwnFolder()
        Device(True)
        Dim own As String = Path.Combine(Work, "own")
        Prepare("OwnDirectory", own)
        Directory.CreateDirectory(own)
        File.WriteAllText(Path.Combine(own, "GC34CD_eigen.jpg"), "")
        WithMainForm(Sub(f)
                         ' With device analysis on, Button2 stays off until the device is seen
                         ' (compare Device(False) in DeviceInformation_AndCopyButtonRules), so the
                         ' test waits up to five seconds.
                         Assert.True(WaitFor(Function() f.Button2.Enabled, 5), "device not found")
                         f.Button2.PerformClick()
                         f.GarminZielverzeichnis1.PerformClick()
                         f.Button2.PerformClick()
                         f.GarminZielverzeichnis2.PerformClick()
                         ' The top-level copies are removed just before the GarminZielverzeichnis2
                         ' run, so the asserts show what that run writes: photo.jpg back at the
                         ' top and the spoiler only under Spoilers. Spoilers/photo.jpg stays from
                         ' an earlier run.
                         File.Delete("/garmin/GeocachePhotos/B/A/GC12AB/photo.jpg")
                         File.Delete("/garmin/GeocachePhotos/B/A/GC12AB/Spoiler Karte.jpg")
                         f.Button2.PerformClick()
                     End Sub)
        ' The tree comes from the cache code: its last character, then the one before it, then the
        ' code itself. So GC12AB goes to B/A/GC12AB and GC34CD to D/C/GC34CD, and GC12AB_photo.jpg
        ' loses its prefix and becomes photo.jpg.
        Dim tree As String = "/garmin/GeocachePhotos/B/A/GC12AB/"
        Assert.True(File.Exists(tree & "photo.jpg"), "photo")
        Assert.True(File.Exists(tree & "Spoilers/photo.jpg"), "spoilers photo")
        ' Mode 2 puts only the spoiler into Spoilers.
        Assert.True(File.Exists(tree & "Spoilers/Spoiler Karte.jpg"), "spoiler")
        Assert.False(File.Exists(tree & "Spoiler Karte.jpg"))
        Assert.True(File.Exists("/garmin/GeocachePhotos/D/C/GC34CD/eigen.jpg"), "own")
        Assert.False(Directory.Exists("/garmin/GeocachePhotos/b"))
        Assert.Equal(rpl(My.Resources.Message1012, "2"), Messages(0))
        Assert.Equal(rpl(My.Resources.Message1012, "1"), Messages(1))

        ' A copy that fails (a file stands where the folder B belongs) leaves the window usable.
        SaveSetting(registryApp, "Settings", "OwnDirectory", "")
        ' OwnDirectory was just cleared, so only the sample folder's files are copied. A plain
        ' file at GeocachePhotos/B makes the B/A/GC12AB tree impossible to create.
        Directory.Delete("/garmin/GeocachePhotos/B", True)
        File.WriteAllText("/garmin/GeocachePhotos/B", "")
        WithMainForm(Sub(f)
                         Assert.True(WaitFor(Function() f.Button2.Enabled, 5), "device not found")
                         f.Button2.PerformClick()
                         Assert.True(f.MenuStrip1.Enabled AndAlso f.Button1.Enabled)
                     End Sub)
        ' Single() also requires that the failed copy reported exactly one message, and that
        ' message names a GC12AB_ file.
        Assert.Contains("GC12AB_", Messages.Single())
    End Sub

    <Fact>
    Public Sub MysteryTracker_SolvedFileLandsInDeviceGpxFolder_WithAndWithoutAnalysis()
        ' With device analysis (the default) the GPX folder is found beside the device's image folder.
        Device(True)
        Prepare()
        WithMainForm(Sub(f)
                         Assert.True(WaitFor(Function() f.Button2.Enabled, 5), "device not found")
                         f.MysteryTrackerToolStripMenuItem.PerformClick()
                         f.Button2.PerformClick()
                     End Sub)
        Assert.Matches("/sample_Solved_\d{14}\.gpx$", Directory.GetFiles("/garmin/GPX").Single())
        Assert.Equal(My.Resources.Message1041, Messages.Last())

        Device(True)
        Prepare("DeviceAnalyze", "0", "GarminPath", "/garmin")
        ' An older solved file must be gone afterwards, because the Single check below allows only
        ' the new one with 14 digits.
        File.WriteAllText("/garmin/GPX/sample_Solved_alt.gpx", "")
        WithMainForm(Sub(f)
                         f.MysteryTrackerToolStripMenuItem.PerformClick()
                         f.Button2.PerformClick()
                     End Sub)
        Assert.True(File.Exists("/garmin/GeocachePhotos/B/A/GC12AB/photo.jpg"))
        Dim solved() As String = Directory.GetFiles("/garmin/GPX")
        Assert.Single(solved)
        Assert.Matches("/sample_Solved_\d{14}\.gpx$", solved(0))
        Assert.Equal(File.ReadAllText(SampleGpx), File.ReadAllText(solved(0)))
        Assert.Equal(My.Resources.Message1041, Messages.Last())

        ' Not installed: the download page is offered.
        Dim installed As String = GetSetting("MysterTracker", "Installation", "ExecutablePath")
        SaveSetting("MysterTracker", "Installation", "ExecutablePath", "")
        Try
            WithMainForm(Sub(f)
                             ' No declines the offered download page, so only Message1043 is
                             ' recorded.
                             Reply = DialogResult.No
                             f.MysteryTrackerToolStripMenuItem.PerformClick()
                         End Sub)
        Finally
            SaveSetting("MysterTracker", "Installation", "ExecutablePath", installed)
        End Try
        Assert.Equal({My.Resources.Message1043}, Messages)
    End Sub

    <Fact>
    Public Sub CopyToOwnFolder_FlatWithoutOverwrite()
        Dim own As String = Path.Combine(Work, "eigen")
        ' Analysis off and AddCoordinates on make Button3 usable without a device; the settings
        ' test checks both buttons on in that state.
        Prepare("DeviceAnalyze", "0", "AddCoordinates", "1", "OwnImagePath", own)
        Directory.CreateDirectory(own)
        ' A file already at the target, with text "alt", must survive because the copy does not
        ' overwrite.
        File.WriteAllText(Path.Combine(own, "GC12AB_photo.jpg"), "alt")
        WithMainForm(Sub(f)
                         AnswerDialog()
                         f.Button3.PerformClick()
                     End Sub)
        Assert.Equal("alt", File.ReadAllText(Path.Combine(own, "GC12AB_photo.jpg")))
        ' The copy keeps the flat name, prefix included, and the content proves it is the ab_x.jpg
        ' from Prepare.
        Assert.Equal("ab_x.jpg", File.ReadAllText(Path.Combine(own, "ab_x.jpg")))
        Assert.True(File.Exists(Path.Combine(own, "GC12AB_Spoiler Karte.jpg")))

        ' A copy that fails leaves the window usable. The tests run as root, so the kernel's /proc
        ' stands for a folder that takes no files, such as a write-protected card.
        SaveSetting(registryApp, "Settings", "OwnImagePath", "/proc")
        WithMainForm(Sub(f)
                         AnswerDialog()
                         f.Button3.PerformClick()
                         Assert.True(f.MenuStrip1.Enabled AndAlso f.Button1.Enabled)
                     End Sub)
        ' Message1011 carries a % placeholder, so only the text before the first % is compared,
        ' and Single() requires exactly one message.
        Assert.StartsWith(My.Resources.Message1011.Split("%"c)(0), Messages.Single())
    End Sub

    <Fact>
    Public Sub ShowFolders_HandFolderToFileManager()
        Device(True)
        Prepare()
        ' A recording file manager in front of the stand-in that stubs/run.sh put on PATH: it hands
        ' the folder on to the stand-in, keeps what that prints, then records the folder.
        Dim bin As String = Path.Combine(Work, "bin")
        Dim pathBefore As String = Environment.GetEnvironmentVariable("PATH")
        Directory.CreateDirectory(bin)
        ' The script calls explorer.exe again with the PATH from before, so it reaches the next
        ' program on the original PATH rather than itself. Its output goes to printed and its
        ' arguments to shown.
        File.WriteAllText(Path.Combine(bin, "explorer.exe"), "#!/bin/sh" & vbLf &
                          "PATH=""" & pathBefore & """ explorer.exe ""$@"" >> """ & bin & "/printed""" & vbLf &
                          "echo ""$*"" >> """ & bin & "/shown""" & vbLf)
        Process.Start("chmod", "+x """ & bin & "/explorer.exe""").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & pathBefore)
        Try
            WithMainForm(Sub(f)
                             Assert.True(WaitFor(Function() f.Button2.Enabled, 5), "device not found")
                             f.AusgabeverzeichnisAnzeigenToolStripMenuItem.PerformClick()
                             Assert.True(WaitFor(Function() File.Exists(bin & "/shown"), 5))
                             f.GarminBildverzeichnisAnzeigenToolStripMenuItem.PerformClick()
                             Assert.True(WaitFor(Function() File.ReadAllLines(bin & "/shown").Length = 2, 5))
                         End Sub)
        Finally
            ' PATH is process-wide, so it is restored even when an assertion inside fails.
            Environment.SetEnvironmentVariable("PATH", pathBefore)
        End Try
        ' The output-folder item hands over Work, not Work/sample. The device item hands over the
        ' image folder with a trailing slash.
        Assert.Equal({Work, "/garmin/GeocachePhotos/"}, File.ReadAllLines(bin & "/shown"))
        Assert.Equal({Work & ":", "bin", "sample", "/garmin/GeocachePhotos/:"}, File.ReadAllLines(bin & "/printed"))
    End Sub

    <Fact>
    Public Sub CopyGpxToGps_AlsoWithZipLoaded()
        Dim gps As String = Path.Combine(Work, "gps")
        Prepare("GPXPath", gps)
        Directory.CreateDirectory(gps)
        WithMainForm(Sub(f)
                         AnswerDialog()
                         f.GPXDateiAufGPSKopierenToolStripMenuItem.PerformClick()
                     End Sub)
        Assert.Equal(File.ReadAllText(SampleGpx), File.ReadAllText(Path.Combine(gps, "sample.gpx")))

        ' With a ZIP loaded, its GPX is unpacked again before it is copied.
        File.Delete(Path.Combine(gps, "sample.gpx"))
        Dim unpacked As String = Path.Combine(Path.GetTempPath(), "sample.gpx")
        ' A leftover unpacked file is removed first, so the later copy can only succeed if the ZIP
        ' is unpacked again.
        If File.Exists(unpacked) Then File.Delete(unpacked)
        SaveSetting(registryApp, "Settings", "ZIPFile", Path.Combine(SampleData, "sample.zip"))
        SaveSetting(registryApp, "Settings", "GPXFile", unpacked)
        WithMainForm(Sub(f)
                         AnswerDialog()
                         f.GPXDateiAufGPSKopierenToolStripMenuItem.PerformClick()
                     End Sub)
        Assert.Equal({rpl(My.Resources.Message1030, unpacked, gps)}, Messages)
        Assert.True(File.Exists(Path.Combine(gps, "sample.gpx")))
    End Sub

    <Fact>
    Public Sub DeviceInformation_AndCopyButtonRules()
        Device(True)
        Prepare()
        WithMainForm(Sub(f)
                         ' The device information item is the sign that the device was read. With
                         ' the default settings Button3 stays off while Button2 is on.
                         Assert.True(WaitFor(Function() f.GeräteinformationAnzeigenToolStripMenuItem.Enabled, 5), "device not found")
                         Assert.True(f.Button2.Enabled)
                         Assert.False(f.Button3.Enabled)
                         f.GeräteinformationAnzeigenToolStripMenuItem.PerformClick()
                     End Sub)
        ' Device paths are joined onto the root with backslashes, so the image folder reads
        ' /garmin\GeocachePhotos\ here, and a fresh deviceClass builds GGZPath the same way.
        Assert.Equal({"Stand-in GPS" & vbNewLine & "ID 3900000001" & vbNewLine & "Version 2.60" & vbNewLine & "/garmin\GeocachePhotos\"}, Messages)
        Dim analysed As New deviceClass
        analysed.RefreshDeviceData()
        Assert.Equal("/garmin\GGZ\", analysed.GGZPath)

        Device(False)
        WithMainForm(Sub(f)
                         Assert.False(WaitFor(Function() f.GeräteinformationAnzeigenToolStripMenuItem.Enabled, 2))
                         Assert.False(f.Button2.Enabled)
                         Assert.False(f.Button3.Enabled)
                         ' This item starts checked (the settings test sees it unchecked after one
                         ' click), so the click turns device analysis off and Button2 becomes
                         ' usable without a device.
                         f.GeräteeigenschaftenAuslesenToolStripMenuItem.PerformClick()
                         Assert.True(f.Button2.Enabled)
                     End Sub)
    End Sub
End Class
