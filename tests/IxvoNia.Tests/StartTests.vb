Public Class StartTests
    <Fact>
    Public Sub Load_RestoresSettings_AndCommandLineGpxWins()
        FreshSettings()
        Dim saved As String = Path.Combine(Work, "saved.gpx")
        File.WriteAllText(saved, "<gpx/>")
        SaveSetting(registryApp, "Settings", "GPXFile", saved)
        SaveSetting(registryApp, "Settings", "CleanupImages", "0")
        WithMainForm(Sub(f)
                         Assert.Equal(saved, f.Label3.Text)
                         Assert.Equal(Work & "\saved\", f.Label4.Text)
                         Assert.False(f.CleanupImagesToolStripMenuItem.Checked)
                         Assert.True(f.SpoilersOnlyToolStripMenuItem.Checked)
                         Assert.True(f.Button1.Enabled)
                     End Sub)

        ' The program itself, started with a GPX argument, preselects it over the saved one.
        Dim given As String = Path.Combine(Work, "given.gpx")
        File.WriteAllText(given, "<gpx/>")
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IxvoNia.exe")
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & given & """") With {.UseShellExecute = False})
        Dim values As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono/registry/CurrentUser/software/vb and vba program settings/garmindownloadhandler/settings/values.xml")
        Dim shown As Boolean = False
        Try
            For i As Integer = 1 To 60
                Threading.Thread.Sleep(500)
                If File.Exists(values) AndAlso File.ReadAllText(values).Contains(given) Then shown = True : Exit For
            Next
        Finally
            program.Kill()
        End Try
        Assert.True(shown, "the GPX given on the command line is not preselected")
    End Sub

    ''' <summary>Once the last saved setting is on disk, runs the program until the expected file shows up.</summary>
    Private Function RunProgramUntil(ByVal lastSaved As String, ByVal arguments As String, ByVal expected As String, Optional ByVal answerDialog As Boolean = False) As Boolean
        Dim values As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono/registry/CurrentUser/software/vb and vba program settings/garmindownloadhandler/settings/values.xml")
        Assert.True(WaitFor(Function() File.Exists(values) AndAlso File.ReadAllText(values).Contains(lastSaved), 10))
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IxvoNia.exe")
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & arguments) With {.UseShellExecute = False})
        Try
            ' The folder dialog for the own folder is answered with Enter, as a user would.
            Return WaitFor(Function()
                               If answerDialog Then Process.Start("xdotool", "key Return").WaitForExit()
                               Return File.Exists(expected)
                           End Function, 60)
        Finally
            program.Kill()
        End Try
    End Function

    <Fact>
    Public Sub StartOptions_ProcessThenCopy()
        FreshSettings()
        Device(True)
        Dim own As String = Path.Combine(Work, "eigen")
        Directory.CreateDirectory(own)
        SaveSetting(registryApp, "Settings", "LoginWWW", "2")
        SaveSetting(registryApp, "Settings", "DeviceAnalyze", "0")
        SaveSetting(registryApp, "Settings", "GarminPath", "/garmin")
        SaveSetting(registryApp, "Settings", "OwnImagePath", own)
        Assert.True(RunProgramUntil("OwnImagePath", """" & SampleGpx & """ /start1", "/garmin/GeocachePhotos/B/2/GC1A2B/Spoiler.jpg"), "/start1 did not copy to the device")

        SaveSetting(registryApp, "Settings", "AddCoordinates", "1")
        Assert.True(RunProgramUntil("AddCoordinates", """" & SampleGpx & """ /start2", Path.Combine(own, "GC1A2B_Spoiler.jpg"), True), "/start2 did not copy to the own folder")
    End Sub
End Class
