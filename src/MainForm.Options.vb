' Loads the form's options from the registry "Settings" section into form-level fields, marks the
' matching menu items, and saves each option back as soon as its menu item is clicked. A GPX or
' ZIP input can come from the command line, a drop on Label3 or the open-file dialog. A ZIP is
' handed to UnzipGPXFile, and an empty result leaves the previous selection as it was. A new input
' is then shown with ShowGPXFilename, and EnableButton updates the buttons. Load reads every
' setting and parses the arguments before it calls EnableButton, so a /start option can decide
' whether to run Button1_Click. Option Compare Text makes "=", InStr and Replace compare text
' without regard to case in this file.
Option Compare Text

Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports System.Net.Sockets
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Math

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both global exception handlers are registered before any setting is read or any argument
        ' is parsed: UnhandledException for exceptions on any thread, ThreadException for those
        ' raised on the UI thread.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf MYExHandler
        AddHandler Application.ThreadException, AddressOf MYThreadHandler

        Text = Application.ProductName & " - " & Replace(Application.ProductVersion, ".0.0", "")
        Label1.Text = My.Resources.InfoText1
        ' With no stored value, output goes to the current user's desktop folder.
        outputPath = GetSetting(registryApp, "Settings", "OutputPath", Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        gpxFile = GetSetting(registryApp, "Settings", "GPXFile", "")
        zipfile = GetSetting(registryApp, "Settings", "ZIPFile", "")

        Dim cmdArgs As String() = Environment.GetCommandLineArgs()
        ' The loop runs from index 0, which holds the program's own path, and tests it like the
        ' rest. A later argument overrides an earlier one, so the last .gpx or .zip argument
        ' decides the input.
        For i As Integer = LBound(cmdArgs) To UBound(cmdArgs)
            ' The extension is looked for anywhere in the argument, and quote characters (Chr(34))
            ' are removed before the path is used.
            If cmdArgs(i) <> "" And InStr(LCase(cmdArgs(i)), ".gpx") > 0 Then
                gpxFile = Replace(cmdArgs(i), Chr(34), "")
                zipfile = ""
            ElseIf cmdArgs(i) <> "" And InStr(LCase(cmdArgs(i)), ".zip") > 0 Then
                ' zipfile and gpxFile change only when the ZIP yields a GPX path; otherwise the
                ' values read from the registry stay.
                Dim tmp As String = UnzipGPXFile(Replace(cmdArgs(i), Chr(34), ""))
                If tmp <> "" Then
                    zipfile = Replace(cmdArgs(i), Chr(34), "")
                    gpxFile = tmp
                End If
            ElseIf (LCase(cmdArgs(i)) = "/start1") Then ' Starte die Hauptverarbeitung?
                startOption = 1
            ElseIf (LCase(cmdArgs(i)) = "/start2") Then
                startOption = 2
            End If
        Next

        ' The output path, the file name and the option fields are all set when this runs, but the
        ' buttons are only updated near the end of Load.
        ShowGPXFilename()

        ' Val turns a missing or non-numeric value into 0. Image cleanup is the only option here
        ' whose default of "1" switches it on.
        cleanupImg = Val(GetSetting(registryApp, "Settings", "CleanupImages", "1"))
        CleanupImagesToolStripMenuItem.Checked = (cleanupImg = 1)
        loginwww = Val(GetSetting(registryApp, "Settings", "LoginWWW", "0"))
        ' Each multi-choice option sets one Checked flag per item from the same number, so a
        ' stored value outside the known set leaves every item of that group unchecked.
        LoginToolStripMenuItem0.Checked = (loginwww = 0)
        LoginToolStripMenuItem1.Checked = (loginwww = 1)
        LoginToolStripMenuItem2.Checked = (loginwww = 2)
        getAllFiles = Val(GetSetting(registryApp, "Settings", "GetAllFiles", "0"))
        AllImagesToolStripMenuItem.Checked = (getAllFiles = 1)
        SpoilersOnlyToolStripMenuItem.Checked = (getAllFiles = 0)
        KeineBilderToolStripMenuItem.Checked = (getAllFiles = 2)
        selMode = Val(GetSetting(registryApp, "Settings", "SelectionMode", "1"))
        CacheModeToolStripMenuItem0.Checked = (selMode = 0)
        CacheModeToolStripMenuItem1.Checked = (selMode = 1)
        CacheModeToolStripMenuItem2.Checked = (selMode = 2)

        addCoordinates = Val(GetSetting(registryApp, "Settings", "AddCoordinates", "0"))
        BilderMitKoordinatenVersehenToolStripMenuItem.Checked = (addCoordinates = 1)
        rotateImage = Val(GetSetting(registryApp, "Settings", "RotateImage", "0"))
        QuerformatNachHochformatToolStripMenuItem.Checked = (rotateImage = 1)
        HochformatNachQuerformatToolStripMenuItem.Checked = (rotateImage = 2)
        createAttributes = Val(GetSetting(registryApp, "Settings", "CreateAttributes", "0"))
        BilderMitAttributenErzeugenToolStripMenuItem.Checked = (createAttributes = 1)
        deviceAnalyze = Val(GetSetting(registryApp, "Settings", "DeviceAnalyze", "1"))
        GeräteeigenschaftenAuslesenToolStripMenuItem.Checked = (deviceAnalyze = 1)
        ' The analyzer thread is started by the first load only; a Thread starts once, and a reset
        ' loads again. FormClosing aborts it if it is still running.
        If deviceAnalyzerThread.ThreadState = Threading.ThreadState.Unstarted Then deviceAnalyzerThread.Start()

        garminDir = Val(GetSetting(registryApp, "Settings", "GarminDirectory", "0"))
        GarminZielverzeichnis0.Checked = (garminDir = 0)
        GarminZielverzeichnis1.Checked = (garminDir = 1)
        GarminZielverzeichnis2.Checked = (garminDir = 2)
        Button2.Text = My.Resources.Message1038
        ' The delay is stored as its value (0, 1, 3, 5 or 10), not as a menu index.
        dnlDelay = Val(GetSetting(registryApp, "Settings", "Delay", "0"))
        DelayToolStripMenuItem0.Checked = (dnlDelay = 0)
        DelayToolStripMenuItem1.Checked = (dnlDelay = 1)
        DelayToolStripMenuItem2.Checked = (dnlDelay = 3)
        DelayToolStripMenuItem3.Checked = (dnlDelay = 5)
        DelayToolStripMenuItem4.Checked = (dnlDelay = 10)
        showError = Val(GetSetting(registryApp, "Settings", "ShowError", "1"))
        ShowErrorMessagesToolStripMenuItem.Checked = (showError = 1)
        offsetMode = Val(GetSetting(registryApp, "Settings", "OffsetMode", "0"))
        NoOffsetToolStripMenuItem.Checked = (offsetMode = 0)
        Down1ToolStripMenuItem.Checked = (offsetMode = 1)
        Down2ToolStripMenuItem.Checked = (offsetMode = 2)
        Down3ToolStripMenuItem.Checked = (offsetMode = 3)
        Down4ToolStripMenuItem.Checked = (offsetMode = 4)
        Down5ToolStripMenuItem.Checked = (offsetMode = 5)
        Up1ToolStripMenuItem.Checked = (offsetMode = -1)
        Up2ToolStripMenuItem.Checked = (offsetMode = -2)
        Up3ToolStripMenuItem.Checked = (offsetMode = -3)
        Up4ToolStripMenuItem.Checked = (offsetMode = -4)
        Up5ToolStripMenuItem.Checked = (offsetMode = -5)

        ' An empty ownDir means that no own image directory has been chosen.
        ownDir = GetSetting(registryApp, "Settings", "OwnDirectory", "")

        Dim tmpStr As String = GetSetting(registryApp, "Settings", "SpoilerText", "")
        ' The default list is written back at once, so later reads, such as the one after the
        ' spoiler text dialog, find a stored value. Entries are separated by vbCrLf, and the list
        ' ends with one.
        If tmpStr = "" Then
            tmpStr = "Spoiler" & vbCrLf & "Hilfe" & vbCrLf & "Help" & vbCrLf & "Hinweis" & vbCrLf & "Hint" & vbCrLf & "Hier" & vbCrLf & "Here" & vbCrLf
            SaveSetting(registryApp, "Settings", "SpoilerText", tmpStr)
        End If
        ' The same split is done again when the spoiler text dialog closes with OK, so both places
        ' must fill spoilerText and spoilerExclude in the same way.
        SplitSpoilerTexte(tmpStr, spoilerText, spoilerExclude)

        ReadSpoilerMaxValues()
        useCookie = GetSetting(registryApp, "Settings", "LastCookie", "")

        ' This value is read from another application's registry section ("MysterTracker"), not
        ' from registryApp.
        mysteryTrackerPath = GetSetting("MysterTracker", "Installation", "ExecutablePath", "")

        ' EnableButton runs after the input file and every option are known. A /start1 or /start2
        ' argument then presses Button1 only if that left it enabled.
        EnableButton()
        If startOption > 0 And Button1.Enabled Then Button1_Click(Nothing, New EventArgs())
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while the processing thread runs, and the message tells the user why.
        If thread.IsAlive Then
            MsgBox(My.Resources.Message1004, MsgBoxStyle.Exclamation)
            e.Cancel = True
        End If
        If deviceAnalyzerThread.IsAlive Then
            deviceAnalyzerThread.Abort()
        End If
    End Sub

    Private Sub Label3_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles Label3.DragEnter
        e.Effect = DragDropEffects.None
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only the first dropped file is tested. The test looks for .gpx or .zip anywhere in
            ' its name, not only at the end.
            If (InStr(LCase(e.Data.GetData(DataFormats.FileDrop)(0)), ".gpx") > 0) Or _
                InStr((LCase(e.Data.GetData(DataFormats.FileDrop)(0))), ".zip") > 0 Then
                e.Effect = DragDropEffects.Copy
            End If
        End If
    End Sub

    Private Sub Label3_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Label3.DragDrop

        ' The drop handler takes the first file only. It sorts that file by its real extension:
        ' ".zip" goes through UnzipGPXFile, and any other file is used as the GPX directly.
        Dim tmpGPXFile As String = e.Data.GetData(DataFormats.FileDrop)(0)
        If LCase(Path.GetExtension(tmpGPXFile)) = ".zip" Then
            Dim tmp As String = UnzipGPXFile(tmpGPXFile)
            ' If the archive yields no GPX, the current zipfile and gpxFile stay unchanged and the
            ' display is not refreshed.
            If tmp = "" Then Exit Sub
            zipfile = tmpGPXFile
            gpxFile = tmp
        Else
            zipfile = ""
            gpxFile = tmpGPXFile
        End If

        ShowGPXFilename()
        EnableButton()
    End Sub

    Private Sub LoadGPXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadGPXFileToolStripMenuItem.Click
        Dim myOpenFile As OpenFileDialog = New OpenFileDialog()

        myOpenFile.Filter = My.Resources.FileMask
        myOpenFile.ValidateNames = True
        myOpenFile.Multiselect = False
        myOpenFile.CheckFileExists = True
        myOpenFile.CheckPathExists = True
        myOpenFile.DereferenceLinks = True

        ' The dialog opens on the last chosen file. It uses the first filter entry when that file
        ' was a plain GPX and the second when it came from a ZIP. FilterIndex counts from 1.
        If zipfile = "" Then
            myOpenFile.FileName = gpxFile
            myOpenFile.FilterIndex = 1
        Else
            myOpenFile.FileName = zipfile
            myOpenFile.FilterIndex = 2
        End If

        ' A ZIP is handled just as in the drop handler, and its own path is stored in zipfile so
        ' the dialog can reopen on it next time.
        If myOpenFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            Dim tmpGPXFile As String = myOpenFile.FileName
            If LCase(Path.GetExtension(tmpGPXFile)) = ".zip" Then
                Dim tmp As String = UnzipGPXFile(tmpGPXFile)
                If tmp = "" Then Exit Sub
                zipfile = tmpGPXFile
                gpxFile = tmp
            Else
                zipfile = ""
                gpxFile = tmpGPXFile
            End If
            ShowGPXFilename()
            EnableButton()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Close()
    End Sub

    Private Sub SetOutputPathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetOutputPathToolStripMenuItem.Click
        Dim myOpenDirectory As FolderBrowserDialog = New FolderBrowserDialog()

        myOpenDirectory.SelectedPath = outputPath
        myOpenDirectory.ShowNewFolderButton = True
        myOpenDirectory.Description = My.Resources.Message1005
        ' Only a confirmed folder replaces outputPath and the stored value. The display is
        ' refreshed because the path has changed.
        If myOpenDirectory.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            outputPath = myOpenDirectory.SelectedPath
            SaveSetting(registryApp, "Settings", "OutputPath", outputPath)
            ShowGPXFilename()
        End If
    End Sub

    Private Sub CleanupOrphanImagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanupImagesToolStripMenuItem.Click
        CleanupImagesToolStripMenuItem.Checked = Not CleanupImagesToolStripMenuItem.Checked
        ' Subtracting from 1 swaps 0 and 1. This keeps the value at 0 or 1 only while it starts at
        ' 0 or 1.
        cleanupImg = 1 - cleanupImg
        ' Str puts a space in front of positive numbers, for example Str(1) = " 1", so Trim is
        ' needed to store "1".
        SaveSetting(registryApp, "Settings", "CleanupImages", Trim(Str(cleanupImg)))
    End Sub

    Private Sub LoginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginToolStripMenuItem0.Click, LoginToolStripMenuItem1.Click, LoginToolStripMenuItem2.Click
        ' Each item's check mark is set from whether it is the sender, so exactly one item of the
        ' group ends up checked.
        LoginToolStripMenuItem0.Checked = sender.Equals(LoginToolStripMenuItem0)
        LoginToolStripMenuItem1.Checked = sender.Equals(LoginToolStripMenuItem1)
        LoginToolStripMenuItem2.Checked = sender.Equals(LoginToolStripMenuItem2)
        If sender.Equals(LoginToolStripMenuItem0) Then loginwww = 0
        If sender.Equals(LoginToolStripMenuItem1) Then loginwww = 1
        If sender.Equals(LoginToolStripMenuItem2) Then loginwww = 2

        SaveSetting(registryApp, "Settings", "LoginWWW", Trim(Str(loginwww)))
        ' The information message appears whenever login mode 1 or 2 is chosen, even if it was
        ' already the stored mode.
        If loginwww > 0 Then MsgBox(rpl(My.Resources.Message1033, "", "", "", "", ""), MsgBoxStyle.Information)
    End Sub

    Private Sub ImageOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllImagesToolStripMenuItem.Click, SpoilersOnlyToolStripMenuItem.Click, KeineBilderToolStripMenuItem.Click
        If sender.Equals(AllImagesToolStripMenuItem) Then getAllFiles = 1
        If sender.Equals(SpoilersOnlyToolStripMenuItem) Then getAllFiles = 0
        If sender.Equals(KeineBilderToolStripMenuItem) Then
            ' "No images" must be confirmed. On Cancel, getAllFiles keeps its old value, and the
            ' check marks below are set again from it so that the menu matches what is saved.
            If MsgBox(My.Resources.Message1045, MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok _
                Then getAllFiles = 2
        End If
        AllImagesToolStripMenuItem.Checked = (getAllFiles = 1)
        SpoilersOnlyToolStripMenuItem.Checked = (getAllFiles = 0)
        KeineBilderToolStripMenuItem.Checked = (getAllFiles = 2)
        SaveSetting(registryApp, "Settings", "GetAllFiles", Trim(Str(getAllFiles)))
    End Sub

    Private Sub BilderMitKoordinatenVersehenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BilderMitKoordinatenVersehenToolStripMenuItem.Click
        BilderMitKoordinatenVersehenToolStripMenuItem.Checked = Not BilderMitKoordinatenVersehenToolStripMenuItem.Checked
        addCoordinates = 1 - addCoordinates
        ' ToString gives "0" or "1" with no leading space, so it needs no Trim, unlike Str.
        SaveSetting(registryApp, "Settings", "AddCoordinates", addCoordinates.ToString)
        EnableButton()
    End Sub

    Private Sub GeräteeigenschaftenAuslesenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeräteeigenschaftenAuslesenToolStripMenuItem.Click
        GeräteeigenschaftenAuslesenToolStripMenuItem.Checked = Not GeräteeigenschaftenAuslesenToolStripMenuItem.Checked
        deviceAnalyze = 1 - deviceAnalyze
        SaveSetting(registryApp, "Settings", "DeviceAnalyze", deviceAnalyze.ToString)
        ' The new value is only stored. The analyzer thread is started by Load alone, so turning
        ' this on later does not start it here.
        EnableButton()
    End Sub

    Private Sub OptionRotateImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles QuerformatNachHochformatToolStripMenuItem.Click, HochformatNachQuerformatToolStripMenuItem.Click
        ' The two rotation items act as a pair in which at most one is checked. Clicking the
        ' unchecked item selects it, and clicking the checked one clears both. For example, with
        ' rotateImage = 1, a click on QuerformatNachHochformat fails the first test and the second
        ' test, so the value becomes 0.
        If sender.Equals(QuerformatNachHochformatToolStripMenuItem) AndAlso rotateImage <> 1 Then
            rotateImage = 1
        ElseIf sender.Equals(HochformatNachQuerformatToolStripMenuItem) AndAlso rotateImage <> 2 Then
            rotateImage = 2
        Else
            rotateImage = 0
        End If
        QuerformatNachHochformatToolStripMenuItem.Checked = (rotateImage = 1)
        HochformatNachQuerformatToolStripMenuItem.Checked = (rotateImage = 2)
        SaveSetting(registryApp, "Settings", "RotateImage", rotateImage.ToString)
        EnableButton()
    End Sub

    Private Sub BilderMitAttributenErzeugenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BilderMitAttributenErzeugenToolStripMenuItem.Click
        BilderMitAttributenErzeugenToolStripMenuItem.Checked = Not BilderMitAttributenErzeugenToolStripMenuItem.Checked
        createAttributes = 1 - createAttributes
        SaveSetting(registryApp, "Settings", "CreateAttributes", createAttributes.ToString)
        EnableButton()
    End Sub

    Private Sub GarminTargetDirectoryMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GarminZielverzeichnis0.Click, GarminZielverzeichnis1.Click, GarminZielverzeichnis2.Click
        GarminZielverzeichnis0.Checked = sender.Equals(GarminZielverzeichnis0)
        GarminZielverzeichnis1.Checked = sender.Equals(GarminZielverzeichnis1)
        GarminZielverzeichnis2.Checked = sender.Equals(GarminZielverzeichnis2)
        If sender.Equals(GarminZielverzeichnis1) Then garminDir = 1
        If sender.Equals(GarminZielverzeichnis2) Then garminDir = 2
        ' Any sender other than items 1 and 2 sets the value to 0.
        If Not sender.Equals(GarminZielverzeichnis1) And Not sender.Equals(GarminZielverzeichnis2) Then garminDir = 0

        SaveSetting(registryApp, "Settings", "GarminDirectory", Trim(Str(garminDir)))
    End Sub

    Private Sub CacheModeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CacheModeToolStripMenuItem0.Click, CacheModeToolStripMenuItem1.Click, CacheModeToolStripMenuItem2.Click
        CacheModeToolStripMenuItem0.Checked = sender.Equals(CacheModeToolStripMenuItem0)
        CacheModeToolStripMenuItem1.Checked = sender.Equals(CacheModeToolStripMenuItem1)
        CacheModeToolStripMenuItem2.Checked = sender.Equals(CacheModeToolStripMenuItem2)
        ' Any sender other than items 0 and 1 falls through to mode 2.
        If sender.Equals(CacheModeToolStripMenuItem0) Then
            selMode = 0
        ElseIf sender.Equals(CacheModeToolStripMenuItem1) Then
            selMode = 1
        Else
            selMode = 2
        End If
        SaveSetting(registryApp, "Settings", "SelectionMode", Trim(Str(selMode)))
    End Sub

    Private Sub DelayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayToolStripMenuItem0.Click, DelayToolStripMenuItem1.Click, DelayToolStripMenuItem2.Click, DelayToolStripMenuItem3.Click, DelayToolStripMenuItem4.Click
        DelayToolStripMenuItem0.Checked = sender.Equals(DelayToolStripMenuItem0)
        DelayToolStripMenuItem1.Checked = sender.Equals(DelayToolStripMenuItem1)
        DelayToolStripMenuItem2.Checked = sender.Equals(DelayToolStripMenuItem2)
        DelayToolStripMenuItem3.Checked = sender.Equals(DelayToolStripMenuItem3)
        DelayToolStripMenuItem4.Checked = sender.Equals(DelayToolStripMenuItem4)
        ' The delay items map to the values 0, 1, 3, 5 and 10, which must match the tests in Load.
        If sender.Equals(DelayToolStripMenuItem0) Then dnlDelay = 0
        If sender.Equals(DelayToolStripMenuItem1) Then dnlDelay = 1
        If sender.Equals(DelayToolStripMenuItem2) Then dnlDelay = 3
        If sender.Equals(DelayToolStripMenuItem3) Then dnlDelay = 5
        If sender.Equals(DelayToolStripMenuItem4) Then dnlDelay = 10

        SaveSetting(registryApp, "Settings", "Delay", Trim(Str(dnlDelay)))
    End Sub

    Private Sub ShowErrorMessagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowErrorMessagesToolStripMenuItem.Click
        ' The flag is taken from the item's current Checked state; this handler does not toggle
        ' it. IIf turns True into 1 and False into 0.
        showError = IIf(ShowErrorMessagesToolStripMenuItem.Checked, 1, 0)
        SaveSetting(registryApp, "Settings", "ShowError", Trim(Str(showError)))
    End Sub

    Private Sub OffsetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Down1ToolStripMenuItem.Click, Down2ToolStripMenuItem.Click, Down3ToolStripMenuItem.Click, Down4ToolStripMenuItem.Click, Down5ToolStripMenuItem.Click, Up5ToolStripMenuItem.Click, Up4ToolStripMenuItem.Click, Up3ToolStripMenuItem.Click, Up2ToolStripMenuItem.Click, Up1ToolStripMenuItem.Click, NoOffsetToolStripMenuItem.Click
        NoOffsetToolStripMenuItem.Checked = sender.Equals(NoOffsetToolStripMenuItem)
        Down1ToolStripMenuItem.Checked = sender.Equals(Down1ToolStripMenuItem)
        Down2ToolStripMenuItem.Checked = sender.Equals(Down2ToolStripMenuItem)
        Down3ToolStripMenuItem.Checked = sender.Equals(Down3ToolStripMenuItem)
        Down4ToolStripMenuItem.Checked = sender.Equals(Down4ToolStripMenuItem)
        Down5ToolStripMenuItem.Checked = sender.Equals(Down5ToolStripMenuItem)
        Up1ToolStripMenuItem.Checked = sender.Equals(Up1ToolStripMenuItem)
        Up2ToolStripMenuItem.Checked = sender.Equals(Up2ToolStripMenuItem)
        Up3ToolStripMenuItem.Checked = sender.Equals(Up3ToolStripMenuItem)
        Up4ToolStripMenuItem.Checked = sender.Equals(Up4ToolStripMenuItem)
        Up5ToolStripMenuItem.Checked = sender.Equals(Up5ToolStripMenuItem)

        ' The offset is read from the clicked item's Name, which is looked up late-bound. For
        ' "Down3ToolStripMenuItem", character 5 is "3", giving 3. For "Up2ToolStripMenuItem",
        ' character 3 is "2", giving -2. Any other name, such as NoOffset, gives 0. Renaming the
        ' items changes the result. Only one digit is read, which covers the range -5 to 5.
        If Mid(sender.name, 1, 4) = "Down" Then
            offsetMode = Val(Mid(sender.name, 5, 1))
        ElseIf Mid(sender.name, 1, 2) = "Up" Then
            offsetMode = -Val(Mid(sender.name, 3, 1))
        Else
            offsetMode = 0
        End If
        SaveSetting(registryApp, "Settings", "OffsetMode", Trim(Str(offsetMode)))
    End Sub

    Private Sub SpoilertexteFestlegenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpoilertexteFestlegenToolStripMenuItem.Click
        Dim tmpStr As String

        ' The dialog is a shared default instance, and its result is read from DialogResult after
        ' ShowDialog returns. On OK, the new list is read back from the stored SpoilerText
        ' setting, not from the dialog's controls.
        SpoilerTextDialog.CreateControl()
        SpoilerTextDialog.ShowDialog()
        If SpoilerTextDialog.DialogResult = Windows.Forms.DialogResult.OK Then
            tmpStr = GetSetting(registryApp, "Settings", "SpoilerText", "")
            SplitSpoilerTexte(tmpStr, spoilerText, spoilerExclude)
        End If
    End Sub

    Private Sub MaximaleBildgrösseFestlegenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaximaleBildgrösseFestlegenToolStripMenuItem.Click
        ImageSizeDialog.CreateControl()
        ImageSizeDialog.ShowDialog()
        If ImageSizeDialog.DialogResult = Windows.Forms.DialogResult.OK Then
            ' On OK, the limits are read again by ReadSpoilerMaxValues, the same call Load uses.
            ' Cancel keeps the values already loaded.
            ReadSpoilerMaxValues()
        End If
    End Sub

    Private Sub EigenesBildverzeichnisFestlegenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EigenesBildverzeichnisFestlegenToolStripMenuItem.Click
        Dim myOpenDirectory As FolderBrowserDialog = New FolderBrowserDialog()

        ' The user must confirm an explanatory message first. Cancel there, or in the folder
        ' dialog, leaves ownDir and its stored value unchanged.
        If MsgBox(My.Resources.Message1046, MsgBoxStyle.OkCancel + MsgBoxStyle.Information) <> MsgBoxResult.Ok Then Exit Sub
        myOpenDirectory.SelectedPath = ownDir
        myOpenDirectory.ShowNewFolderButton = True
        myOpenDirectory.Description = My.Resources.Message1047
        If myOpenDirectory.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ownDir = myOpenDirectory.SelectedPath
            SaveSetting(registryApp, "Settings", "OwnDirectory", ownDir)
            ShowGPXFilename()
        End If
    End Sub

    Private Sub GarminBildverzeichnisAnzeigenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GarminBildverzeichnisAnzeigenToolStripMenuItem.Click
        ' Garmin I-Verz. öffnen (am PC)
        Dim dirStr As String = GetGarminImageDirectory()
        ' Explorer is opened only when a directory was found.
        ' GetFullPath gives the "\" path in this system's form; Mono reads a "\" in arguments as an escape.
        If dirStr <> "" Then Process.Start("explorer.exe", Path.GetFullPath(dirStr))
    End Sub

    Private Sub AusgabeverzeichnisAnzeigenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AusgabeverzeichnisAnzeigenToolStripMenuItem.Click
        ' Explorer is started only when an output path is set, and the path is passed as stored.
        If outputPath <> "" Then Process.Start("explorer.exe", outputPath)
    End Sub
End Class
