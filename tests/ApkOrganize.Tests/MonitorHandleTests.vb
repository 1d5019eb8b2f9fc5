Imports Ionic.Zip
Imports Microsoft.VisualBasic.ApplicationServices

Public Class MonitorHandleTests
    ''' <summary>A later launch with these arguments, as the single-instance application hands it on.</summary>
    Private Shared Sub NextLaunch(arg As String)
        Dim app = ApkOrganize.My.MyProject.Application
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        app.GetType().GetMethod("MyApp_StartupNextInstance", flags).Invoke(app, {app, New StartupNextInstanceEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({arg}), False)})
    End Sub

    <Fact>
    Public Sub MonitorRenamesADroppedApkAndExtractsOneFromAZip()
        OnUi(Sub()
                 StartProgram()
                 Dim folder = NewFolder("monitor"), source = NewFolder("monitor-source")
                 Settings.MonitoringDirectory = folder
                 Settings.MonitorPattern = "<Label> <Version>"
                 Settings.AutoExtract = True
                 Settings.Monitoring = True
                 AppForms.MonitorForm.Close()
                 AppForms.MonitorForm.Opacity = 0
                 AppForms.MonitorForm.Show()
                 Try
                     File.Copy(TestApk.Make(source, "dropped.apk", "org.example.notes", "Notes", "1.2", "12"), Path.Combine(folder, "dropped.apk"))
                     Assert.True(Pump(Function() File.Exists(Path.Combine(folder, "Notes 1.2.apk")), 30))
                     Using zip As New ZipFile()
                         zip.AddFile(TestApk.Make(source, "inside.apk", "org.example.clock", "Clock", "3.0", "30"), "")
                         zip.Save(Path.Combine(source, "bundle.zip"))
                     End Using
                     File.Copy(Path.Combine(source, "bundle.zip"), Path.Combine(folder, "bundle.zip"))
                     Assert.True(Pump(Function() File.Exists(Path.Combine(folder, "Clock 3.0.apk")), 30))
                     Assert.Contains("[dropped] renamed to [Notes 1.2]", AppForms.MonitorForm.logsText.Text)
                     Assert.Contains("[inside.apk] Extracted", AppForms.MonitorForm.logsText.Text)
                 Finally
                     Settings.Monitoring = False
                     AppForms.MonitorForm.Close()
                 End Try
             End Sub)
    End Sub
    <Fact>
    Public Sub HandleFormShowsTheApkAndWhetherItIsInstalled()
        OnUi(Sub()
                 StartProgram()
                 Settings.AutoConnect = False
                 If Not AppForms.MainForm.Visible Then AppForms.MainForm.Show()
                 DeviceWindowsTests.Phones({"handlephone"})
                 Dim apk = TestApk.Make(NewFolder("handle"), "Notes.apk", "org.example.handle", "Handle Notes", "2.5", "25", "android.permission.INTERNET")
                 For Each installed In {False, True}
                     If installed Then Assert.Equal("Success", DeviceClass.InstallAPK(apk, "handlephone", False, False))
                     Dim form = AppForms.HandleForm
                     form.Tag = apk
                     form.Show()
                     Assert.True(Pump(Function() form.StatusLBL.Text <> form.checkingVersion.Text, 30))
                     Assert.Equal({"Handle Notes", "2.5", "org.example.handle", If(installed, "2.5", form.NotInstalled.Text)}, {form.NameLBL.Text, form.VersionLBL.Text, form.PackageLBL.Text, form.StatusLBL.Text})
                     Assert.Contains("android.permission.INTERNET", form.PremissionsBox.Text)
                     form.Close()
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub LaterLaunchWithInstallAddsARowToTheOpenInstallFormOrQueuesAndOpensIt()
        OnUi(Sub()
                 StartProgram()
                 Dim apk = TestApk.Make(NewFolder("handoff"), "Notes.apk", "org.example.handoff", "Notes", "1.0", "1")
                 If Not AppForms.MainForm.Visible Then AppForms.MainForm.Show()
                 AppForms.MainForm.InstallBTN.PerformClick()
                 Dim grid = AppForms.InstallForm.DataGridView1, rows = grid.Rows.Count
                 NextLaunch(apk & "|install")
                 Assert.Equal(rows + 1, grid.Rows.Count)
                 Assert.Equal({apk, "Notes"}, {grid.Item(1, rows).ToolTipText, grid.Item(1, rows).Value})
                 AppForms.InstallForm.Close()
                 ' With monitoring on, closing the main window leaves only the tray monitor open.
                 Settings.Monitoring = True
                 AppForms.MainForm.Close()
                 Try
                     NextLaunch(apk & "|install")
                     Assert.Equal("InstallForm", AppForms.MonitorForm.DataGridView1.Rows(0).Cells(0).Value)
                     Assert.True(Pump(Function() AppForms.InstallForm.Visible, 10))
                     Assert.Equal("", AppForms.MonitorForm.TargetForm)
                 Finally
                     Settings.Monitoring = False
                     AppForms.InstallForm.Close()
                     AppForms.MonitorForm.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub MessageFormAnswerReachesTheCaller()
        OnUi(Sub()
                 For Each answer In {"Yes", "No"}
                     Dim message = AppForms.MessageForm
                     message.Tag = "1,Install"
                     message.Show()
                     If answer = "Yes" Then message.YesBTN.PerformClick() Else message.NoBTN.PerformClick()
                     Assert.Equal(answer, AppForms.InstallForm.DataGridView1.Tag)
                 Next
             End Sub)
    End Sub
End Class
