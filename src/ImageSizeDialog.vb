''' <summary>
''' Lets the user set the spoiler image size limit: Shown copies the shared values from PublicStuff
''' into the controls, the check box switches the two size fields on or off, and OK writes the
''' choices to the settings store while Cancel writes nothing; the shared fields keep their old
''' values until ReadSpoilerMaxValues runs again.
''' </summary>
Public Class ImageSizeDialog
    Private Sub ImageSizeDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        CheckBox1.Checked = spoilerMax_Active
        ' Assigning a value outside the control's Minimum to Maximum range throws, so stored sizes
        ' must fit the designer limits.
        NumericUpDown1.Value = spoilerMax_X
        NumericUpDown2.Value = spoilerMax_Y

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        NumericUpDown1.Enabled = CheckBox1.Checked
        NumericUpDown2.Enabled = CheckBox1.Checked

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        SaveSetting(registryApp, "Settings", "SpoilerSizingActive", IIf(CheckBox1.Checked, "1", "0"))
        ' Str gives positive numbers a leading space, which Trim removes before saving, so 400 is
        ' stored as "400".
        SaveSetting(registryApp, "Settings", "SpoilerSizeX", Trim(Str(NumericUpDown1.Value)))
        SaveSetting(registryApp, "Settings", "SpoilerSizeY", Trim(Str(NumericUpDown2.Value)))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
