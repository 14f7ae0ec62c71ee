Imports System.Drawing
Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>Jobs 2, 3, 5, 8, 9, 11, 12 and 14: choosing the file, the settings and the GPX content list.</summary>
Public Class MainWindowTests
    ''' <summary>Raises a control's event as Windows Forms does (OnDragDrop, OnMouseMove, ...).</summary>
    Private Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        ' Reflection reaches the protected On... method that Control declares, so the event runs
        ' through the control's own handlers. A form works too, being a Control, as the form-level
        ' OnMouseMove below shows.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Private Sub Drop(ByVal f As MainForm, ByVal file As String)
        ' Drops a single path onto Label3, the file label, in the FileDrop format that a desktop
        ' drag would carry.
        Raise(f.Label3, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>
    ''' Writes a ZIP in Work with one entry of the given name holding the sample GPX bytes. The
    ''' entry name is used as given, so it can also carry a path such as ../evil.gpx.
    ''' </summary>
    Private Function MakeZip(ByVal name As String, ByVal entry As String) As String
        Dim zip As String = Path.Combine(Work, name)
        Using stream As New ZipOutputStream(File.Create(zip))
            stream.PutNextEntry(New ZipEntry(entry))
            Dim data() As Byte = File.ReadAllBytes(SampleGpx)
            stream.Write(data, 0, data.Length)
        End Using
        Return zip
    End Function

    <Fact>
    Public Sub ChooseFile_ZipFromMenuOrDrop_KeepsChoiceOnBadZip()
        FreshSettings()
        Dim unpacked As String = Path.Combine(Path.GetTempPath(), "sample.gpx")
        Dim badZip As String = MakeZip("andere.zip", "sample.gpx")
        WithMainForm(Sub(f)
                         ' The dialog's private fileNameComboBox field is reached by reflection
                         ' and given the path, as if it had been typed.
                         AnswerDialog(Sub(d) GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d).Text = Path.Combine(SampleData, "sample.zip"))
                         f.LoadGPXFileToolStripMenuItem.PerformClick()
                         Assert.Equal(Path.Combine(SampleData, "sample.zip"), f.Label3.Text)
                         ' The output folder is named after the ZIP rather than the GPX inside it:
                         ' sample.zip gives Work\sample\.
                         Assert.Equal(Work & "\sample\", f.Label4.Text)
                         ' The GPXFile setting now names the GPX unpacked into the temp folder,
                         ' while Label3 still shows the ZIP.
                         Assert.Equal(unpacked, GetSetting(registryApp, "Settings", "GPXFile"))

                         ' andere.zip holds sample.gpx, but the GPX expected inside is named after
                         ' the ZIP, andere.gpx. Loading therefore fails with Message1036 naming
                         ' both, and the earlier choice stays on Label3.
                         Drop(f, badZip)
                         Assert.Equal(Path.Combine(SampleData, "sample.zip"), f.Label3.Text)
                         Assert.Equal({rpl(My.Resources.Message1036, "andere.zip", "andere.gpx")}, Messages)

                         Drop(f, SampleGpx)
                         Assert.Equal(SampleGpx, f.Label3.Text)
                         ' Choosing a plain GPX clears ZIPFile, and dropping the ZIP afterwards
                         ' sets it again.
                         Assert.Equal("", GetSetting(registryApp, "Settings", "ZIPFile"))
                         Drop(f, Path.Combine(SampleData, "sample.zip"))
                         Assert.Equal(Path.Combine(SampleData, "sample.zip"), GetSetting(registryApp, "Settings", "ZIPFile"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub Unzip_RefusesEntryOutsideItsFolder()
        FreshSettings()
        Dim target As String = Path.Combine(Work, "unzip")
        ' The entry ../evil.gpx would land in Work, one level above target. Unzip extracts nothing
        ' and returns an empty collection.
        Dim files As Collection = ZIP.Unzip(MakeZip("evil.zip", "../evil.gpx"), target)
        Assert.Equal(0, files.Count)
        Assert.False(File.Exists(Path.Combine(Work, "evil.gpx")))
        ' A plain entry name extracts into target and comes back as its bare name.
        Assert.Equal({"sample.gpx"}, ZIP.Unzip(MakeZip("good.zip", "sample.gpx"), target).Cast(Of String))
        Assert.True(File.Exists(Path.Combine(target, "sample.gpx")))
    End Sub

    <Fact>
    Public Sub Cancel_StopsAfterCurrentCache_AndClosingIsRefusedMeanwhile()
        FreshSettings("GPXFile", SampleGpx, "LoginWWW", "2", "Delay", "1")
        WithMainForm(Sub(f)
                         f.Button1.PerformClick()
                         ' Waiting for the first GC1A2B spoiler ensures processing is under way
                         ' before the close and the cancel.
                         Assert.True(WaitFor(Function() File.Exists(Path.Combine(Work, "sample", "GC1A2B_Spoiler.jpg")), 30))
                         f.Close()
                         ' While processing runs, closing is refused and the form is not disposed.
                         Assert.False(f.IsDisposed)
                         Reply = DialogResult.Cancel
                         f.ToolStripStatusLabel4.PerformClick()
                         WaitForProcessing(f)
                         Assert.Equal(My.Resources.Message1026, f.ToolStripStatusLabel4.Text)
                     End Sub)
        Assert.Equal({My.Resources.Message1004, rpl(My.Resources.Message1003, "")}, Messages)
        ' Only the two GC1A2B spoilers exist: the cache in work when the cancel came was finished,
        ' and no later cache was started.
        Assert.Equal({"GC1A2B_Spoiler (1).jpg", "GC1A2B_Spoiler.jpg"}, OutputFiles())
    End Sub

    <Fact>
    Public Sub InfoBox_FollowsTheMouse()
        FreshSettings()
        WithMainForm(Sub(f)
                         Dim moved As New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0)
                         ' Each button shows its own info text while the mouse moves over it, and
                         ' moving over the form itself brings back InfoText1.
                         Raise(f.Button1, "OnMouseMove", moved)
                         Assert.Equal(My.Resources.InfoText2, f.Label1.Text)
                         Raise(f.Button2, "OnMouseMove", moved)
                         Assert.Equal(My.Resources.InfoText3, f.Label1.Text)
                         Raise(f.Button3, "OnMouseMove", moved)
                         Assert.Equal(My.Resources.InfoText4, f.Label1.Text)
                         Raise(f, "OnMouseMove", moved)
                         Assert.Equal(My.Resources.InfoText1, f.Label1.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Settings_AreSetCheckedAndRestoredNextStart()
        FreshSettings()
        Dim chosen As String = Path.Combine(Work, "ausgabe")
        Directory.CreateDirectory(chosen)
        WithMainForm(Sub(f)
                         ' The folder dialog is answered with chosen before the menu item opens
                         ' it.
                         AnswerDialog(Sub(d) CType(d, FolderBrowserDialog).SelectedPath = chosen)
                         f.SetOutputPathToolStripMenuItem.PerformClick()
                         f.LoginToolStripMenuItem1.PerformClick()
                         f.CleanupImagesToolStripMenuItem.PerformClick()
                         ' With Cancel the switch to no images is declined and SpoilersOnly stays
                         ' checked. With OK it goes through.
                         Reply = DialogResult.Cancel
                         f.KeineBilderToolStripMenuItem.PerformClick()
                         Assert.True(f.SpoilersOnlyToolStripMenuItem.Checked)
                         Reply = DialogResult.OK
                         f.KeineBilderToolStripMenuItem.PerformClick()
                         f.GeräteeigenschaftenAuslesenToolStripMenuItem.PerformClick()
                         f.GarminZielverzeichnis2.PerformClick()
                         ' The offset menu stays off until images get coordinates.
                         Assert.False(f.ImageoffsetToolStripMenuItem.Enabled)
                         f.BilderMitKoordinatenVersehenToolStripMenuItem.PerformClick()
                         Assert.True(f.ImageoffsetToolStripMenuItem.Enabled)
                         f.Up5ToolStripMenuItem.PerformClick()
                         ' Up5 is stored with a minus sign, as -5.
                         Assert.Equal("-5", GetSetting(registryApp, "Settings", "OffsetMode"))
                         f.Down3ToolStripMenuItem.PerformClick()
                         f.HochformatNachQuerformatToolStripMenuItem.PerformClick()
                         f.BilderMitAttributenErzeugenToolStripMenuItem.PerformClick()
                         AnswerDialog(Sub(d) CType(d, FolderBrowserDialog).SelectedPath = chosen)
                         f.EigenesBildverzeichnisFestlegenToolStripMenuItem.PerformClick()
                         f.CacheModeToolStripMenuItem2.PerformClick()
                         f.DelayToolStripMenuItem4.PerformClick()
                         f.ShowErrorMessagesToolStripMenuItem.PerformClick()
                     End Sub)
        Assert.Equal({My.Resources.Message1033, My.Resources.Message1045, My.Resources.Message1045, My.Resources.Message1046}, Messages)
        ' DelayToolStripMenuItem4 stores a delay of 10.
        Assert.Equal("10", GetSetting(registryApp, "Settings", "Delay"))
        ' The own image folder is kept under OwnDirectory; it is the same folder chosen earlier as
        ' the output path.
        Assert.Equal(chosen, GetSetting(registryApp, "Settings", "OwnDirectory"))

        ' With a GPX set, the next start can show the output folder: chosen plus the GPX name,
        ' giving chosen\sample\.
        SaveSetting(registryApp, "Settings", "GPXFile", SampleGpx)
        WithMainForm(Sub(f)
                         Assert.Equal(chosen & "\sample\", f.Label4.Text)
                         Dim checkedItems = From item In {f.LoginToolStripMenuItem1, f.CleanupImagesToolStripMenuItem, f.KeineBilderToolStripMenuItem, f.SpoilersOnlyToolStripMenuItem,
                                                          f.GeräteeigenschaftenAuslesenToolStripMenuItem, f.GarminZielverzeichnis2, f.BilderMitKoordinatenVersehenToolStripMenuItem,
                                                          f.Down3ToolStripMenuItem, f.HochformatNachQuerformatToolStripMenuItem, f.BilderMitAttributenErzeugenToolStripMenuItem,
                                                          f.CacheModeToolStripMenuItem2, f.DelayToolStripMenuItem4, f.ShowErrorMessagesToolStripMenuItem}
                                            Select item.Checked
                         ' After a new start each check mark is read back from the registry. The
                         ' items clicked once from a checked default, CleanupImages,
                         ' GeräteeigenschaftenAuslesen and ShowErrorMessages, now read False, and
                         ' the chosen modes read True.
                         Assert.Equal({True, False, True, False, False, True, True, True, True, True, True, True, False}, checkedItems)
                         ' Without device analysis and with coordinates, both copy buttons are on.
                         Assert.True(f.Button2.Enabled AndAlso f.Button3.Enabled)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ImageSizeDialog_ShowsSavedLimits_SavesOnOkOnly()
        ' Only SpoilerSizeX is given, so the Y limit keeps its default of 240.
        FreshSettings("SpoilerSizeX", "300")
        WithMainForm(Sub(f)
                         Answer(Of ImageSizeDialog)(Sub(d)
                                                        Assert.Equal(300D, d.NumericUpDown1.Value)
                                                        ' The width field is off because the limit is not
                                                        ' active. CheckBox1 activates the limit before 500
                                                        ' is set.
                                                        Assert.False(d.NumericUpDown1.Enabled)
                                                        d.CheckBox1.Checked = True
                                                        d.NumericUpDown1.Value = 500
                                                        d.OK_Button.PerformClick()
                                                    End Sub)
                         f.MaximaleBildgrösseFestlegenToolStripMenuItem.PerformClick()
                         ' OK writes the values to the shared globals at once, and to the registry
                         ' as checked at the end.
                         Assert.True(spoilerMax_Active)
                         Assert.Equal(500, spoilerMax_X)
                         Assert.Equal(240, spoilerMax_Y)
                         ' Cancel discards the height change, so both the registry and
                         ' spoilerMax_Y keep 240.
                         Answer(Of ImageSizeDialog)(Sub(d)
                                                        d.NumericUpDown2.Value = 100
                                                        d.Cancel_Button.PerformClick()
                                                    End Sub)
                         f.MaximaleBildgrösseFestlegenToolStripMenuItem.PerformClick()
                     End Sub)
        Assert.Equal("500", GetSetting(registryApp, "Settings", "SpoilerSizeX"))
        Assert.Equal("240", GetSetting(registryApp, "Settings", "SpoilerSizeY"))
        Assert.Equal(240, spoilerMax_Y)
    End Sub

    <Fact>
    Public Sub Reset_BringsBackDefaults_AndWindowStays()
        ' CleanupImages and GetAllFiles start off their defaults, so the reset has something to
        ' undo.
        FreshSettings("CleanupImages", "0", "GetAllFiles", "1", "GPXFile", SampleGpx)
        WithMainForm(Sub(f)
                         Assert.False(f.CleanupImagesToolStripMenuItem.Checked)
                         ' Yes confirms the reset, and the window must stay open and keep working.
                         Reply = DialogResult.Yes
                         f.OptionReset.PerformClick()
                         Assert.False(f.IsDisposed)
                         Assert.True(f.CleanupImagesToolStripMenuItem.Checked)
                         Assert.True(f.SpoilersOnlyToolStripMenuItem.Checked)
                         Assert.Equal(My.Resources.Message1028, f.Label3.Text)
                         ' Because GetSetting falls back to "1", this passes whether the reset
                         ' writes 1 or removes the value.
                         Assert.Equal("1", GetSetting(registryApp, "Settings", "CleanupImages", "1"))
                         ' The info box still reacts after the reset, so its mouse handlers are
                         ' still attached.
                         Raise(f.Button1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
                         Assert.Equal(My.Resources.InfoText2, f.Label1.Text)
                     End Sub)
        Assert.Equal({My.Resources.Message1042}, Messages)
    End Sub

    ''' <summary>True when the picture has the colour of the icon file the list keeps for it.</summary>
    Private Function IsIcon(ByVal picture As Object, ByVal name As String) As Boolean
        ' The icons are read from GC_Attributes under the local application data folder. Only the
        ' pixel at (1,1) is compared, so two icons with the same colour there count as equal.
        Using icon As New Bitmap(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GC_Attributes", name))
            Return CType(picture, Bitmap).GetPixel(1, 1) = icon.GetPixel(1, 1)
        End Using
    End Function

    <Fact>
    Public Sub ContentList_RowsFilterEscape_AndRememberedLayout()
        FreshSettings()
        ' GPXFile is written after FreshSettings, so the list has the sample to read.
        SaveSetting(registryApp, "Settings", "GPXFile", SampleGpx)
        ' Not processed yet: no output folder, every cache still listed, without image counts. A
        ' double click on a column header, with no row selected, opens nothing: Windows hands it to
        ' the handler with row -1 (Mono raises none for a header).
        Dim headerClick As Exception = Nothing
        WithMainForm(Sub(f)
                         Answer(Of CacheListForm)(Sub(l)
                                                      Try
                                                          Assert.True(WaitFor(Function() l.DataGridView1.Rows.Count = 4, 20))
                                                          ' Column 6, the image count, stays empty in every
                                                          ' row while no output folder exists.
                                                          Assert.All(l.DataGridView1.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Null(r.Cells(6).Value))
                                                          l.DataGridView1.ClearSelection()
                                                          ' The double-click handler is invoked directly by
                                                          ' reflection with row index -1, as Windows would for
                                                          ' a header. Record.Exception keeps any exception so
                                                          ' it can be checked outside the dialog callback.
                                                          headerClick = Record.Exception(Sub() GetType(CacheListForm).GetMethod("DataGridView1_CellMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {l.DataGridView1, New DataGridViewCellMouseEventArgs(1, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))}))
                                                      Finally
                                                          ' Closing in Finally lets the menu click return even
                                                          ' when a check fails.
                                                          l.Close()
                                                      End Try
                                                  End Sub)
                         f.GPXInhaltAnzeigenToolStripMenuItem.PerformClick()
                     End Sub)
        Assert.Null(headerClick)
        Dim outDir As String = Path.Combine(Work, "sample")
        Directory.CreateDirectory(outDir)
        ' Three GC1A2B_ files, Attributes among them, must give a count of 2 in column 6, and
        ' cachelist.dat names GC3C4D.
        For Each name As String In {"GC1A2B_Spoiler.jpg", "GC1A2B_Karte.jpg", "GC1A2B_Attributes.jpg"}
            File.WriteAllText(Path.Combine(outDir, name), "")
        Next
        File.WriteAllText(Path.Combine(outDir, "cachelist.dat"), "GC3C4D" & vbCrLf)
        WithMainForm(Sub(f)
                         Answer(Of CacheListForm)(Sub(l)
                                                      Assert.True(WaitFor(Function() l.DataGridView1.Rows.Count = 4, 20))
                                                      Dim rows = l.DataGridView1.Rows
                                                      Assert.Equal({"GC1A2B", "Alte Mühle", "Mueller", "2"}, {rows(0).Cells(1).Value, rows(0).Cells(2).Value, rows(0).Cells(3).Value, rows(0).Cells(6).Value})
                                                      Assert.Null(rows(1).Cells(6).Value)
                                                      ' Rows 0 and 1 are GC1A2B and GC3C4D: one has files
                                                      ' and is not listed, the other is listed and has no
                                                      ' files. Columns 7 and 8 swap the 22.png and 23.png
                                                      ' icons between them.
                                                      Assert.True(IsIcon(rows(0).Cells(0).Value, "2.gif") AndAlso IsIcon(rows(1).Cells(0).Value, "3.gif"))
                                                      Assert.True(IsIcon(rows(0).Cells(4).Value, "stars1_5.gif") AndAlso IsIcon(rows(1).Cells(5).Value, "stars2_5.gif"))
                                                      Assert.True(IsIcon(rows(0).Cells(7).Value, "23.png") AndAlso IsIcon(rows(1).Cells(7).Value, "22.png"))
                                                      Assert.True(IsIcon(rows(0).Cells(8).Value, "22.png") AndAlso IsIcon(rows(1).Cells(8).Value, "23.png"))
                                                      l.TextBox1.Text = "huber"
                                                      ' Filtering hides rows as soon as the text changes
                                                      ' and ignores case: gc5e finds GC5E6F, the third
                                                      ' row.
                                                      Assert.Equal({False, True, False, False}, rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible))
                                                      l.TextBox1.Text = "gc5e"
                                                      Assert.Equal({False, False, True, False}, rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible))
                                                      ' Position, width and a column width are changed,
                                                      ' then Escape closes the list. The next opening must
                                                      ' bring all three back.
                                                      l.Left = 33
                                                      l.Width = 700
                                                      l.GC_Owner.Width = 150
                                                      Raise(l, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                                                  End Sub)
                         f.GPXInhaltAnzeigenToolStripMenuItem.PerformClick()
                         Dim width As Integer
                         Answer(Of CacheListForm)(Sub(l)
                                                      width = l.GC_Owner.Width
                                                      Assert.Equal({33, 700}, {l.Left, l.Width})
                                                      l.Close()
                                                  End Sub)
                         f.GPXInhaltAnzeigenToolStripMenuItem.PerformClick()
                         ' The width is captured inside the callback and checked only after that
                         ' list is closed.
                         Assert.Equal(150, width)
                     End Sub)
    End Sub
End Class
