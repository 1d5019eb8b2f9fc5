''' <summary>
''' The jobs that reach the update / message server and the store pages, served by the stand-in of
''' stubs/server (started by stubs/env.sh; it serves a copy of stubs/server/www from its run folder).
''' </summary>
Public Class UpdateServerTests
    Private Shared ReadOnly Run As String = If(Environment.GetEnvironmentVariable("STUB_SERVER_RUN"), "/tmp/apkorganize-server")

    ''' <summary>
    ''' Runs the body once the program has started and its own online check is done, closing every
    ''' dialog as it opens; returns the body's dialogs as "Name|Tag|has a picture|message text".
    ''' </summary>
    Private Shared Function Dialogs(body As Action) As List(Of String)
        Dim seen As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' At most one modal form is recorded and closed per tick; Exit
                                   ' For stops the loop before the changed OpenForms is enumerated
                                   ' again.
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal Then
                                           ' Message text is read only from a MessageForm; other
                                           ' dialogs record an empty last field.
                                           Dim text = If(TypeOf f Is ApkOrganize.MessageForm, CType(f, ApkOrganize.MessageForm).MessageBody.Text, "")
                                           ' The Boolean concatenates as True or False, telling
                                           ' whether any PictureBox on the form holds an image.
                                           seen.Add(f.Name & "|" & CStr(f.Tag) & "|" & f.Controls.OfType(Of PictureBox).Any(Function(p) p.Image IsNot Nothing) & "|" & text)
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            StartProgram()
            ' Waits for the start-up check, then clears what it produced, so only the body's
            ' dialogs are returned.
            Pump(Function() Not AppForms.StartForm.BackgroundWorker1.IsBusy)
            seen.Clear()
            body()
        End Using
        Return seen
    End Function

    ''' <summary>
    ''' arg is passed to start.sh: stop halts the server, and an empty arg starts it again.
    ''' </summary>
    Private Shared Sub Server(Optional arg As String = "")
        Dim root = Path.GetDirectoryName(GetType(UpdateServerTests).Assembly.Location)
        ' Finds the folder holding stubs/server/start.sh the same way TestApk finds its script,
        ' and runs the script from there.
        Do Until File.Exists(Path.Combine(root, "stubs/server/start.sh"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Using p = Process.Start(New ProcessStartInfo("bash", "stubs/server/start.sh " & arg) With {.WorkingDirectory = root, .UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub StartCheckShowsServedMessageThenUpdateAndKeepsDayMessage()
        ' The served version is made newer than the one running (under the test runner, its own).
        Dim running = ApkOrganize.My.MyProject.Application.Info.Version
        ' One minor version above the running one, so running 2.3 gives 2.4.0.
        Dim newer = $"{running.Major}.{running.Minor + 1}.0"
        Dim served = Path.Combine(Run, "www/Update.xml")
        Dim original = File.ReadAllText(served)
        ' Only a Title of 1.1.0 in the served file is replaced; the Finally block writes the
        ' original back for the other tests.
        File.WriteAllText(served, original.Replace("<Title>1.1.0</Title>", $"<Title>{newer}</Title>"))
        Try
            OnUi(Sub()
                     Dim seen = Dialogs(Sub()
                                            ' Settings are emptied before the check runs again;
                                            ' afterwards they hold the shown message and a tip, as
                                            ' asserted below.
                                            Settings.LastMessage = "" : Settings.DontUpdate = "" : Settings.DayMessage = ""
                                            AppForms.StartForm.BackgroundWorker1.RunWorkerAsync()
                                            Pump(Function() Not AppForms.StartForm.BackgroundWorker1.IsBusy)
                                        End Sub)
                     ' The developer message, tagged with its text and carrying a picture, comes
                     ' before the update window, which is tagged with the served version.
                     Assert.Equal({"DevMessageForm|Welcome message 1|True|", $"UpdateForm|{newer}|False|"}, seen)
                     Assert.Equal("Welcome message 1", Settings.LastMessage)
                     Assert.StartsWith("Tip of the day", Settings.DayMessage)
                 End Sub)
        Finally
            File.WriteAllText(served, original)
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdateReportsUpToDateForAnOlderServedVersion()
        Dim served = Path.Combine(Run, "www/Update.xml")
        Dim newer = File.ReadAllText(served)
        ' 0.9.0 is older than the running version, so the check should answer that it is up to
        ' date.
        File.WriteAllText(served, newer.Replace("<Title>1.1.0</Title>", "<Title>0.9.0</Title>"))
        Try
            OnUi(Sub() Assert.Equal({"MessageForm|0,Main|False|APK Organize is up to date"},
                                    Dialogs(Sub() AppForms.MainForm.CheckForUpdateToolStripMenuItem.PerformClick())))
        Finally
            File.WriteAllText(served, newer)
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdateReportsFailureWithTheServerStopped()
        ' With the server stopped, the check can only fail; Finally starts the server again so
        ' later tests can reach it.
        Server("stop")
        Try
            OnUi(Sub() Assert.Equal({"MessageForm|0,Main|False|Update failed"},
                                    Dialogs(Sub() AppForms.MainForm.CheckForUpdateToolStripMenuItem.PerformClick())))
        Finally
            Server()
        End Try
    End Sub

    <Fact>
    Public Sub CategorySearchFindsListedPackageOnly()
        ' A listed package yields its category path, and an unlisted one yields the bare separator
        ' |.
        Assert.Equal("Applications\Tools", ApkOrganize.CategoryClass.Search("com.example.tools"))
        Assert.Equal("|", ApkOrganize.CategoryClass.Search("com.example.unlisted"))
    End Sub
End Class
