Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers that drive the program as a user would: fresh settings, a loaded main window, and
''' answers to the modal dialogs and message boxes it opens.
''' </summary>
Module UI
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "IxvoNia.Tests")
    Public ReadOnly SampleData As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/data"))
    Public ReadOnly SampleGpx As String = Path.Combine(SampleData, "sample.gpx")

    ''' <summary>The texts of the message boxes shown, and the button that answers them.</summary>
    Public Messages As New List(Of String)
    Public Reply As DialogResult = DialogResult.OK

    ''' <summary>
    ''' Deletes the program's saved settings, makes an empty work folder and saves the given name and
    ''' value pairs. Under dotnet test the program's own folder is the test host's, so the helpers it
    ''' expects there are put there.
    ''' </summary>
    Public Sub FreshSettings(ParamArray ByVal settings() As String)
        Dim programDir As String = Path.GetDirectoryName(Application.ExecutablePath)
        For Each helper As String In {"GC_GetCookie.exe", "exiftool.exe"}
            If Not File.Exists(Path.Combine(programDir, helper)) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, helper), Path.Combine(programDir, helper))
        Next
        Try
            DeleteSetting(registryApp)
        Catch
        End Try
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        SaveSetting(registryApp, "Settings", "OutputPath", Work)
        For i As Integer = 0 To settings.Length - 1 Step 2
            SaveSetting(registryApp, "Settings", settings(i), settings(i + 1))
        Next
    End Sub

    ''' <summary>Shows the main window as the program does (My.Forms), runs the test, closes it.</summary>
    Public Sub WithMainForm(ByVal test As Action(Of MainForm))
        Messages.Clear()
        Reply = DialogResult.OK
        Dim boxes As New Timer With {.Interval = 100}
        AddHandler boxes.Tick, AddressOf AnswerMessageBoxes
        boxes.Start()
        Dim form As MainForm = My.MyProject.Forms.MainForm
        form.Show()
        Application.DoEvents()
        Try
            test(form)
        Finally
            form.Close()
            form.Dispose()
            boxes.Stop()
        End Try
    End Sub

    ''' <summary>Records each open message box and clicks its button named by Reply, else its last.</summary>
    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                Messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                Dim buttons() As Button = box.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                Dim answer As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = Reply.ToString())
                If answer Is Nothing Then answer = buttons.Last(Function(b) b IsNot Nothing)
                answer.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Clicks Button1 and waits, pumping messages, until the processing thread ends.</summary>
    Public Sub RunProcessing(ByVal form As MainForm)
        form.Button1.PerformClick()
        WaitForProcessing(form)
    End Sub

    Public Sub WaitForProcessing(ByVal form As MainForm)
        Dim worker As Threading.Thread = GetType(MainForm).GetField("thread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        Dim until As Date = Now.AddSeconds(120)
        Do While worker.IsAlive AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.False(worker.IsAlive, "processing did not end")
        Application.DoEvents()
    End Sub

    ''' <summary>The names of the JPG files in the sample's output folder.</summary>
    Public Function OutputFiles() As String()
        Return Directory.GetFiles(Path.Combine(Work, "sample"), "*.jpg").Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>Once a visible form that matches shows up, answers it with the given action.</summary>
    Public Sub Answer(ByVal matches As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso matches(f) Then
                                           timer.Stop()
                                           act(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        Answer(Function(f) TypeOf f Is T, Sub(f) act(f))
    End Sub

    ''' <summary>Answers the next file or folder dialog: lets the test fill it in, then accepts it.</summary>
    Public Sub AnswerDialog(Optional ByVal fillIn As Action(Of CommonDialog) = Nothing)
        Answer(Function(f) f.GetType().Name = "DialogForm",
               Sub(f)
                   If fillIn IsNot Nothing Then fillIn(f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub)
    End Sub

    ''' <summary>Puts the Garmin stand-in at /garmin (the drive is "/"), or takes it away.</summary>
    Public Sub Device(ByVal present As Boolean)
        If Directory.Exists("/garmin") Then Directory.Delete("/garmin", True)
        If present Then
            For Each folder As String In {"GeocachePhotos", "GGZ", "GPX"}
                Directory.CreateDirectory("/garmin/" & folder)
            Next
            For Each xml As String In Directory.GetFiles(Path.Combine(SampleData, "../device"))
                File.Copy(xml, "/garmin/" & Path.GetFileName(xml))
            Next
        End If
    End Sub

    ''' <summary>Pumps messages until the condition holds or the seconds are over.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function
End Module
