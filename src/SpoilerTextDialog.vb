Public Class SpoilerTextDialog
    Private Sub SpoilerTextDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' One term a line; a leading "-" marks a term that excludes the image (SplitSpoilerTexte).
        TextBox1.Text = GetSetting(registryApp, "Settings", "SpoilerText", "")

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Lines are joined with vbCrLf, the separator SplitSpoilerTexte splits on. Join of no lines
        ' gives Nothing, which SaveSetting refuses, so an empty box saves an empty text.
        SaveSetting(registryApp, "Settings", "SpoilerText", If(Join(TextBox1.Lines, vbCrLf), ""))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
