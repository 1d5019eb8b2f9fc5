Public Class InstallFormTests
    ''' <summary>One stand-in phone, finish notices off, no resume files; InstallForm opened as MainForm's button does.</summary>
    Private Shared Function Open(ParamArray apks As String()) As InstallForm
        StartProgram()
        DeviceWindowsTests.Phones({"installphone"})
        Settings.ShowFinishMode = 0 : Settings.AutoConnect = False : Settings.SecurityCheck = False : Settings.AutoLoadInfo = False
        File.Delete(ProgramData & "/Install.temp") : File.Delete(ProgramData & "/UnInstall.temp")
        Dim f = AppForms.InstallForm
        f.Show()
        For Each apk In apks
            f.DataGridView1.Rows.Add()
            f.DataGridView1.Item(1, f.DataGridView1.Rows.Count - 1).ToolTipText = apk
            f.DataGridView1.Item(1, f.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(apk)
        Next
        f.DataGridView1.SelectAll()
        Return f
    End Function

    Private Shared Function Installed(package As String) As Boolean
        Return Directory.Exists(Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "installphone", "fs", "data", "app", package & "-1"))
    End Function

    ''' <summary>Clicks Install | Uninstall and waits for the worker; gives back the status column.</summary>
    Private Shared Function Run(f As InstallForm) As String()
        f.InstallBTN.PerformClick()
        Assert.True(Pump(Function() Not f.Installer.IsBusy AndAlso Not f.Uninstaller.IsBusy, 120))
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(6).Value)).ToArray()
    End Function

    <Fact>
    Public Sub InstallsTwoApksToThePhone()
        OnUi(Sub()
                 Dim dir = NewFolder("install")
                 Dim f = Open(TestApk.Make(dir, "Notes.apk", "org.example.notes", "Notes", "1.0", "1"), TestApk.Make(dir, "Clock.apk", "org.example.clock", "Clock", "2.0", "2"))
                 Try
                     Assert.Equal({"Success", "Success"}, Run(f))
                     Assert.True(Installed("org.example.notes") AndAlso Installed("org.example.clock"))
                     Assert.False(File.Exists(ProgramData & "/Install.temp"))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub SecurityCheckAsksAndDecliningLeavesTheApkUninstalled()
        OnUi(Sub()
                 Dim f = Open(TestApk.Make(NewFolder("security"), "Cam.apk", "org.example.cam", "Cam", "1.0", "1", "android.permission.CAMERA"))
                 Settings.SecurityCheck = True : Settings.ConfirmPer = "android.permission.READ_SMS,android.permission.CAMERA" : Settings.WhiteList = Nothing
                 Dim asked As String = Nothing
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        Dim c = Application.OpenForms.OfType(Of InstallConfirmForm).FirstOrDefault()
                                        If c IsNot Nothing AndAlso c.Visible Then
                                            asked = c.PackageLBL.Text & "|" & c.Permissions.Text.Trim()
                                            c.CancelBTN.PerformClick()
                                        End If
                                    End Sub
                 t.Start()
                 Try
                     Assert.Equal({"Not Confirmed"}, Run(f))
                     Assert.Equal("org.example.cam|android.permission.CAMERA", asked)
                     Assert.False(Installed("org.example.cam"))
                 Finally
                     t.Stop() : Settings.SecurityCheck = False : f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub NonApkFileGivesItsFailureText()
        OnUi(Sub()
                 Dim notApk = Path.Combine(NewFolder("notapk"), "Readme.apk")
                 File.WriteAllText(notApk, "plain text")
                 Dim f = Open(notApk)
                 Try
                     Dim status = Run(f)(0)
                     Assert.False(String.IsNullOrEmpty(status) OrElse status = "Success", status)
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub UninstallModeListsByLabelAndByPackageAndUninstallsTheSelected()
        OnUi(Sub()
                 Dim dir = NewFolder("uninstall")
                 Dim f = Open(TestApk.Make(dir, "Notes.apk", "org.example.notes", "Notes", "1.0", "1"), TestApk.Make(dir, "Clock.apk", "org.example.clock", "Clock", "2.0", "2"))
                 Try
                     Run(f)
                     Dim rows = Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "/" & r.Cells(1).ToolTipText).ToArray()
                     f.PackageNameToolStripMenuItem.PerformClick()
                     Assert.Equal({"org.example.clock/org.example.clock", "org.example.notes/org.example.notes"}, rows().OrderBy(Function(s) s).ToArray())
                     f.WithLabelNameToolStripMenuItem.PerformClick()
                     Assert.Equal({"Clock/org.example.clock", "Notes/org.example.notes"}, rows())
                     f.DataGridView1.ClearSelection()
                     f.DataGridView1.Rows(1).Selected = True
                     Assert.Equal({"", "Uninstalled"}, Run(f).Select(Function(s) If(s, "")).ToArray())
                     Assert.False(Installed("org.example.notes"))
                     Assert.True(Installed("org.example.clock"))
                     Assert.False(Installed("com.ixleria.apkorganize"))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadInfoFillsPackageLabelVersionAndSize()
        OnUi(Sub()
                 Dim f = Open(TestApk.Make(NewFolder("info"), "Notes.apk", "org.example.notes", "Notes", "1.0", "1"))
                 Try
                     f.LoadInfoToolStripMenuItem.PerformClick()
                     Assert.True(Pump(Function() f.GetInfoList.Items.Count = 0 AndAlso Not f.InfoLoader.IsBusy, 60))
                     Assert.Equal({"org.example.notes", "Notes", "1.0"}, {f.DataGridView1.Item(2, 0).Value, f.DataGridView1.Item(3, 0).Value, f.DataGridView1.Item(4, 0).Value})
                     Assert.EndsWith(" B", CStr(f.DataGridView1.Item(5, 0).Value))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub
End Class
