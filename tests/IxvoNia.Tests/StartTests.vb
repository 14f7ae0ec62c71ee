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
End Class
