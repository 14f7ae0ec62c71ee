<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers that drive the program as a user would: fresh settings, a loaded main window, and
''' answers to the modal dialogs and message boxes it opens.
''' </summary>
Module UI
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "IxvoNia.Tests")

    ''' <summary>Deletes the program's saved settings and makes an empty work folder.</summary>
    Public Sub FreshSettings()
        Try
            DeleteSetting(registryApp)
        Catch
        End Try
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        SaveSetting(registryApp, "Settings", "OutputPath", Work)
    End Sub

    ''' <summary>Shows the main window as the program does (My.Forms), runs the test, closes it.</summary>
    Public Sub WithMainForm(ByVal test As Action(Of MainForm))
        Dim form As MainForm = My.MyProject.Forms.MainForm
        form.Show()
        Application.DoEvents()
        Try
            test(form)
        Finally
            form.Close()
            form.Dispose()
        End Try
    End Sub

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
End Module
