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
                         Assert.False(f.isSpoilerImage("Hint"))
                     End Sub)
    End Sub
End Class
