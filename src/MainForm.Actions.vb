' Handles the main window's menu and button actions: copying the GPX file and extracted images
' onto a mounted GPS device or a chosen folder, launching external helper programs, logging in
' before processing, and checking for updates. Long copies report progress through UpdateStatus,
' which marshals onto the UI thread and disables the menu and the three buttons while GUIEnabled
' is False. Chosen paths and the login cookie are kept through GetSetting/SaveSetting under
' registryApp's Settings section. Button1 starts ProcessGPX on a background thread, and clicking
' ToolStripStatusLabel4 pauses it to ask whether cancelFlag should be set. Option Compare Text
' makes = and InStr comparisons in this file case-insensitive.
Option Compare Text
Imports System.Threading
Imports System.IO
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Acts only while Button1 is enabled and a GPX directory on the device was found. The status
    ''' bar is frozen before the copy and always released afterwards, because a failed copy is only
    ''' reported in the Catch.
    ''' </summary>
    Private Sub GPXDateiAufGPSKopierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GPXDateiAufGPSKopierenToolStripMenuItem.Click
        If Button1.Enabled Then
            Dim garminDir As String = GetGarminGPXDirectory()
            Dim eArgs As New UpdateStatusEventArgs
            If garminDir <> "" Then
                eArgs.boxText1 = ""
                eArgs.boxText2 = ""
                eArgs.boxText3 = ""
                eArgs.boxText4 = My.Resources.Message1009
                eArgs.GUIEnabled = False
                eArgs.progressCur = 0
                eArgs.progressMax = 1
                UpdateStatus(Me, eArgs)
                ' Lets the status text repaint before the synchronous unzip and copy block the UI
                ' thread.
                Application.DoEvents()

                ' A zip source is unpacked first, so the copy below works on the extracted file.
                If zipfile <> "" Then UnzipGPXFile(zipfile)
                Try
                    ' The True argument overwrites a file of the same name already on the device.
                    File.Copy(gpxFile, garminDir + "\" + System.IO.Path.GetFileName(gpxFile), True)
                    MsgBox(rpl(My.Resources.Message1030, gpxFile, garminDir, "", "", ""), MsgBoxStyle.Information)
                Catch ex As Exception
                    MsgBox(rpl(My.Resources.Message1029, gpxFile, garminDir, ex.Message, "", ""), MsgBoxStyle.Exclamation)
                End Try


                eArgs.boxText4 = My.Resources.Message1013
                eArgs.GUIEnabled = True
                eArgs.progressCur = 1
                eArgs.progressMax = 1
                UpdateStatus(Me, eArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no tool path configured, it offers to open a download page. Otherwise it runs the tool
    ''' on gpxFile and blocks until it exits, with the form disabled so the user cannot start other
    ''' actions meanwhile.
    ''' </summary>
    Private Sub MysteryTrackerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MysteryTrackerToolStripMenuItem.Click
        If mysteryTrackerPath = "" Then
            If MsgBox(My.Resources.Message1043, MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                System.Diagnostics.Process.Start("http://www.geotools.example/mysterytracker/")
            End If
        Else
            Me.Enabled = False
            Try
                Dim mysteryTrackerProcess As New System.Diagnostics.Process()
                mysteryTrackerProcess.StartInfo.FileName = mysteryTrackerPath
                mysteryTrackerProcess.StartInfo.WorkingDirectory = Path.GetDirectoryName(mysteryTrackerPath)
                mysteryTrackerProcess.StartInfo.UseShellExecute = False
                ' Quotes keep a path with spaces as one argument; /GGZ is passed through
                ' unchanged.
                mysteryTrackerProcess.StartInfo.Arguments = """" & gpxFile & """ /GGZ"
                mysteryTrackerProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                mysteryTrackerProcess.Start()
                mysteryTrackerProcess.WaitForExit()
                mysteryTrackerProcess.Close()
                ' Reads the waypoint file the tool recorded under its own settings key, spelled as
                ' it stands. CopyToGarminImageDirectory later copies this file when it is not
                ' empty.
                mysteryTrackerFile = GetSetting("MysterTracker", "GGZ", "LastWaypointFile", "")
            Catch ex As Exception
                MsgBox(My.Resources.Message1040 + vbNewLine + ex.Message, MsgBoxStyle.Exclamation)
                ' Clearing the value on failure stops Button2 from copying a stale solution file.
                mysteryTrackerFile = ""
            End Try
            Me.Enabled = True
        End If
    End Sub

    Private Sub OptionReset_Click(sender As Object, e As EventArgs) Handles OptionReset.Click
        If MsgBox(My.Resources.Message1042, (MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation), Application.ProductName) = MsgBoxResult.Yes Then
            ' Removes the whole Settings subkey of this app's program settings, then reruns
            ' MainForm_Load so the form rebuilds its state from empty settings.
            Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\" & registryApp & "\Settings")
            MainForm_Load(Nothing, New EventArgs)
        End If
    End Sub

    Private Sub GeräteinformationAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeräteinformationAnzeigenToolStripMenuItem.Click
        MsgBox(device.name & vbNewLine & "ID " & device.ID & vbNewLine & "Version " & device.version & vbNewLine & device.imagePath, MsgBoxStyle.Information)
    End Sub

    Private Sub GPXInhaltAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GPXInhaltAnzeigenToolStripMenuItem.Click
        ' The list form gets the current GPX file and the text shown in Label4.
        Dim listForm As New CacheListForm
        listForm.ShowList(gpxFile, Label4.Text)
    End Sub

    Private Sub OnlineDokumentationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineDokumentationToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.geotools.example/spoilertool/")
    End Sub

    Private Sub VersionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionToolStripMenuItem.Click
        Dim user As WS_GeocacheUser = GetUserLiveData(useCookie)
        Dim callLimit As String = ""
        ' When seconds-to-live is positive, the refresh time is shown as local time, e.g. 3600
        ' seconds gives now plus one hour.
        If user.geocacheLimits.fullCallsSecondsToLive > 0 Then
            callLimit = "Refresh at " + Now().AddSeconds(user.geocacheLimits.fullCallsSecondsToLive).ToString
        End If
        MsgBox(Application.ProductName & " - " & Application.ProductVersion & vbNewLine & "©2011,2019 Max Muster (MM01)" & vbNewLine & "info@geotools.example" & vbNewLine & vbNewLine & user.username & vbNewLine & "Remaining Requests: " & user.geocacheLimits.fullCallsRemaining.ToString & vbNewLine & callLimit, MsgBoxStyle.Information)
    End Sub

    Private Sub AufToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AufToolStripMenuItem.Click
        Dim prog As String = ""
        Dim dat As String = ""
        Dim online As Version = Nothing

        ' CheckOnlineVersion fills prog with the published version and dat with the path part
        ' appended to the download address. An unparsable prog falls through to the no-update
        ' message.
        CheckOnlineVersion(prog, dat)
        ' Compared part by part as numbers, so 2.10 is newer than 2.9.
        If Version.TryParse(prog, online) AndAlso online > New Version(Application.ProductVersion) Then
            If MsgBox(rpl(My.Resources.Message1006, prog, "", "", "", ""), MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                System.Diagnostics.Process.Start("http://www.geotools.example/spoilertool/" & dat)
            End If
        Else
            MsgBox(My.Resources.Message1007, MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' loginwww 0 means no login, so the cookie is cleared. 1 reuses the stored cookie if it still
    ''' passes the check page, else gets a new one. 2 always gets a new one. The processing thread
    ''' is started whatever the login outcome.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If loginwww > 0 Then
            ToolStripStatusLabel4.Text = "Login..."
            Me.Refresh()
            ' The form is disabled while the check request and the helper process run
            ' synchronously.
            Me.Enabled = False
            If loginwww = 1 And useCookie <> "" Then
                Dim result As String = getHTTP(checkPage, False, useCookie, "")
                ' An empty response or a page without the logged-in marker means the cookie is no
                ' longer valid.
                If result = "" Or InStr(result, checkLoggedInElement) = 0 Then
                    useCookie = ""
                End If
            End If
            If loginwww = 2 Or useCookie = "" Then
                Dim cookieProcess As New System.Diagnostics.Process()
                cookieProcess.StartInfo.UseShellExecute = False
                ' The helper next to the executable is expected to store its cookie in the
                ' LastCookie setting, which is read back below.
                cookieProcess.StartInfo.FileName = Path.GetDirectoryName(Application.ExecutablePath) + "\GC_GetCookie.exe"
                cookieProcess.StartInfo.Arguments = loginPage
                cookieProcess.Start()
                cookieProcess.WaitForExit()
                cookieProcess.Close()
                useCookie = GetSetting(registryApp, "Settings", "LastCookie", "")
            End If
            Me.Enabled = True
            ' The cookie is saved only when it contains the auth token name. Otherwise the user is
            ' warned, but processing still starts.
            If InStr(useCookie, "gspkauth=") = 0 Then
                MsgBox(rpl(My.Resources.Message1034, "", "", "", "", ""), MsgBoxStyle.Exclamation)
            Else
                SaveSetting(registryApp, "Settings", "LastCookie", useCookie)
            End If
            ToolStripStatusLabel4.Text = ""
            Me.Refresh()
        Else
            useCookie = ""
        End If
        ' ProcessGPX runs off the UI thread, so any form updates it makes must go through
        ' UpdateStatus or FinishThread.
        thread = New Thread(New ThreadStart(AddressOf ProcessGPX))
        thread.Start()
    End Sub

    ''' <summary>
    ''' Called from both threads. On a worker thread it re-invokes itself synchronously on the UI
    ''' thread with the same arguments, so the worker waits until the labels are updated.
    ''' </summary>
    Private Sub UpdateStatus(ByVal sender As Object, ByVal e As UpdateStatusEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(AddressOf UpdateStatus), New Object() {sender, e})
        Else
            ToolStripStatusLabel1.Text = e.boxText1
            ToolStripStatusLabel2.Text = e.boxText2
            ToolStripStatusLabel3.Text = e.boxText3
            ToolStripStatusLabel4.Text = e.boxText4
            ' Maximum is set before Value, so a new, smaller range never has to hold the old value
            ' while Value is still out of bounds.
            ToolStripProgressBar1.Maximum = e.progressMax
            ToolStripProgressBar1.Value = e.progressCur
            MenuStrip1.Enabled = e.GUIEnabled
            ' EnableButton decides which buttons to turn back on; disabling turns all three off.
            If e.GUIEnabled Then
                EnableButton()
            Else
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only marshals the call onto the UI thread; when already there it does nothing.
    ''' </summary>
    Private Sub FinishThread(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(AddressOf FinishThread), New Object() {sender, e})
        End If
    End Sub

    Private Sub ToolStripStatusLabel4_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel4.Click
        ' Suspends the worker while the question is open, so it cannot advance meanwhile. Cancel
        ' only sets cancelFlag, and the thread is resumed in either case.
        If thread IsNot Nothing AndAlso thread.IsAlive Then
            thread.Suspend()
            If MsgBox(rpl(My.Resources.Message1003, "", "", "", "", ""), (MsgBoxStyle.Information Or MsgBoxStyle.OkCancel)) = MsgBoxResult.Cancel Then cancelFlag = True
            thread.Resume()
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Images from the per-GPX output subfolder (outputPath\<GPX name without extension>\) come
        ' first, with the solution file allowed. Then images from ownDir follow if that folder
        ' exists, without it.
        CopyToGarminImageDirectory(outputPath + "\" + Path.GetFileNameWithoutExtension(gpxFile) + "\", True)
        If ownDir <> "" Then If Directory.Exists(ownDir) Then CopyToGarminImageDirectory(ownDir + "\", False)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        CopyToOwnImageDirectory()
    End Sub


    ''' <summary>
    ''' Shows hint text for whichever button is under the mouse, and general text for the form
    ''' itself.
    ''' </summary>
    Private Sub MouseMove_InfoBox(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, Button1.MouseMove, Button2.MouseMove, Button3.MouseMove
        If sender.Equals(Button1) Then
            Label1.Text = My.Resources.InfoText2
        ElseIf sender.Equals(Button2) Then
            Label1.Text = My.Resources.InfoText3
        ElseIf sender.Equals(Button3) Then
            Label1.Text = My.Resources.InfoText4
        Else
            Label1.Text = My.Resources.InfoText1
        End If
    End Sub

    ''' <summary>
    ''' Files each image into the device's photo tree using the part of its name before the first
    ''' underscore. Example: "GC12AB_spoiler.jpg" gives pos 7, folders "B\A\GC12AB\" and target name
    ''' "spoiler.jpg". Names whose underscore is missing or sits before position 4 are skipped and
    ''' not counted.
    ''' </summary>
    Private Sub CopyToGarminImageDirectory(sourcedir As String, copyMysteryTrackerFile As Boolean)
        Dim zielDir As String
        Dim zielPath As String
        Dim fileArray() As String
        Dim fileName As String
        Dim pos As Integer 'Position des "_"-Zeichens im Dateinamen
        Dim counter As Integer = 0
        Dim imageDir As String = GetGarminImageDirectory()
        Dim eArgs As New UpdateStatusEventArgs

        Dim imageFilters() As String = {"*.jpg", "*.jpeg", "*.png"}

        If imageDir <> "" Then
            Try
                ' Collects jpg, jpeg and png files. A missing source folder ends the method before
                ' the GUI is disabled.
                fileArray = imageFilters.SelectMany(Function(filter) Directory.GetFiles(sourcedir, filter)).ToArray
            Catch
                MsgBox(rpl(My.Resources.Message1008, sourcedir, "", "", "", ""), MsgBoxStyle.Critical)
                Exit Sub
            End Try
            eArgs.boxText1 = ""
            ' UBound-LBound+1 is the file count; an empty array has UBound -1, giving 0.
            eArgs.boxText2 = Trim(Str(UBound(fileArray) - LBound(fileArray) + 1)) + " " + My.Resources.Message1010
            eArgs.boxText3 = ""
            eArgs.boxText4 = My.Resources.Message1009
            eArgs.GUIEnabled = False
            eArgs.progressCur = 0
            eArgs.progressMax = UBound(fileArray) - LBound(fileArray) + 1
            UpdateStatus(Me, eArgs)

            For i As Integer = LBound(fileArray) To UBound(fileArray)
                ' Checked before every file; running short of space stops the loop, but the
                ' summary and solution copy still follow.
                If CheckFreeDiskSpace(imageDir) = False Then Exit For
                fileName = Path.GetFileName(fileArray(i))
                pos = InStr(fileName, "_")
                If pos >= 4 Then
                    Try
                        ' The first level is the last character of the code, the second level the
                        ' one before it, and the third the full code, each created if missing.
                        zielDir = imageDir + Mid(fileName, pos - 1, 1) + "\"
                        If Not Directory.Exists(zielDir) Then MkDir(zielDir)
                        zielDir = zielDir + Mid(fileName, pos - 2, 1) + "\"
                        If Not Directory.Exists(zielDir) Then MkDir(zielDir)
                        zielDir = zielDir + Mid(fileName, 1, pos - 1) + "\"
                        If Not Directory.Exists(zielDir) Then MkDir(zielDir)

                        ' Here garminDir is the form's integer setting, not the local string of
                        ' the GPX copy handler. 1 sends all images to Spoilers, and 2 sends only
                        ' those isSpoilerImage accepts.
                        If garminDir = 1 Or (garminDir = 2 And isSpoilerImage(fileName)) Then
                            zielDir = zielDir + "Spoilers\"
                            If Not Directory.Exists(zielDir) Then MkDir(zielDir)
                        End If

                        zielPath = zielDir + Mid(fileName, pos + 1)

                        ' Copies when the target is missing or its size differs, so a rerun skips
                        ' images already copied with the same length.
                        If Not File.Exists(zielPath) Or (File.Exists(zielPath) AndAlso (New FileInfo(zielPath).Length <> New FileInfo(fileArray(i)).Length)) Then FileCopy(fileArray(i), zielPath)
                    Catch ex As Exception
                        ' On the first failure the status is released and the method returns.
                        ' Files copied so far stay on the device.
                        MsgBox(rpl(My.Resources.Message1011, fileName, ex.Message, "", "", ""), MsgBoxStyle.Exclamation)
                        eArgs.boxText4 = My.Resources.Message1026
                        eArgs.GUIEnabled = True
                        UpdateStatus(Me, eArgs)
                        Exit Sub
                    End Try
                    counter += 1
                    eArgs.progressCur = counter
                    UpdateStatus(Me, eArgs)
                    Application.DoEvents()
                End If
            Next

            ' Progress is forced to full because skipped names were never counted.
            eArgs.progressCur = eArgs.progressMax
            UpdateStatus(Me, eArgs)
            Application.DoEvents()

            MsgBox(rpl(My.Resources.Message1012, counter.ToString, "", "", "", ""), MsgBoxStyle.Information)
            ' The solution file is copied only when the external tool produced one and the caller
            ' allowed it.
            If mysteryTrackerFile <> "" Then
                If copyMysteryTrackerFile Then
                    'Kopiere Lösungskoordinaten
                    ' The device's GPX folder lies beside GeocachePhotos (imageDir) in both modes.
                    zielDir = imageDir + "..\GPX\"
                    ' Deletes every earlier "<GPX name>_Solved_*.gpx" in the GPX folder. Dir is
                    ' re-queried after each Kill to get the next remaining match, and a failed
                    ' delete ends the loop instead of retrying the same file.
                    Do
                        zielPath = Dir(zielDir + System.IO.Path.GetFileNameWithoutExtension(gpxFile) + "_Solved_*.gpx")
                        If zielPath = "" Then Exit Do
                        Try
                            Kill(zielDir + zielPath)
                        Catch ex As Exception
                            Exit Do
                        End Try
                    Loop

                    Try
                        ' File.Copy runs without overwrite. A failure is shown as a copy error.
                        File.Copy(mysteryTrackerFile, zielDir + System.IO.Path.GetFileName(mysteryTrackerFile))
                        MsgBox(My.Resources.Message1041, MsgBoxStyle.Information)
                    Catch ex As Exception
                        MsgBox(rpl(My.Resources.Message1011, mysteryTrackerFile, ex.Message, "", "", ""), MsgBoxStyle.Exclamation)
                    End Try
                End If
            End If
            eArgs.boxText4 = My.Resources.Message1013
            eArgs.GUIEnabled = True
            UpdateStatus(Me, eArgs)
        End If
    End Sub

    ''' <summary>
    ''' Makes a flat copy of only the jpg files from the per-GPX output folder into the user's
    ''' chosen folder. Existing names are skipped whatever their size, yet still counted.
    ''' </summary>
    Private Sub CopyToOwnImageDirectory()
        Dim sourcedir As String
        Dim imageDir As String = GetGarminOwnImageDirectory()
        Dim fileArray() As String
        Dim fileName As String
        Dim zielPath As String
        Dim counter As Integer = 0
        Dim eArgs As New UpdateStatusEventArgs

        If imageDir <> "" Then
            sourcedir = outputPath + "\" + Path.GetFileNameWithoutExtension(gpxFile) + "\"

            Try
                fileArray = Directory.GetFiles(sourcedir, "*.jpg")
            Catch
                MsgBox(rpl(My.Resources.Message1008, sourcedir, "", "", "", ""), MsgBoxStyle.Critical)
                Exit Sub
            End Try
            eArgs.boxText1 = ""
            eArgs.boxText2 = Trim(Str(UBound(fileArray) - LBound(fileArray) + 1)) + " " + My.Resources.Message1010
            eArgs.boxText3 = ""
            eArgs.boxText4 = My.Resources.Message1009
            eArgs.GUIEnabled = False
            eArgs.progressCur = 0
            eArgs.progressMax = UBound(fileArray) - LBound(fileArray) + 1
            UpdateStatus(Me, eArgs)

            For i As Integer = LBound(fileArray) To UBound(fileArray)
                If CheckFreeDiskSpace(imageDir) = False Then Exit For
                fileName = Path.GetFileName(fileArray(i))
                Try
                    zielPath = imageDir + "\" + fileName
                    ' Unlike the device copy, an existing file is never replaced, even if its size
                    ' differs.
                    If Not File.Exists(zielPath) Then FileCopy(fileArray(i), zielPath)
                Catch ex As Exception
                    MsgBox(rpl(My.Resources.Message1011, fileName, ex.Message, "", "", ""), MsgBoxStyle.Exclamation)
                    eArgs.boxText4 = My.Resources.Message1026
                    eArgs.GUIEnabled = True
                    UpdateStatus(Me, eArgs)
                    Exit Sub
                End Try
                counter += 1
                eArgs.progressCur = counter
                UpdateStatus(Me, eArgs)
                Application.DoEvents()
            Next

            MsgBox(rpl(My.Resources.Message1012, counter.ToString, "", "", "", ""), MsgBoxStyle.Information)
            eArgs.boxText4 = My.Resources.Message1013
            eArgs.GUIEnabled = True
            UpdateStatus(Me, eArgs)
        End If
    End Sub

    ''' <summary>
    ''' Returns the device photo folder with a trailing backslash, or "" to abort. If deviceAnalyze
    ''' is 1 and a detected device offers a spoiler image path, that path is saved and returned
    ''' without any dialog.
    ''' </summary>
    Private Function GetGarminImageDirectory() As String
        Dim zielDir As String
        Dim fbd As New FolderBrowserDialog

        If deviceAnalyze = 1 AndAlso device.isAvailable AndAlso device.spoilerEnabled AndAlso device.imagePath <> "" Then
            SaveSetting(registryApp, "Settings", "GarminPath", device.imagePath)
            GetGarminImageDirectory = device.imagePath
            Exit Function
        End If

        fbd.SelectedPath = GetSetting(registryApp, "Settings", "GarminPath", "")
        ' A saved path that no longer exists is only a warning; OK continues towards the folder
        ' dialog.
        If (fbd.SelectedPath <> "" And Not Directory.Exists(fbd.SelectedPath)) Then
            If MsgBox(rpl(My.Resources.Message1014, fbd.SelectedPath, "", "", "", ""), (MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel)) = MsgBoxResult.Cancel Then
                Return ""
            End If
        End If

        ' system.xml marks a device root; when it is present at the saved path the dialog is
        ' skipped.
        If Not File.Exists(fbd.SelectedPath + "\system.xml") Then
            fbd.ShowNewFolderButton = False
            fbd.Description = My.Resources.Message1015 + IIf(fbd.SelectedPath <> "", " " + rpl(My.Resources.Message1016, fbd.SelectedPath, "", "", "", ""), "")
            If fbd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return ""
            SaveSetting(registryApp, "Settings", "GarminPath", fbd.SelectedPath)
        End If
        If Not Directory.Exists(fbd.SelectedPath) Then
            MsgBox(My.Resources.Message1017, MsgBoxStyle.Exclamation)
            Return ""
        End If
        ' A chosen root without system.xml is accepted only after the user confirms.
        If Not File.Exists(fbd.SelectedPath + "\system.xml") Then
            If MsgBox(My.Resources.Message1018, (MsgBoxStyle.Question Or MsgBoxStyle.YesNo)) = MsgBoxResult.No Then
                Return ""
            End If
        End If
        ' GeocachePhotos is created under the root if missing; a failure aborts with "".
        zielDir = fbd.SelectedPath + "\GeocachePhotos\"
        If Directory.Exists(zielDir) = False Then
            Try
                MkDir(zielDir)
            Catch ex As Exception
                MsgBox(rpl(My.Resources.Message1019, zielDir, "", "", "", ""), MsgBoxStyle.Exclamation)
                Return ""
            End Try
        End If
        Return zielDir
    End Function

    ''' <summary>
    ''' Always shows the dialog, preselected with the last choice, and saves the selection before
    ''' checking that it exists. The path is returned without a trailing backslash;
    ''' CopyToOwnImageDirectory adds one.
    ''' </summary>
    Private Function GetGarminOwnImageDirectory() As String
        Dim fbd As New FolderBrowserDialog

        fbd.SelectedPath = GetSetting(registryApp, "Settings", "OwnImagePath", "")
        If (fbd.SelectedPath <> "" And Not Directory.Exists(fbd.SelectedPath)) Then
            If MsgBox(rpl(My.Resources.Message1014, fbd.SelectedPath, "", "", "", ""), (MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel)) = MsgBoxResult.Cancel Then
                Return ""
            End If
        End If

        fbd.ShowNewFolderButton = True
        fbd.Description = My.Resources.Message1031 + IIf(fbd.SelectedPath <> "", " " + rpl(My.Resources.Message1016, fbd.SelectedPath, "", "", "", ""), "")
        If fbd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return ""
        SaveSetting(registryApp, "Settings", "OwnImagePath", fbd.SelectedPath)

        If Not Directory.Exists(fbd.SelectedPath) Then
            MsgBox(My.Resources.Message1017, MsgBoxStyle.Exclamation)
            Return ""
        End If

        Return fbd.SelectedPath
    End Function

    ''' <summary>
    ''' Uses the first two characters of the path as the drive, e.g. "E:\Photos" gives "E:". If
    ''' DriveInfo cannot be built from them, True is returned so copying goes on.
    ''' </summary>
    Private Function CheckFreeDiskSpace(drivepath As Object) As Boolean
        'Prueft, ob Laufwerk <minMB> MB freien Platz hat
        Try
            Dim di As New DriveInfo(Mid(drivepath, 1, 2))
            ' Bytes divided twice by 1024 give MB as a Double. For example, 104857600 bytes is
            ' exactly 100 MB, which is not above a minMB of 100, so the warning is shown and False
            ' is returned.
            If (di.AvailableFreeSpace / 1024 / 1024) > minMB Then Return True
            MsgBox(rpl(My.Resources.Message1032, minMB.ToString, "", "", "", ""), MsgBoxStyle.Exclamation)
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

End Class
