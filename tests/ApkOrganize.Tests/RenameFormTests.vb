''' <summary>
''' Drives the Rename form through its buttons, menus and helper dialogs, and checks the resulting
''' names in the grid and on disk. Open starts the program, resets the rename settings, opens the
''' form from the main window, adds rows with each full path in the cell tooltip, selects them all
''' and picks the pattern. Click presses a button and pumps until the grid is re-enabled and both
''' background workers are idle, so assertions see finished work. Names lists a folder's files
''' sorted for comparison. Modal dialogs are answered by timers whose ticks still run inside the
''' dialog's loop, and Shows wraps this for one named form.
''' </summary>
Public Class RenameFormTests
    ''' <summary>Opens Rename from MainForm, lists the files (phone files as "Phone/..."), selects them all and picks the pattern.</summary>
    Private Shared Function Open(pattern As String, ParamArray files As String()) As RenameForm
        StartProgram()
        ' Known defaults for every test; tests that need others set them after Open returns.
        Settings.FileExist = 0 : Settings.ReplaceSpace = False : Settings.vversion = False : Settings.RemoveStringVersion = False
        AppForms.MainForm.Show()
        AppForms.MainForm.RenameBTN.PerformClick()
        Dim f = AppForms.RenameForm
        For Each file In files
            f.DataGridView1.Rows.Add(Path.GetFileNameWithoutExtension(file))
            ' The tooltip keeps the full path, which for phone files is "Phone/..." rather than a
            ' local path.
            f.DataGridView1.Item(0, f.DataGridView1.Rows.Count - 1).ToolTipText = file
        Next
        ' Selects every row, since the rename and preview tests expect all rows to be handled.
        f.DataGridView1.SelectAll()
        ' Setting SelectedItem to a value missing from Items leaves the selection unchanged, so an
        ' unknown pattern is added first.
        If Not f.ComboBox1.Items.Contains(pattern) Then f.ComboBox1.Items.Add(pattern)
        f.ComboBox1.SelectedItem = pattern
        Return f
    End Function

    Private Shared Sub Click(f As RenameForm, button As Button)
        button.PerformClick()
        ' Waits until the run has really ended: the grid is enabled again and neither worker is
        ' busy.
        Assert.True(Pump(Function() f.DataGridView1.Enabled AndAlso Not f.BackgroundWorker1.IsBusy AndAlso Not f.BackgroundWorker2.IsBusy))
    End Sub

    Private Shared Function Names(folder As String) As String()
        ' Sorting makes the order independent of the file system. This is why "Clock v2.0.apk"
        ' comes before "Notes v1.2.apk" even though Notes is the first row.
        Return Directory.GetFiles(folder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray()
    End Function

    <Fact>
    Public Sub PreviewShowsAndRenameGivesLabelAndVersion()
        Dim folder = NewFolder("rename-two")
        OnUi(Sub()
                 ' "<Label> v<Version>" turns label Notes and version 1.2 into "Notes v1.2".
                 Dim f = Open("<Label> v<Version>", TestApk.Make(folder, "a.apk", "org.example.notes", "Notes", "1.2", "3"),
                              TestApk.Make(folder, "b.apk", "org.example.clock", "Clock", "2.0", "7"))
                 Click(f, f.previewBTN)
                 ' Preview fills column 2 only, and the next check shows that the files on disk
                 ' keep their names.
                 Assert.Equal({"Notes v1.2", "Clock v2.0"}, {f.DataGridView1.Item(2, 0).Value, f.DataGridView1.Item(2, 1).Value})
                 Assert.Equal({"a.apk", "b.apk"}, Names(folder))
                 Click(f, f.RenameBTN)
                 Assert.Equal({"Clock v2.0.apk", "Notes v1.2.apk"}, Names(folder))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ExistingNameGetsTheCustomText()
        Dim folder = NewFolder("rename-exists")
        File.WriteAllText(Path.Combine(folder, "Notes v1.2.apk"), "")
        OnUi(Sub()
                 Dim f = Open("<Label> v<Version>", TestApk.Make(folder, "c.apk", "org.example.notes", "Notes", "1.2", "3"))
                 ' Set after Open because Open resets FileExist to 0. With 1, a taken name gets
                 ' CustomText before its extension: "Notes v1.2" becomes "Notes v1.2_1.apk".
                 Settings.FileExist = 1 : Settings.CustomText = "_1"
                 Click(f, f.RenameBTN)
                 Assert.Equal({"Notes v1.2.apk", "Notes v1.2_1.apk"}, Names(folder))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PhoneApkIsRenamedOnThePhone()
        DeviceWindowsTests.Phones({"renamephone"})
        ' The apk is made under PHONE_HOME at renamephone/fs/sdcard/Download, the folder the row
        ' "Phone/sdcard/Download/x.apk" refers to.
        Dim download = Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "renamephone", "fs", "sdcard", "Download")
        Directory.CreateDirectory(download)
        TestApk.Make(download, "x.apk", "org.example.maps", "Maps", "3.1", "9")
        OnUi(Sub()
                 Dim f = Open("<Label> v<Version>", "Phone/sdcard/Download/x.apk")
                 Click(f, f.RenameBTN)
                 ' The rename happens in that phone folder, so the Names check reads it there.
                 Assert.Equal({"Maps v3.1.apk"}, Names(download))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ManualLabelComesFromTheLoadedList()
        Dim folder = NewFolder("rename-manual")
        Dim list = Path.Combine(folder, "manual.txt")
        ' Lines are "package,label". The line with no label and the other package must not affect
        ' org.example.notes, which maps to "My Notes".
        File.WriteAllLines(list, {"org.example.other,Other", "org.example.old", "org.example.notes,My Notes"})
        OnUi(Sub()
                 Dim f = Open("<ManualLabel>", TestApk.Make(folder, "a.apk", "org.example.notes", "Notes", "1.2", "3"))
                 ' The menu item's text holds the path of the list to use.
                 f.LoadToolStripMenuItem.Text = list
                 Click(f, f.previewBTN)
                 Assert.Equal("My Notes", f.DataGridView1.Item(2, 0).Value)
                 Click(f, f.RenameBTN)
                 ' The list file stays and the apk takes the manual label as its whole name.
                 Assert.Equal({"manual.txt", "My Notes.apk"}, Names(folder))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub AddToManualRenameListsAPackageOnce()
        Dim folder = NewFolder("rename-addmanual")
        OnUi(Sub()
                 Dim f = Open("<Label>", TestApk.Make(folder, "a.apk", "org.example.notes", "Notes", "1.2", "3"),
                              TestApk.Make(folder, "b.apk", "org.example.notes", "Notes", "1.3", "4"))
                 ' With no list loaded, adding opens the manual rename form on a fresh grid.
                 f.LoadToolStripMenuItem.Text = "Load List"
                 Dim rows As String() = Nothing
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        Dim m = AppForms.ManualRenameForm
                                        ' The rows are read only once, on the first tick that
                                        ' finds the form visible, because the window is closed
                                        ' right after.
                                        If m.Visible AndAlso rows Is Nothing Then
                                            rows = m.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "," & r.Cells(1).Value)).ToArray()
                                            ' The leading "*" is taken off the title before Close,
                                            ' as the preference test does after saving.
                                            m.Text = m.Text.TrimStart("*"c)
                                            m.Close()
                                        End If
                                    End Sub
                 t.Start()
                 f.AddToManualRenameToolStripMenuItem.PerformClick()
                 t.Stop()
                 ' The two apks share one package, so org.example.notes is listed only once.
                 Assert.Equal({"org.example.notes,Notes", "b,b"}, rows)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PatternSavedInPatternEditFormFillsThePatternBox()
        OnUi(Sub()
                 Dim f = Open("<Label>")
                 Dim edit = AppForms.PatternEditForm
                 edit.Show()
                 edit.TextBox1.Text = "<Package>_<VersionCode>"
                 edit.AddBTN.PerformClick()
                 ' Saving pushes the pattern to the Rename form's box and to Settings.Patterns,
                 ' where each pattern is followed by "|".
                 edit.SaveBTN.PerformClick()
                 Assert.Contains("<Package>_<VersionCode>", f.ComboBox1.Items.Cast(Of String))
                 Assert.Contains("<Package>_<VersionCode>|", Settings.Patterns)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub FavouriteFolderRowsWithSubFoldersRename()
        Dim folder = NewFolder("rename-favourite")
        Dim subFolder = Directory.CreateDirectory(Path.Combine(folder, "sub")).FullName
        TestApk.Make(folder, "a.apk", "org.example.notes", "Notes", "1.2", "3")
        TestApk.Make(subFolder, "b.apk", "org.example.clock", "Clock", "2.0", "7")
        OnUi(Sub()
                 Dim f = Open("<Label> v<Version>")
                 ' RenameSub is on only while the drop-down handler loads rows, so files in
                 ' subfolders are included; it is turned off again right after.
                 Settings.RenameSub = True
                 f.ComboBox2.Items.Add(folder)
                 f.ComboBox2.SelectedItem = folder
                 ' OnDropDownClosed is protected, so it is called by reflection to act as if the
                 ' user picked the folder.
                 f.ComboBox2.GetType().GetMethod("OnDropDownClosed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ComboBox2, {EventArgs.Empty})
                 Settings.RenameSub = False
                 ' The rows just loaded are new, so they are selected again before renaming.
                 f.DataGridView1.SelectAll()
                 Click(f, f.RenameBTN)
                 Assert.Equal({"Notes v1.2.apk"}, Names(folder))
                 ' Each file is renamed inside its own folder; the subfolder's apk does not move
                 ' up.
                 Assert.Equal({"Clock v2.0.apk"}, Names(subFolder))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub AskChoiceAsksAndNoKeepsBothFiles()
        Dim folder = NewFolder("rename-ask")
        ' A different file already has the target name, and FileExist 0 from Open asks what to do.
        File.WriteAllText(Path.Combine(folder, "Notes v1.2.apk"), "other")
        OnUi(Sub()
                 Dim f = Open("<Label> v<Version>", TestApk.Make(folder, "x.apk", "org.example.notes", "Notes", "1.2", "3"))
                 Dim asked = 0
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                            ' Setting DialogResult closes the modal box with No;
                                            ' the counter shows how many times the rename asked.
                                            asked += 1 : box.DialogResult = DialogResult.No
                                        Next
                                    End Sub
                 t.Start()
                 Click(f, f.RenameBTN)
                 t.Stop()
                 Assert.Equal(1, asked)
                 Assert.Equal({"Notes v1.2.apk", "x.apk"}, Names(folder))
                 ' The answer No leaves both files untouched, including the contents of the
                 ' existing file.
                 Assert.Equal("other", File.ReadAllText(Path.Combine(folder, "Notes v1.2.apk")))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ReplaceSpacesSwitchesOnAndIsKept()
        Dim folder = NewFolder("rename-spaces")
        OnUi(Sub()
                 Dim f = Open("<Label> v<Version>", TestApk.Make(folder, "a.apk", "org.example.notes", "My Notes", "1.2", "3"))
                 ' The replacement text is set before the menu click, which also turns
                 ' ReplaceSpace on in the settings.
                 f.ReplaceSpaceTextBox.Text = "_"
                 f.ReplaceSpacesWithToolStripMenuItem.PerformClick()
                 Assert.True(Settings.ReplaceSpace)
                 Click(f, f.RenameBTN)
                 ' Every space in "My Notes v1.2" becomes "_", giving "My_Notes_v1.2.apk".
                 Assert.Equal({"My_Notes_v1.2.apk"}, Names(folder))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PreviewIsEnabledAfterRowsFromThePhone()
        DeviceWindowsTests.Phones({"renamephone"})
        TestApk.Make(Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "renamephone", "fs", "sdcard"), "x.apk", "org.example.maps", "Maps", "3.1", "9")
        OnUi(Sub()
                 Dim f = Open("<Label>")
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        Dim explore = CType(Application.OpenForms("ExploreForm"), ExploreForm)
                                        If explore Is Nothing OrElse Not explore.Visible Then Return
                                        ' Stopped first so later ticks cannot act on the same
                                        ' window again.
                                        t.Stop()
                                        explore.FolderList.SelectedItem = "sdcard"
                                        ' The double-click handler is called directly to open the
                                        ' sdcard folder, where x.apk lies.
                                        explore.GetType().GetMethod("FolderList_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(explore, {explore.FolderList, EventArgs.Empty})
                                        explore.addBTN.PerformClick()
                                        explore.Close()
                                    End Sub
                 t.Start()
                 f.FromPhoneBTN.PerformClick()
                 ' After rows come from the phone, both Rename and Preview must be enabled.
                 Assert.Equal({"x", "True", "True"}, {f.DataGridView1.Item(0, 0).Value, f.RenameBTN.Enabled.ToString, f.previewBTN.Enabled.ToString})
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PreferenceShowsTheLoadedListAndSavesItBack()
        Dim list = Path.Combine(NewFolder("rename-preference"), "manual.txt")
        File.WriteAllLines(list, {"org.example.notes,My Notes"})
        OnUi(Sub()
                 Dim f = Open("<ManualLabel>")
                 f.LoadToolStripMenuItem.Text = list
                 Dim shown = 0
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        Dim m = AppForms.ManualRenameForm
                                        If m.Visible Then
                                            t.Stop()
                                            shown = m.DataGridView1.Rows.Count
                                            ' Saving an empty grid would open Save As instead.
                                            If shown = 1 Then m.DataGridView1.Rows.Add("org.example.clock", "Clock") : m.SaveToolStripMenuItem.PerformClick()
                                            m.Text = m.Text.TrimStart("*"c)
                                            m.Close()
                                        End If
                                    End Sub
                 t.Start()
                 f.PreferenceToolStripMenuItem.PerformClick()
                 Assert.Equal(1, shown)
                 ' The file gets the original line first, then the added one.
                 Assert.Equal({"org.example.notes,My Notes", "org.example.clock,Clock"}, File.ReadAllLines(list))
                 f.Close()
             End Sub)
    End Sub

    ''' <summary>Does the click and closes the modal form it opens; true when that form was shown.</summary>
    Private Shared Function Shows(click As Action, name As String) As Boolean
        Dim seen = False
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim shown = Application.OpenForms(name)
                               ' Checks Visible as well, since a form can be open in OpenForms and
                               ' still be hidden.
                               If shown IsNot Nothing AndAlso shown.Visible Then seen = True : shown.Close()
                           End Sub
        t.Start()
        click()
        t.Stop()
        Return seen
    End Function

    <Fact>
    Public Sub HelpShowLogAndBackOpenWhatTheyName()
        OnUi(Sub()
                 Dim f = Open("<Label>")
                 Assert.True(Shows(Sub() f.HelpToolStripMenuItem.PerformClick(), "HelpForm"))
                 Assert.True(Shows(Sub() f.SaveLogToolStripMenuItem.PerformClick(), "LogForm"))
                 f.BackBTN.PerformClick()
                 ' Back must close the Rename form and show the main window again.
                 Assert.True(Pump(Function() AppForms.MainForm.Visible AndAlso Application.OpenForms("RenameForm") Is Nothing, 10))
             End Sub)
    End Sub

    <Fact>
    Public Sub RenameClassReadsLabelPackageVersionAndActivity()
        Dim apk = TestApk.Make(NewFolder("rename-class"), "a.apk", "org.example.notes", "Notes", "1.2", "3")
        OnUi(Sub()
                 StartProgram()
                 ' Both options are off so the version fields appear as built, "1.2" and "3".
                 Settings.vversion = False : Settings.RemoveStringVersion = False
                 ' The fields are joined with "|": the label twice, then the package, version
                 ' name, version code and activity name.
                 Assert.Equal("Notes|Notes|org.example.notes|1.2|3|org.example.notes.MainActivity", RenameClass.Rename(apk))
             End Sub)
    End Sub
End Class
