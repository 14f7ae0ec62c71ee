''' <summary>
''' Checks the dialog that edits the spoiler text list: OK stores the text under
''' Settings/SpoilerText, while Cancel leaves both the stored text and the matching unchanged. Each
''' dialog is answered by a timer registered before the menu click that opens it.
''' MainForm.isSpoilerImage then follows the stored lines, and a line starting with a minus excludes
''' a title: after "Karte" and "-Logo" are saved, "Karte zum Versteck" matches, but "Karte mit Logo"
''' and "Spoiler" do not. An empty list is stored as empty text, and a second main window then shows
''' the default list in the dialog.
''' </summary>
Public Class SpoilerTextTests
    <Fact>
    Public Sub Dialog_SavesOnOkOnly_AndSpoilerChoiceFollows()
        FreshSettings()
        WithMainForm(Sub(f)
                         Answer(Of SpoilerTextDialog)(Sub(d)
                                                          d.TextBox1.Text = "Karte" & vbCrLf & "-Logo"
                                                          d.OK_Button.PerformClick()
                                                      End Sub)
                         f.SpoilertexteFestlegenToolStripMenuItem.PerformClick()
                         Assert.Equal("Karte" & vbCrLf & "-Logo", GetSetting(registryApp, "Settings", "SpoilerText"))
                         Assert.True(f.isSpoilerImage("Karte zum Versteck"))
                         Assert.False(f.isSpoilerImage("Karte mit Logo"))
                         Assert.False(f.isSpoilerImage("Spoiler"))

                         Answer(Of SpoilerTextDialog)(Sub(d)
                                                          Assert.Equal("Karte" & vbCrLf & "-Logo", d.TextBox1.Text)
                                                          d.TextBox1.Text = "Hint"
                                                          d.Cancel_Button.PerformClick()
                                                      End Sub)
                         f.SpoilertexteFestlegenToolStripMenuItem.PerformClick()
                         Assert.Equal("Karte" & vbCrLf & "-Logo", GetSetting(registryApp, "Settings", "SpoilerText"))
                         ' The canceled "Hint" must not take effect.
                         Assert.False(f.isSpoilerImage("Hint"))

                         ' An empty list is saved as an empty text; the next start brings the defaults back.
                         Answer(Of SpoilerTextDialog)(Sub(d)
                                                          d.TextBox1.Text = ""
                                                          d.OK_Button.PerformClick()
                                                      End Sub)
                         f.SpoilertexteFestlegenToolStripMenuItem.PerformClick()
                         ' The default "-" makes a missing value fail this check, so it proves an
                         ' empty text was written.
                         Assert.Equal("", GetSetting(registryApp, "Settings", "SpoilerText", "-"))
                         Assert.True(f.Visible)
                     End Sub)
        WithMainForm(Sub(f)
                         Answer(Of SpoilerTextDialog)(Sub(d)
                                                          Assert.StartsWith("Spoiler" & vbCrLf & "Hilfe", d.TextBox1.Text)
                                                          d.Cancel_Button.PerformClick()
                                                      End Sub)
                         f.SpoilertexteFestlegenToolStripMenuItem.PerformClick()
                     End Sub)
    End Sub
End Class
