Imports System.Globalization
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices

Public Class ResourceTests
    <Fact>
    Public Sub MainWindow_German_AndEnglishAfterStartupOnOtherLanguage()
        ' Cleared settings mean no GPX file is chosen, which is why the label shows the no-file
        ' message checked below.
        FreshSettings()
        ' Kept so the Finally block can put the thread's UI culture back after both culture
        ' switches.
        Dim before As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Try
            ' Set before WithMainForm so the newly built main window loads its captions from the
            ' German resources.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
            WithMainForm(Sub(f)
                             Assert.Equal("IxvoNia - 2.1", f.Text)
                             Assert.Equal("&Datei", f.FileToolStripMenuItem.Text)
                             Assert.Equal("Auf Garmin kopieren", f.Button2.Text)
                             ' Compared with the resource string itself, so the label's text comes
                             ' from the resources and not from fixed text.
                             Assert.Equal(My.Resources.Message1028, f.Label3.Text)
                             Assert.StartsWith("Keine GPX-Datei", f.Label3.Text)
                         End Sub)

            ' The program's Startup handler switches a non-German system to English.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR")
            ' OnStartup is protected, so it is called by reflection with an empty argument list;
            ' invoking it dispatches to the application's override, which raises the Startup
            ' handler while the French culture is in place.
            GetType(WindowsFormsApplicationBase).GetMethod("OnStartup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(My.MyProject.Application, {New StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({}))})
            WithMainForm(Sub(f)
                             Assert.Equal("&File", f.FileToolStripMenuItem.Text)
                             Assert.Equal("Copy to Garmin", f.Button2.Text)
                             Assert.StartsWith("No GPX file chosen", f.Label3.Text)
                         End Sub)
        Finally
            Thread.CurrentThread.CurrentUICulture = before
        End Try
    End Sub

    <Fact>
    Public Sub ContentListAndImageSizeDialog_OpenWithCaptions()
        FreshSettings()
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
        Dim gpx As String = Path.Combine(Work, "leer.gpx")
        ' A GPX without caches, so the list opens with no rows and only its column headers are
        ' checked.
        File.WriteAllText(gpx, "<gpx/>")
        Dim headers As String = ""
        ' Registered before ShowList so the polling timer is already running when the list window
        ' appears; it collects each header with a trailing comma and closes the window.
        Answer(Of CacheListForm)(Sub(l)
                                     For Each c As DataGridViewColumn In l.DataGridView1.Columns
                                         headers &= c.HeaderText & ","
                                     Next
                                     l.Close()
                                 End Sub)
        Dim list As New CacheListForm
        list.ShowList(gpx, Work & "\")
        Assert.Equal("Typ,Code,Name,Besitzer,D,T,Bilder,Attribute,Gelesen,", headers)

        WithMainForm(Sub(f)
                         Dim caption As String = ""
                         ' Reads the dialog's title, check box and cancel texts, then cancels to
                         ' close it.
                         Answer(Of ImageSizeDialog)(Sub(d)
                                                        caption = d.Text & "|" & d.CheckBox1.Text & "|" & d.Cancel_Button.Text
                                                        d.Cancel_Button.PerformClick()
                                                    End Sub)
                         f.MaximaleBildgrösseFestlegenToolStripMenuItem.PerformClick()
                         Assert.Equal("Maximale Bildgröße|Bildgröße begrenzen|Abbrechen", caption)
                     End Sub)
    End Sub
End Class
