''' <summary>
''' Starts the built program as a separate mono process and checks its effects through the settings
''' file and the files it writes. RunProgramUntil first waits until the last setting the test saved
''' is on disk. It then polls a condition for up to 60 seconds and kills the process either way. One
''' test checks that saved settings come back in a new main window and that a GPX or ZIP on the
''' command line replaces the saved file. The other runs the /start1 and /start2 options against a
''' prepared device folder.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' On mono, settings saved under this program's name end up in this file, and both the separate
    ''' process and the test read them here.
    ''' </summary>
    Private ReadOnly values As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono/registry/CurrentUser/software/vb and vba program settings/garmindownloadhandler/settings/values.xml")

    ''' <summary>Once the last saved setting is on disk, runs the program until the condition holds.</summary>
    Private Function RunProgramUntil(ByVal lastSaved As String, ByVal arguments As String, ByVal condition As Func(Of Boolean), Optional ByVal answerDialog As Boolean = False) As Boolean
        ' Ensures the test's own last SaveSetting has reached the file before the program starts
        ' and reads it.
        Assert.True(WaitFor(Function() File.Exists(values) AndAlso File.ReadAllText(values).Contains(lastSaved), 10))
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IxvoNia.exe")
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & arguments) With {.UseShellExecute = False})
        Try
            ' The folder dialog for the own folder is answered with Enter, as a user would.
            Return WaitFor(Function()
                               ' With answerDialog set, each poll sends a Return key press.
                               If answerDialog Then Process.Start("xdotool", "key Return").WaitForExit()
                               Return condition()
                           End Function, 60)
        Finally
            program.Kill()
        End Try
    End Function

    <Fact>
    Public Sub Load_RestoresSettings_AndCommandLineFileWins()
        Dim saved As String = Path.Combine(Work, "saved.gpx")
        FreshSettings("GPXFile", saved, "CleanupImages", "0")
        File.WriteAllText(saved, "<gpx/>")
        WithMainForm(Sub(f)
                         Assert.Equal(saved, f.Label3.Text)
                         ' The output folder is the work folder plus the GPX file's base name.
                         Assert.Equal(Work & "\saved\", f.Label4.Text)
                         Assert.False(f.CleanupImagesToolStripMenuItem.Checked)
                         Assert.True(f.SpoilersOnlyToolStripMenuItem.Checked)
                         Assert.True(f.Button1.Enabled)
                     End Sub)

        ' The program itself, started with a GPX or a ZIP, preselects it over the saved one.
        Dim given As String = Path.Combine(Work, "given.gpx")
        File.WriteAllText(given, "<gpx/>")
        Assert.True(RunProgramUntil(saved, """" & given & """", Function() File.ReadAllText(values).Contains(given)), "the GPX given is not preselected")
        Dim zip As String = Path.Combine(SampleData, "sample.zip")
        Assert.True(RunProgramUntil(given, """" & zip & """", Function() File.ReadAllText(values).Contains(zip)), "the ZIP given is not preselected")
        ' For the ZIP, the GPX recorded is sample.gpx in the temp folder.
        Assert.Contains(Path.Combine(Path.GetTempPath(), "sample.gpx"), File.ReadAllText(values))
    End Sub

    <Fact>
    Public Sub StartOptions_ProcessThenCopy()
        Dim own As String = Path.Combine(Work, "eigen")
        FreshSettings("LoginWWW", "2", "DeviceAnalyze", "0", "GarminPath", "/garmin", "OwnImagePath", own)
        Device(True)
        Directory.CreateDirectory(own)
        Assert.True(RunProgramUntil("OwnImagePath", """" & SampleGpx & """ /start1", Function() File.Exists("/garmin/GeocachePhotos/B/2/GC1A2B/Spoiler.jpg")), "/start1 did not copy to the device")

        SaveSetting(registryApp, "Settings", "AddCoordinates", "1")
        Assert.True(RunProgramUntil("AddCoordinates", """" & SampleGpx & """ /start2", Function() File.Exists(Path.Combine(own, "GC1A2B_Spoiler.jpg")), True), "/start2 did not copy to the own folder")
    End Sub
End Class
