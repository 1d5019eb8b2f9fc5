Public Class BackupFormTests
    ''' <summary>
    ''' PHONE_HOME must be set before this class is first used, because Path.Combine throws on a
    ''' null part while this shared field is built.
    ''' </summary>
    Private Shared ReadOnly Phone As String = Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "bkphone1")

    ''' <summary>A stand-in phone with su (or none) and BackupForm opened on a backup folder, as MainForm's Backup button does.</summary>
    Private Shared Function Open(backups As String, ParamArray phones As String()()) As BackupForm
        StartProgram()
        DeviceWindowsTests.Phones(phones)
        If phones.Any() Then Directory.CreateDirectory(Path.Combine(Phone, "fs", "system", "xbin")) : File.WriteAllText(Path.Combine(Phone, "fs", "system", "xbin", "su"), "")
        Settings.ShowFinishMode = 0 : Settings.AutoConnect = False : Settings.ADBROOT = False : Settings.BackupDirectory = backups
        Settings.SkipLib = False : Settings.SkipCache = False : Settings.onlySharedPreference = False
        ' Deleting Backup.temp keeps the form from offering to resume an old job when it shows;
        ' LoadOffersToResumeTheJobInBackupTemp writes that file again after Open.
        File.Delete(ProgramData & "/Backup.temp")
        Dim f = AppForms.BackupForm
        f.Show()
        Return f
    End Function

    Private Shared Function Adb(args As String) As String
        Dim psi As New System.Diagnostics.ProcessStartInfo("/C/Windows/System32/adb.exe", args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = System.Diagnostics.Process.Start(psi)
            ' Stdout is read to its end before WaitForExit, so a full pipe cannot stall the child;
            ' stderr is not redirected.
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function

    ''' <summary>Runs the click, answers the dialogs it opens (SelectBackupRestoreForm: App+Data for all; MessageForm: Yes, or closed; a folder dialog: the folder given) and gives back the messages shown.</summary>
    Private Shared Function Answer(click As Action, Optional folder As String = Nothing) As String
        Dim shown As String = ""
        ' A Windows Forms timer ticks on the UI thread, so it only runs while click is waiting in
        ' a message loop, and on each tick it answers whatever dialog is visible.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim s = Application.OpenForms.OfType(Of SelectBackupRestoreForm).FirstOrDefault(Function(x) x.Visible)
                               If s IsNot Nothing Then s.doForAllCheck.Checked = True : s.appDataBTN.PerformClick()
                               Dim m = Application.OpenForms.OfType(Of MessageForm).FirstOrDefault(Function(x) x.Visible)
                               ' Texts are appended without a separator, so callers match them
                               ' with Contains; Yes is taken when it is offered, otherwise the
                               ' message is just closed.
                               If m IsNot Nothing Then shown &= m.MessageBody.Text : If m.YesBTN.Visible Then m.YesBTN.PerformClick() Else m.Close()
                               AnswerFolderDialog(folder)
                           End Sub
        t.Start()
        Try
            click()
        Finally
            ' Stopping in Finally keeps the timer from answering later dialogs even when click
            ' throws or an assertion fails.
            t.Stop()
        End Try
        Return shown
    End Function

    ''' <summary>BackupForm on a rooted phone holding two apps with data.</summary>
    Private Shared Function PhoneWithTwoApps(backups As String) As BackupForm
        Dim f = Open(backups, {"bkphone1", "root=yes"})
        Dim dir = NewFolder("backup-apks")
        For Each app In {"org.example.notes", "org.example.clock"}
            ' Substring(12) drops the 12 characters of "org.example.", giving the labels notes and
            ' clock; each install must report Success before data is planted.
            Assert.Contains("Success", Adb("install " & TestApk.Make(dir, app & ".apk", app, app.Substring(12), "1.0", "1")))
            Directory.CreateDirectory(Path.Combine(Phone, "fs", "data", "data", app, "shared_prefs"))
            ' Prefs text that names its own app lets the restore test see that the right data came
            ' back.
            File.WriteAllText(Path.Combine(Phone, "fs", "data", "data", app, "shared_prefs", "p.xml"), "<map>" & app & "</map>")
        Next
        Return f
    End Function

    ''' <summary>The two apps listed From Device and backed up (App+Data chosen in SelectBackupRestoreForm).</summary>
    Private Shared Function BackUpTwoApps(backups As String) As BackupForm
        Dim f = PhoneWithTwoApps(backups)
        f.GetPackagesToolStripMenuItem.PerformClick()
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        f.DataGridView1.SelectAll()
        Answer(Sub()
                   f.backupBTN.PerformClick()
                   ' The assertion fails unless Pump reports the Backup worker finished within the
                   ' limit of 180; meanwhile Answer picks App+Data for all.
                   Assert.True(Pump(Function() Not f.Backup.IsBusy, 180))
               End Sub)
        Return f
    End Function

    <Fact>
    Public Sub BackupOfTwoAppsWritesApkTarAndLib()
        OnUi(Sub()
                 Dim backups = NewFolder("backups")
                 Dim f = BackUpTwoApps(backups)
                 Try
                     For Each app In {"org.example.notes", "org.example.clock"}
                         For Each name In {app & ".apk", app & ".tar", "APKOrganize.lib"}
                             Assert.True(File.Exists(Path.Combine(backups, app, name)), app & "/" & name)
                         Next
                     Next
                     Assert.Contains("Success Backups : 2", f.Label1.Text)
                     ' A completed backup leaves no Backup.temp behind.
                     Assert.False(File.Exists(ProgramData & "/Backup.temp"))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadListsBackupFoldersHoldingALib()
        OnUi(Sub()
                 Dim backups = NewFolder("backups-list")
                 Directory.CreateDirectory(Path.Combine(backups, "org.example.notes"))
                 ' The lib holds the label on its first line and an unpadded date and time on the
                 ' second; the folder without a lib is not listed, hence one row.
                 File.WriteAllText(Path.Combine(backups, "org.example.notes", "APKOrganize.lib"), "Notes" & vbLf & "2024/3/7 | 9:5:1" & vbLf)
                 File.WriteAllText(Path.Combine(backups, "org.example.notes", "org.example.notes.apk"), "")
                 Directory.CreateDirectory(Path.Combine(backups, "no.lib.here"))
                 File.WriteAllText(ProgramData & "/Languages/BkTest.xml", "<root><BackupForm><FormTitle>Pakkaus</FormTitle></BackupForm></root>")
                 ' The language is switched only around Open, so the title comes from BkTest.xml
                 ' while the form loads, and English is back before any assertion.
                 Settings.Language = "BkTest"
                 Dim f = Open(backups)
                 Settings.Language = "English"
                 Try
                     Assert.Equal("Pakkaus", f.Text)
                     Assert.Equal(1, f.DataGridView1.Rows.Count)
                     Dim row = f.DataGridView1.Rows(0)
                     ' The folder holds the apk but no tar, read as True and False; DateSort pads
                     ' each part to two digits, so 2024/3/7 | 9:5:1 becomes 20240307090501.
                     Assert.Equal({"org.example.notes", "Notes", "2024/3/7 | 9:5:1", "True", "False", "20240307090501"},
                                  {row.Cells(0).ToolTipText, row.Cells(0).Value, row.Cells(1).Value, row.Cells(3).Value, row.Cells(4).Value, row.Cells("DateSort").Value})
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub RestoreAfterUninstallBringsBackApkAndData()
        OnUi(Sub()
                 Dim backups = NewFolder("backups-restore")
                 Dim f = BackUpTwoApps(backups)
                 Try
                     ' Uninstalling notes first means the restore must reinstall it; only its row
                     ' is selected among the backups listed From Directory.
                     Assert.Contains("Success", Adb("uninstall org.example.notes"))
                     f.FromDirectoryToolStripMenuItem.PerformClick()
                     For Each row As DataGridViewRow In f.DataGridView1.Rows
                         row.Selected = row.Cells(0).ToolTipText = "org.example.notes"
                     Next
                     Answer(Sub()
                                f.restoreBTN.PerformClick()
                                Assert.True(Pump(Function() Not f.Restore.IsBusy, 180))
                            End Sub)
                     Assert.True(File.Exists(Path.Combine(Phone, "fs", "data", "app", "org.example.notes-1", "base.apk")))
                     Assert.Equal("<map>org.example.notes</map>", File.ReadAllText(Path.Combine(Phone, "fs", "data", "data", "org.example.notes", "shared_prefs", "p.xml")))
                     Assert.Contains("Success Restores : 1", f.Label1.Text)
                     ' The restored prefs file must belong to the new install: the userId that
                     ' packages.xml now holds must match the owner:group that attrs last recorded
                     ' for it, and Last skips records of that file's earlier writes.
                     Dim uid = Text.RegularExpressions.Regex.Match(File.ReadAllText(Path.Combine(Phone, "fs", "data", "system", "packages.xml")), "name=""org.example.notes""[^>]*userId=""(\d+)""").Groups(1).Value
                     Assert.Equal(uid & ":" & uid, File.ReadAllLines(Path.Combine(Phone, "attrs")).Last(Function(l) l.EndsWith("org.example.notes/shared_prefs/p.xml")).Split(vbTab(0))(0))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub AppOnlyRestoreEndsSuccessAndIsCounted()
        OnUi(Sub()
                 Dim backups = NewFolder("backups-apponly")
                 For Each app In {"org.example.notes", "org.example.clock"}
                     ' These backups have an apk and a lib but no tar, so there is only the app to
                     ' restore.
                     TestApk.Make(Directory.CreateDirectory(Path.Combine(backups, app)).FullName, app & ".apk", app, app.Substring(12), "1.0", "1")
                     File.WriteAllText(Path.Combine(backups, app, "APKOrganize.lib"), app & vbLf & "2025/2/3 | 10:10:10" & vbLf)
                 Next
                 Dim f = Open(backups, {"bkphone1", "root=yes"})
                 Try
                     f.DataGridView1.SelectAll()
                     Answer(Sub()
                                f.restoreBTN.PerformClick()
                                Assert.True(Pump(Function() Not f.Restore.IsBusy, 180))
                            End Sub)
                     Assert.Equal({"Success", "Success"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                     ' The regex allows any whitespace between the counts, so line breaks in the
                     ' label do not matter.
                     Assert.Matches("Success Restores : 2\s+Failure Restores :\s+0", f.Label1.Text)
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub ExportApkOfTwoAppsLeavesAFileNamedAfterEach()
        OnUi(Sub()
                 Dim f = PhoneWithTwoApps(NewFolder("backups-export"))
                 Dim exported = NewFolder("exported")
                 Try
                     f.GetPackagesToolStripMenuItem.PerformClick()
                     f.DataGridView1.SelectAll()
                     Answer(Sub()
                                f.ExportAPKToolStripMenuItem.PerformClick()
                                Assert.True(Pump(Function() Not f.FIleCreationBG.IsBusy, 180))
                            End Sub, exported)
                     ' The folder dialog is answered with exported; the names are sorted because
                     ' GetFiles returns files in no fixed order.
                     Assert.Equal({"org.example.clock.apk", "org.example.notes.apk"}, Directory.GetFiles(exported).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadAndFromDirectoryListBackupsNewestFirstByPaddedDateSort()
        OnUi(Sub()
                 Dim backups = NewFolder("backups-dates")
                 ' Plain text order would put 2025/2/3 above 2025/11/20, because 2 sorts after 1;
                 ' padded, 20250203 sorts below 20251120.
                 For Each b In {"notes 2025/2/3", "clock 2026/1/5", "timer 2025/11/20"}
                     Dim app = b.Split(" "c)
                     Directory.CreateDirectory(Path.Combine(backups, app(0)))
                     File.WriteAllText(Path.Combine(backups, app(0), "APKOrganize.lib"), app(0) & vbLf & app(1) & " | 9:5:1" & vbLf)
                 Next
                 Dim f = Open(backups)
                 Dim listed = Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).ToolTipText).ToArray()
                 Try
                     ' Load and From Directory must both list newest first: clock 2026, timer
                     ' 2025/11, notes 2025/2.
                     Assert.Equal({"clock", "timer", "notes"}, listed())
                     f.FromDirectoryToolStripMenuItem.PerformClick()
                     Assert.Equal({"clock", "timer", "notes"}, listed())
                     f.ExistToolStripMenuItem.PerformClick()
                     Assert.Equal({"20260105090501", "20251120090501", "20250203090501"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DateSort").Value)))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub FromDeviceLabelListsInstalledAppsThroughTheHelperApp()
        OnUi(Sub()
                 Dim f = PhoneWithTwoApps(NewFolder("backups-label"))
                 Try
                     f.FromDeviceLabelToolStripMenuItem.PerformClick()
                     Assert.Equal({"org.example.clock|clock", "org.example.notes|notes"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).ToolTipText & "|" & r.Cells(0).Value))
                     ' The helper app's install folder must be gone from the phone once listing
                     ' ends.
                     Assert.False(Directory.Exists(Path.Combine(Phone, "fs", "data", "app", "com.ixleria.apkorganize-1")))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadOffersToResumeTheJobInBackupTemp()
        OnUi(Sub()
                 Dim f = Open(NewFolder("backups-resume"))
                 f.Close()
                 ' Backup.temp is written after Open deleted it; its package,label line becomes
                 ' the first row once Answer accepts the resume offer.
                 File.WriteAllText(ProgramData & "/Backup.temp", "org.example.gone,Gone App" & vbLf)
                 f = AppForms.BackupForm
                 Try
                     Assert.Contains("discontinued project", Answer(Sub() f.Show()))
                     Assert.Equal({"org.example.gone", "Gone App"}, {f.DataGridView1.Rows(0).Cells(0).ToolTipText, f.DataGridView1.Rows(0).Cells(0).Value})
                     Assert.False(File.Exists(ProgramData & "/Backup.temp"))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Theory>
    <InlineData(False, "Device not found")>
    <InlineData(True, "Root access failed")>
    Public Sub BackupWithoutDeviceOrRootSaysSoAndWritesNothing(phonePresent As Boolean, message As String)
        OnUi(Sub()
                 Dim backups = NewFolder("backups-nodevice")
                 Directory.CreateDirectory(Path.Combine(backups, "org.example.notes"))
                 File.WriteAllText(Path.Combine(backups, "org.example.notes", "APKOrganize.lib"), "Notes" & vbLf)
                 ' With False there is no phone at all; with True the phone is present, but the su
                 ' that Open planted is deleted, so root fails.
                 Dim f = If(phonePresent, Open(backups, {"bkphone1"}), Open(backups))
                 If phonePresent Then File.Delete(Path.Combine(Phone, "fs", "system", "xbin", "su"))
                 Try
                     f.DataGridView1.SelectAll()
                     Assert.Contains(message, Answer(Sub()
                                                         f.backupBTN.PerformClick()
                                                         ' Pump's result is not asserted; the message
                                                         ' collected by Answer is what gets checked.
                                                         Pump(Function() Not f.Backup.IsBusy)
                                                     End Sub))
                     Assert.Equal({"APKOrganize.lib"}, Directory.GetFiles(Path.Combine(backups, "org.example.notes")).Select(Function(x) Path.GetFileName(x)))
                     Assert.False(File.Exists(ProgramData & "/Backup.temp"))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub
End Class
