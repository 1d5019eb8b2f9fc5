Imports Ionic.Zip
Imports Microsoft.VisualBasic.ApplicationServices

Public Class MonitorHandleTests
    ''' <summary>A later launch with these arguments, as the single-instance application hands it on.</summary>
    Private Shared Sub NextLaunch(arg As String)
        ' The single-instance framework normally makes these calls itself. OnCreateMainForm runs
        ' first so a main form exists. The next-instance handler then gets the argument as a
        ' one-string collection, with bringToForeground False.
        Dim app = ApkOrganize.My.MyProject.Application
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        app.GetType().GetMethod("MyApp_StartupNextInstance", flags).Invoke(app, {app, New StartupNextInstanceEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({arg}), False)})
    End Sub

    ''' <summary>A RAR 4 archive holding one file stored (as "rar a -m0" writes it): no rar tool is free to install here.</summary>
    Private Shared Sub MakeRar(rar As String, file As String)
        ' ASCII encoding turns each non-ASCII character of the file name into "?".
        Dim data = IO.File.ReadAllBytes(file), name = Text.Encoding.ASCII.GetBytes(Path.GetFileName(file))
        ' Computes a fresh CRC32 over a whole byte array on each call.
        Dim crc = Function(b As Byte()) New Ionic.Crc.CRC32().GetCrc32(New MemoryStream(b))
        ' The file header is built in memory first because its checksum is written before it and
        ' covers the finished bytes. Disposing the writer closes the MemoryStream, but ToArray
        ' still works on a closed MemoryStream.
        Dim head As New MemoryStream()
        Using h As New BinaryWriter(head)
            ' The name length enters the header twice, and data.Length is written twice as 32-bit
            ' integers. For example, packed.apk's 10 name bytes make the first length value 42.
            h.Write(CByte(&H74)) : h.Write(CUShort(&H8000)) : h.Write(CUShort(32 + name.Length)) : h.Write(data.Length) : h.Write(data.Length)
            h.Write(CByte(2)) : h.Write(crc(data)) : h.Write(&H210000) : h.Write(CByte(20)) : h.Write(CByte(&H30)) : h.Write(CUShort(name.Length)) : h.Write(&H20) : h.Write(name)
        End Using
        ' The file is laid out as fixed leading bytes, then two blocks each led by its checksum,
        ' then the file's bytes, then fixed closing bytes.
        Using w As New BinaryWriter(IO.File.Create(rar))
            w.Write(New Byte() {&H52, &H61, &H72, &H21, &H1A, 7, 0})
            For Each block In {New Byte() {&H73, 0, 0, 13, 0, 0, 0, 0, 0, 0, 0}, head.ToArray()}
                ' Only the low 16 bits of each block's CRC32 are kept, written little-endian just
                ' before the block.
                w.Write(CUShort(crc(block) And &HFFFF)) : w.Write(block)
            Next
            ' The file's bytes follow its header unchanged, since the entry is stored rather than
            ' compressed.
            w.Write(data)
            w.Write(New Byte() {&HC4, &H3D, &H7B, 0, &H40, 7, 0})
        End Using
    End Sub

    <Fact>
    Public Sub MonitorRenamesADroppedApkAndExtractsFromAZipAndARar()
        OnUi(Sub()
                 StartProgram()
                 ' APKs are built in source and copied in whole, so the monitored folder only sees
                 ' finished files.
                 Dim folder = NewFolder("monitor"), source = NewFolder("monitor-source")
                 Settings.MonitoringDirectory = folder
                 ' With this pattern, label Notes and version 1.2 give "Notes 1.2.apk", the name
                 ' the first pump waits for.
                 Settings.MonitorPattern = "<Label> <Version>"
                 Settings.AutoExtract = True
                 Settings.Monitoring = True
                 ' The monitor window is closed and shown again only after the settings above are
                 ' set. Opacity 0 keeps it unseen while Visible stays true.
                 AppForms.MonitorForm.Close()
                 AppForms.MonitorForm.Opacity = 0
                 AppForms.MonitorForm.Show()
                 Try
                     File.Copy(TestApk.Make(source, "dropped.apk", "org.example.notes", "Notes", "1.2", "12"), Path.Combine(folder, "dropped.apk"))
                     Assert.True(Pump(Function() File.Exists(Path.Combine(folder, "Notes 1.2.apk")), 30))
                     Using zip As New ZipFile()
                         ' An empty directory name puts the apk at the root of the zip.
                         zip.AddFile(TestApk.Make(source, "inside.apk", "org.example.clock", "Clock", "3.0", "30"), "")
                         zip.Save(Path.Combine(source, "bundle.zip"))
                     End Using
                     File.Copy(Path.Combine(source, "bundle.zip"), Path.Combine(folder, "bundle.zip"))
                     Assert.True(Pump(Function() File.Exists(Path.Combine(folder, "Clock 3.0.apk")), 30))
                     MakeRar(Path.Combine(source, "bundle.rar"), TestApk.Make(source, "packed.apk", "org.example.maps", "Maps", "4.1", "41"))
                     File.Copy(Path.Combine(source, "bundle.rar"), Path.Combine(folder, "bundle.rar"))
                     Assert.True(Pump(Function() File.Exists(Path.Combine(folder, "Maps 4.1.apk")), 30))
                     ' The log names the dropped file without its extension, and extracted entries
                     ' with theirs.
                     Assert.Contains("[dropped] renamed to [Notes 1.2]", AppForms.MonitorForm.logsText.Text)
                     Assert.Contains("[inside.apk] Extracted", AppForms.MonitorForm.logsText.Text)
                     Assert.Contains("[packed.apk] Extracted", AppForms.MonitorForm.logsText.Text)
                 Finally
                     ' Runs even on failure, so later tests do not start with monitoring on.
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
                 ' The first pass checks an apk that is not installed. The second installs it on
                 ' the phone first and expects the installed version.
                 For Each installed In {False, True}
                     If installed Then Assert.Equal("Success", DeviceClass.InstallAPK(apk, "handlephone", False, False))
                     Dim form = AppForms.HandleForm
                     ' The apk path travels to the form in its Tag, so it is set before Show.
                     form.Tag = apk
                     form.Show()
                     ' Comparing too early would see the checking text, so the pump waits until
                     ' the status label changes.
                     Assert.True(Pump(Function() form.StatusLBL.Text <> form.checkingVersion.Text, 30))
                     ' When installed, the status shows the device's version "2.5"; otherwise it
                     ' shows the form's NotInstalled text.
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
                 ' The row count taken before the handoff is the index where the new row must
                 ' appear.
                 Dim grid = AppForms.InstallForm.DataGridView1, rows = grid.Rows.Count
                 ' The "|install" suffix after the path asks the running instance to install that
                 ' file.
                 NextLaunch(apk & "|install")
                 Assert.Equal(rows + 1, grid.Rows.Count)
                 ' Column 1 holds the path in its tooltip and the app label as its value.
                 Assert.Equal({apk, "Notes"}, {grid.Item(1, rows).ToolTipText, grid.Item(1, rows).Value})
                 AppForms.InstallForm.Close()
                 ' With monitoring on, closing the main window leaves only the tray monitor open.
                 Settings.Monitoring = True
                 AppForms.MainForm.Close()
                 Try
                     NextLaunch(apk & "|install")
                     ' With no Install form open, the request is queued in the monitor's grid
                     ' under the form's name. The form is then opened, and TargetForm ends up
                     ' empty.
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
                 ' Both answers go through the same form. The Tag "1,Install" names the Install
                 ' form, whose grid Tag receives the answer.
                 For Each answer In {"Yes", "No"}
                     Dim message = AppForms.MessageForm
                     message.Tag = "1,Install"
                     message.Show()
                     Dim button As Button = If(answer = "Yes", message.YesBTN, message.NoBTN)
                     ' Raises Click through the button's protected OnClick by reflection.
                     button.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
                     Assert.Equal(answer, AppForms.InstallForm.DataGridView1.Tag)
                 Next
             End Sub)
    End Sub
End Class
