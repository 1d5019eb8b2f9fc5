''' <summary>
''' Drives InstallForm against one phone folder, "installphone", under PHONE_HOME. Open rebuilds
''' that phone, turns off finish notices, auto-connect, the security check and auto info, deletes
''' both resume lists, opens the form through MainForm's button, and adds one selected row per APK
''' path. Run clicks InstallBTN, which installs or uninstalls depending on the list mode, waits for
''' both workers and reads the status column; Installed checks the phone's data/app folder for the
''' package. Dialogs are answered by timers (WhenShown, ChooseFolder), Drop raises a real DragDrop
''' on the grid, and Infos waits for the info loader before reading package, label and version.
''' Settings a test changes are restored in its Finally block.
''' </summary>
Public Class InstallFormTests
    ''' <summary>One stand-in phone, finish notices off, no resume files; InstallForm opened as MainForm's button does.</summary>
    Private Shared Function Open(ParamArray apks As String()) As InstallForm
        StartProgram()
        DeviceWindowsTests.Phones({"installphone"})
        Settings.ShowFinishMode = 0 : Settings.AutoConnect = False : Settings.SecurityCheck = False : Settings.AutoLoadInfo = False
        ' Without the resume files the form does not offer on opening to continue a left list, as
        ' LeftInstallListIsOfferedOnOpenAndDroppedWhenDeclined shows it does.
        File.Delete(ProgramData & "/Install.temp") : File.Delete(ProgramData & "/UnInstall.temp")
        AppForms.MainForm.Show()
        AppForms.MainForm.InstallBTN.PerformClick()
        Dim f = AppForms.InstallForm
        For Each apk In apks
            f.DataGridView1.Rows.Add()
            ' The full path goes in column 1's tooltip and the name without extension in its
            ' value, e.g. "/tmp/x/Notes.apk" and "Notes"; the other tests read paths back from
            ' this tooltip.
            f.DataGridView1.Item(1, f.DataGridView1.Rows.Count - 1).ToolTipText = apk
            f.DataGridView1.Item(1, f.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(apk)
        Next
        ' Install and uninstall act on the selected rows; the uninstall test selects only row 1
        ' and row 0 is left without a status.
        f.DataGridView1.SelectAll()
        Return f
    End Function

    Private Shared Function Installed(package As String) As Boolean
        ' A package counts as installed when the phone holds a folder named after it with "-1",
        ' e.g. data/app/org.example.notes-1.
        Return Directory.Exists(Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "installphone", "fs", "data", "app", package & "-1"))
    End Function

    ''' <summary>Clicks Install | Uninstall and waits for the worker; gives back the status column.</summary>
    Private Shared Function Run(f As InstallForm) As String()
        f.InstallBTN.PerformClick()
        ' Both workers are waited for because the same button starts Installer in install mode and
        ' Uninstaller in uninstall mode.
        Assert.True(Pump(Function() Not f.Installer.IsBusy AndAlso Not f.Uninstaller.IsBusy, 120))
        ' Column 6 holds each row's status, e.g. "Success"; rows not run give Nothing.
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(6).Value)).ToArray()
    End Function

    ''' <summary>A timer that answers a dialog of type T whenever one is shown; stop it when done.</summary>
    Private Shared Function WhenShown(Of T As Form)(answer As Action(Of T)) As Timer
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Only the first open form of type T is answered; answer must
                                ' close it, or the next tick finds it still visible and answers it
                                ' again.
                                Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault()
                                If d IsNot Nothing AndAlso d.Visible Then answer(d)
                            End Sub
        tm.Start()
        ' The timer runs until the caller stops it; left running, it would answer a later dialog
        ' of the same type.
        Return tm
    End Function

    ''' <summary>Clicks Choose Folder and answers its dialog with the folder (on Mono a modal form holding the FolderBrowserDialog).</summary>
    Private Shared Sub ChooseFolder(f As InstallForm, folder As String)
        ' The click blocks in the folder dialog, so the timer answers it; Using disposes the timer
        ' once the click returns.
        Using tm As New Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub() AnswerFolderDialog(folder)
            tm.Start()
            f.FolderBTN.PerformClick()
        End Using
    End Sub

    Private Shared Sub Drop(f As InstallForm, ParamArray apks As String())
        ' OnDragDrop is found on Control and raised on the grid itself, so the form's handlers on
        ' the grid's DragDrop event receive it.
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DataGridView1, {New DragEventArgs(New DataObject(DataFormats.FileDrop, apks), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)})
    End Sub

    ''' <summary>Waits for the info loader to empty its queue; gives back package|label|version of each row.</summary>
    Private Shared Function Infos(f As InstallForm) As String()
        ' Pump's result is not asserted here; if loading has not finished, the row comparison
        ' fails instead.
        Pump(Function() f.GetInfoList.Items.Count = 0 AndAlso Not f.InfoLoader.IsBusy, 60)
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(2).Value}|{r.Cells(3).Value}|{r.Cells(4).Value}").ToArray()
    End Function

    <Fact>
    Public Sub ChooseFolderListsRealPathsWithAndWithoutSubFoldersAndInstallsThem()
        OnUi(Sub()
                 Dim dir = NewFolder("choose")
                 Dim a = TestApk.Make(dir, "a.apk", "org.example.a", "A", "1.0", "1")
                 Dim b = TestApk.Make(Directory.CreateDirectory(Path.Combine(dir, "sub")).FullName, "b.apk", "org.example.b", "B", "2.0", "2")
                 Dim f = Open()
                 ' Backslashes become "/" so the tooltip paths compare equal to the paths
                 ' TestApk.Make returned.
                 Dim paths = Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).ToolTipText.Replace("\", "/")).ToArray()
                 Try
                     Settings.InstallSub = False
                     ' With InstallSub off, only a.apk at the folder's top level is listed; b.apk
                     ' in "sub" is left out.
                     ChooseFolder(f, dir)
                     Assert.Equal({a}, paths())
                     ' Cleared so the second choice's rows are not added after the first ones.
                     f.DataGridView1.Rows.Clear()
                     Settings.InstallSub = True
                     ChooseFolder(f, dir)
                     Assert.Equal({a, b}, paths())
                     f.DataGridView1.SelectAll()
                     Assert.Equal({"Success", "Success"}, Run(f))
                     Assert.True(Installed("org.example.a") AndAlso Installed("org.example.b"))
                 Finally
                     Settings.InstallSub = False : f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadOnAnEmptyListLeavesLaterApksLoading()
        OnUi(Sub()
                 Dim dir = NewFolder("emptyload")
                 Dim f = Open()
                 Try
                     ' Loading info on an empty list must not stop the loader from handling APKs
                     ' dropped later.
                     f.LoadInfoToolStripMenuItem.PerformClick()
                     Pump(Function() Not f.InfoLoader.IsBusy)
                     Drop(f, TestApk.Make(dir, "a.apk", "org.example.a", "A", "1.0", "1"), TestApk.Make(dir, "b.apk", "org.example.b", "B", "2.0", "2"))
                     Assert.Equal({"org.example.a|A|1.0", "org.example.b|B|2.0"}, Infos(f))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub AutoLoadInfoSwitchedOnIsSavedAndLoadsADroppedApk()
        OnUi(Sub()
                 Dim f = Open()
                 f.AutoLoadInfoToolStripMenuItem.PerformClick()
                 Assert.True(f.AutoLoadInfoToolStripMenuItem.Checked)
                 ' Reloading proves the menu click saved the setting instead of just changing it
                 ' in memory.
                 Settings.Reload()
                 Assert.True(Settings.AutoLoadInfo)
                 AppForms.MainForm.Show()
                 ' Opened again through MainForm so the new form reads the saved setting and loads
                 ' a dropped APK without a click.
                 AppForms.MainForm.InstallBTN.PerformClick()
                 f = AppForms.InstallForm
                 Try
                     Drop(f, TestApk.Make(NewFolder("autoload"), "a.apk", "org.example.a", "A", "1.0", "1"))
                     Assert.Equal({"org.example.a|A|1.0"}, Infos(f))
                 Finally
                     ' Saved as False so later reloads of the settings do not switch auto loading
                     ' on.
                     Settings.AutoLoadInfo = False : Settings.Save() : f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub InstallsTwoApksToThePhone()
        OnUi(Sub()
                 Dim dir = NewFolder("install")
                 Dim f = Open(TestApk.Make(dir, "Notes.apk", "org.example.notes", "Notes", "1.0", "1"), TestApk.Make(dir, "Clock.apk", "org.example.clock", "Clock", "2.0", "2"))
                 Try
                     Assert.Equal({"Success", "Success"}, Run(f))
                     Assert.True(Installed("org.example.notes") AndAlso Installed("org.example.clock"))
                     ' After a full run the resume list is gone, leaving nothing to offer on the
                     ' next opening.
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
                 ' Set after Open, which turns the check off. CAMERA is both requested and on the
                 ' confirm list, and an empty white list exempts nothing.
                 Settings.SecurityCheck = True : Settings.ConfirmPer = "android.permission.READ_SMS,android.permission.CAMERA" : Settings.WhiteList = Nothing
                 Dim asked As String = Nothing
                 Dim t = WhenShown(Of InstallConfirmForm)(Sub(c)
                                                              ' The confirm form shows the package and only the
                                                              ' requested permissions from the list; READ_SMS is
                                                              ' not requested and is left out.
                                                              asked = c.PackageLBL.Text & "|" & c.Permissions.Text.Trim()
                                                              c.CancelBTN.PerformClick()
                                                          End Sub)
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
    Public Sub ConfirmingWithAddToWhiteListInstallsAndIsNotAskedAgain()
        OnUi(Sub()
                 Dim f = Open(TestApk.Make(NewFolder("whitelist"), "Cam.apk", "org.example.cam", "Cam", "1.0", "1", "android.permission.CAMERA"))
                 Settings.SecurityCheck = True : Settings.ConfirmPer = "android.permission.CAMERA" : Settings.WhiteList = Nothing
                 Dim asked = 0
                 Dim t = WhenShown(Of InstallConfirmForm)(Sub(c)
                                                              asked += 1
                                                              ' Ticking CheckBox1 before confirming puts the
                                                              ' package on the white list.
                                                              c.CheckBox1.Checked = True
                                                              c.InstallBTN.PerformClick()
                                                          End Sub)
                 Try
                     Assert.Equal({"Success"}, Run(f))
                     Assert.Equal("org.example.cam", Settings.WhiteList)
                     ' The second run installs the same package again with this option on; since
                     ' the package is now on the white list, no confirm form appears and the count
                     ' stays 1.
                     f.ReinstallTheAppKeepingItsDataToolStripMenuItem.Checked = True
                     Assert.Equal({"Success"}, Run(f))
                     Assert.Equal(1, asked)
                     Assert.True(Installed("org.example.cam"))
                 Finally
                     t.Stop() : Settings.SecurityCheck = False : Settings.WhiteList = Nothing : f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub NonApkFileGivesItsFailureText()
        OnUi(Sub()
                 ' A text file named .apk gives the phone's INSTALL_FAILED_INVALID_APK failure
                 ' text as the row's status.
                 Dim notApk = Path.Combine(NewFolder("notapk"), "Readme.apk")
                 File.WriteAllText(notApk, "plain text")
                 Dim f = Open(notApk)
                 Try
                     Dim status = Run(f)(0)
                     Assert.Equal("Failure [INSTALL_FAILED_INVALID_APK]", status)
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
                     ' Installs both APKs first, so the phone has packages to list.
                     Run(f)
                     Dim rows = Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "/" & r.Cells(1).ToolTipText).ToArray()
                     f.PackageNameToolStripMenuItem.PerformClick()
                     ' Listing by package puts the package in both value and tooltip; that order
                     ' is not fixed, so it is sorted before comparing.
                     Assert.Equal({"org.example.clock/org.example.clock", "org.example.notes/org.example.notes"}, rows().OrderBy(Function(s) s).ToArray())
                     f.WithLabelNameToolStripMenuItem.PerformClick()
                     ' Listing by label shows the label with the package in the tooltip, here
                     ' already ordered Clock, Notes.
                     Assert.Equal({"Clock/org.example.clock", "Notes/org.example.notes"}, rows())
                     f.DataGridView1.ClearSelection()
                     f.DataGridView1.Rows(1).Selected = True
                     ' Only row 1, Notes, is selected, so only it is uninstalled and row 0 keeps
                     ' an empty status.
                     Assert.Equal({"", "Uninstalled"}, Run(f).Select(Function(s) If(s, "")).ToArray())
                     Assert.False(Installed("org.example.notes"))
                     Assert.True(Installed("org.example.clock"))
                     ' The program's own package must not appear among the phone's installed
                     ' packages.
                     Assert.False(Installed("com.ixleria.apkorganize"))
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadInfoFillsPackageLabelVersionAndSize()
        OnUi(Sub()
                 ' The second entry is a phone path in the form ExploreForm gives, so its info is
                 ' read from the phone selected below.
                 Dim f = Open(TestApk.Make(NewFolder("info"), "Notes.apk", "org.example.notes", "Notes", "1.0", "1"), "Phone/sdcard/Download/Maps.apk")
                 Dim download = Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "installphone", "fs", "sdcard", "Download")
                 Directory.CreateDirectory(download)
                 TestApk.Make(download, "Maps.apk", "org.example.maps", "Maps", "3.1", "9")
                 ' Setting the serial lets the loader read the phone file without asking which
                 ' device to use.
                 DeviceClass.deviceSerial = "installphone"
                 Try
                     f.LoadInfoToolStripMenuItem.PerformClick()
                     Assert.Equal({"org.example.notes|Notes|1.0", "org.example.maps|Maps|3.1"}, Infos(f))
                     ' The size column reads in kilobytes for both a local and a phone file.
                     Assert.EndsWith(" KB", CStr(f.DataGridView1.Item(5, 0).Value))
                     Assert.EndsWith(" KB", CStr(f.DataGridView1.Item(5, 1).Value))
                 Finally
                     DeviceClass.deviceSerial = ""
                     f.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub LeftInstallListIsOfferedOnOpenAndDroppedWhenDeclined()
        OnUi(Sub()
                 StartProgram()
                 ' A left install list with one path makes the form ask on opening whether to
                 ' continue.
                 File.WriteAllText(ProgramData & "/Install.temp", "/nowhere/Notes.apk" & vbLf)
                 Dim offered As String = Nothing
                 Dim t = WhenShown(Of MessageForm)(Sub(m)
                                                       offered = m.MessageBody.Text
                                                       ' Declining must delete the left list, as the check
                                                       ' after Show confirms.
                                                       m.NoBTN.PerformClick()
                                                   End Sub)
                 Try
                     AppForms.InstallForm.Show()
                     Assert.Equal("You had discontinued project, Do you want continue it ?", offered)
                     Assert.False(File.Exists(ProgramData & "/Install.temp"))
                 Finally
                     t.Stop() : AppForms.InstallForm.Close()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub SecurityFormFindsAPermissionOnEnterAndSavesTheTickedOnes()
        OnUi(Sub()
                 StartProgram()
                 Settings.ConfirmPer = Nothing
                 Dim s = AppForms.SecurityForm
                 s.Show()
                 s.TextBox1.Text = "camera"
                 ' Enter is sent through the protected OnKeyDown; the lowercase "camera" finds
                 ' android.permission.CAMERA, so the search ignores case.
                 GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.TextBox1, {New KeyEventArgs(Keys.Enter)})
                 Assert.Equal("android.permission.CAMERA", s.CheckedListBox1.SelectedItem)
                 s.CheckedListBox1.SetItemChecked(s.CheckedListBox1.SelectedIndex, True)
                 s.SaveBTN.PerformClick()
                 Assert.Equal("android.permission.CAMERA", Settings.ConfirmPer)
             End Sub)
    End Sub

    <Fact>
    Public Sub WhiteListDeleteAndSaveKeepsTheRest()
        OnUi(Sub()
                 StartProgram()
                 Settings.WhiteList = "org.a,org.b,org.c"
                 Dim w = AppForms.WhiteListForm
                 w.Show()
                 ' Index 1 is org.b; after deleting and saving, the remaining entries keep their
                 ' order, joined by commas.
                 w.ListBox1.SelectedIndex = 1
                 w.DeleteBTN.PerformClick()
                 w.SaveBTN.PerformClick()
                 Assert.Equal("org.a,org.c", Settings.WhiteList)
                 Settings.WhiteList = Nothing
             End Sub)
    End Sub

    <Fact>
    Public Sub DeviceSelectRemembersShownNamesForTheNextPick()
        OnUi(Sub()
                 StartProgram()
                 DeviceWindowsTests.Phones({"phoneA"}, {"phoneB"})
                 ' Cleared so the names stored after the first pick come only from this run.
                 Settings.deviceName = Nothing
                 Dim names As String() = Nothing
                 Dim t = WhenShown(Of DeviceSelectForm)(Sub(d)
                                                            names = d.DeviceGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
                                                            d.okBTN.PerformClick()
                                                        End Sub)
                 Try
                     Settings.showDeviceName = True
                     DeviceClass.getdeviceSerial("", AppForms.MainForm)
                     ' Each phone is stored as "serial\name" followed by "|", e.g. "phoneA\" plus
                     ' its name and "|".
                     Assert.Equal("phoneA\Acme phoneA|phoneB\Acme phoneB|", Settings.deviceName)
                     Settings.showDeviceName = False
                     ' With showDeviceName off, the picker still shows names, taken from the names
                     ' remembered by the first pick.
                     DeviceClass.getdeviceSerial("", AppForms.MainForm)
                     Assert.Equal({"Acme phoneA", "Acme phoneB"}, names)
                 Finally
                     t.Stop() : DeviceClass.deviceSerial = "" : Settings.deviceName = Nothing
                 End Try
             End Sub)
    End Sub
End Class
