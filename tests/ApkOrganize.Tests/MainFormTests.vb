Imports Microsoft.Win32

''' <summary>
''' Each test starts the program and clicks real controls, reaching designer controls by name
''' through Field and protected event methods through Raise.
''' </summary>
Public Class MainFormTests
    ''' <summary>
    ''' Reads a control by name as an instance property, public or not, and casts it to T. VB
    ''' exposes WithEvents designer controls as properties, so GetProperty finds them. A misspelt
    ''' name makes GetProperty return Nothing, and the call fails with NullReferenceException.
    ''' </summary>
    Private Shared Function Field(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(owner), T)
    End Function

    ''' <summary>
    ''' Calls a non-public instance method such as OnDragDrop with one argument, raising the event
    ''' without real mouse or keyboard input.
    ''' </summary>
    Private Shared Sub Raise(owner As Object, method As String, args As EventArgs)
        owner.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(owner, {args})
    End Sub

    <Fact>
    Public Sub FiveButtonsOpenTheirFormsAndBackReturnsToMainForm()
        OnUi(Sub()
                 StartProgram()
                 WithDialogsClosed(AddressOf ClickThroughFiveButtons)
             End Sub)
    End Sub

    ''' <summary>
    ''' Each tuple holds the main-window button, the name of the form it opens and that form's
    ''' return button; BackupForm returns through Button1. Every pass must end with the form closed
    ''' and the main window shown, because the next pass starts from there.
    ''' </summary>
    Private Shared Sub ClickThroughFiveButtons()
        For Each pair In {("RenameBTN", "RenameForm", "BackBTN"), ("CompareBTN", "CompareForm", "BackBTN"), ("SearchBTN", "SearchForm", "BackBTN"),
                          ("InstallBTN", "InstallForm", "BackBTN"), ("BackupBTN", "BackupForm", "Button1")}
            ' Button.PerformClick only raises Click when the button can be selected, which needs
            ' its form to be visible.
            If Not AppForms.MainForm.Visible Then AppForms.MainForm.Show()
            Field(Of Button)(AppForms.MainForm, pair.Item1).PerformClick()
            ' OpenForms is indexed by the form's Name and gives Nothing when no such form is open.
            Dim target = Application.OpenForms(pair.Item2)
            Assert.NotNull(target)
            Assert.True(Pump(Function() target.Visible, 10))
            Field(Of Button)(target, pair.Item3).PerformClick()
            ' The form must be gone from OpenForms, not just hidden. Its name is the failure
            ' message, so the failing button is reported.
            Assert.True(Pump(Function() AppForms.MainForm.Visible AndAlso Application.OpenForms(pair.Item2) Is Nothing, 10), pair.Item2)
        Next
    End Sub

    <Fact>
    Public Sub EveryHelpItemShowsItsText()
        ' Declared outside OnUi so that the final assertion runs after all the UI work.
        Dim shown As New List(Of String)
        OnUi(Sub()
                 StartProgram()
                 ' A WinForms Timer ticks on the UI thread, even while a modal dialog runs its own
                 ' message loop. This lets it close each help window that PerformClick is blocked
                 ' on.
                 Using t As New Timer With {.Interval = 100}
                     AddHandler t.Tick, Sub()
                                            ' ToList takes a snapshot because closing a form
                                            ' removes it from OpenForms. Every modal form is
                                            ' closed, help or not, so an unexpected dialog cannot
                                            ' stall the test.
                                            For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                                ' Records the form's Tag and appends " is empty"
                                                ' when the help text is blank, so the final
                                                ' comparison names that help.
                                                If TypeOf dialog Is HelpForm Then shown.Add(dialog.Tag & If(CType(dialog, HelpForm).HelpTXT.Text = "", " is empty", ""))
                                                dialog.Close()
                                            Next
                                        End Sub
                     t.Start()
                     For Each item In {("RenameBTN", "RenameForm", "BackBTN", {"HelpToolStripMenuItem", "HelpToolStripMenuItem2", "HelpToolStripMenuItem1"}), ("CompareBTN", "CompareForm", "BackBTN", {"HelpToolStripMenuItem"}),
                                       ("SearchBTN", "SearchForm", "BackBTN", {"HelpToolStripMenuItem"}), ("InstallBTN", "InstallForm", "BackBTN", {"HelpToolStripMenuItem"}), ("BackupBTN", "BackupForm", "Button1", {"HelpToolStripMenuItem"})}
                         If Not AppForms.MainForm.Visible Then AppForms.MainForm.Show()
                         Field(Of Button)(AppForms.MainForm, item.Item1).PerformClick()
                         Dim target = Application.OpenForms(item.Item2)
                         Assert.True(Pump(Function() target.Visible, 10))
                         ' Items are clicked in array order, so RenameForm's entries must show as
                         ' Rename, ManualRename, then Monitor help.
                         For Each helpItem In item.Item4
                             Field(Of ToolStripMenuItem)(target, helpItem).PerformClick()
                         Next
                         Field(Of Button)(target, item.Item3).PerformClick()
                         Assert.True(Pump(Function() AppForms.MainForm.Visible AndAlso Application.OpenForms(item.Item2) Is Nothing, 10), item.Item2)
                     Next
                 End Using
             End Sub)
        ' The whole sequence is compared in order, so a missing, extra or reordered help window
        ' fails.
        Assert.Equal({"Rename Help", "ManualRename Help", "Monitor Help", "Compare Help", "Search Help", "Install Help", "Backup Help"}, shown)
    End Sub

    <Fact>
    Public Sub DroppedApkGoesToTheListChosenByMainDragDrop()
        OnUi(Sub()
                 StartProgram()
                 Dim apk = Path.Combine(NewFolder("drop"), "Notes.apk")
                 File.WriteAllText(apk, "")
                 ' MainDragDrop 2 sends dropped files to the Rename form's list.
                 Settings.MainDragDrop = 2
                 If Not AppForms.MainForm.Visible Then AppForms.MainForm.Show()
                 ' The drop holds the apk and a .txt path that is never created. The checks below
                 ' need the apk as the last row, so the .txt must add no row after it.
                 Raise(AppForms.MainForm, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {apk, apk & ".txt"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                 Dim grid = AppForms.RenameForm.DataGridView1
                 ' Column 0 keeps the full path in its tooltip and shows the file name without its
                 ' extension.
                 Assert.Equal(apk, grid.Item(0, grid.Rows.Count - 1).ToolTipText)
                 Assert.Equal("Notes", grid.Item(0, grid.Rows.Count - 1).Value)
                 Assert.False(AppForms.MainForm.Visible)
                 ' Puts the windows back the way the other tests expect them.
                 AppForms.RenameForm.Close()
                 AppForms.MainForm.Show()
             End Sub)
    End Sub

    <Fact>
    Public Sub LanguageItemRestartsWithTheChosenLanguage()
        OnUi(Sub()
                 StartProgram()
                 If Not AppForms.MainForm.Visible Then AppForms.MainForm.Show()
                 Try
                     AppForms.MainForm.PersianToolStripMenuItem.PerformClick()
                     Assert.Equal("Persian", Settings.Language)
                     Assert.True(Pump(Function() AppForms.MainForm.Visible AndAlso AppForms.MainForm.RightToLeft = RightToLeft.Yes, 15))
                 Finally
                     AppForms.MainForm.EnglishToolStripMenuItem.PerformClick()
                     Pump(Function() AppForms.MainForm.Visible AndAlso AppForms.MainForm.RightToLeft = RightToLeft.No, 15)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub AssociateApkFilesWritesTheOpenCommand()
        OnUi(Sub()
                 StartProgram()
                 ' A disabled menu item ignores PerformClick, so the item must be enabled for the
                 ' click to do anything.
                 Assert.True(AppForms.MainForm.AssociateAPKFilesToolStripMenuItem.Enabled)
                 AppForms.MainForm.AssociateAPKFilesToolStripMenuItem.PerformClick()
                 ' Reads the default, unnamed value under HKEY_CLASSES_ROOT; OpenSubKey gives
                 ' Nothing for a missing key, which fails the test.
                 Dim command = Registry.ClassesRoot.OpenSubKey(".apk\shell\open\command").GetValue("")
                 Assert.Contains("""%1""", command)
                 Assert.Contains(Application.ExecutablePath, command)
             End Sub)
    End Sub
End Class

Public Class SettingsMenuTests
    <Fact>
    Public Sub ResetRestoresDefaultsAndRestartsWithFreshData()
        OnUi(Sub()
                 StartProgram()
                 ' A non-default value is saved first so the reset has something to undo.
                 Settings.MainDragDrop = 2
                 Settings.Save()
                 AppForms.MainForm.ResetToolStripMenuItem.PerformClick()
                 ' Reset restarts the program, so the pump waits until the window is back and the
                 ' English language file has been written again.
                 Assert.True(Pump(Function() AppForms.MainForm.Visible AndAlso File.Exists(ProgramData & "/Languages/English.xml"), 15))
                 Assert.Equal(0, Settings.MainDragDrop)
                 Assert.True(File.Exists(ProgramData & "/ADB/adb.exe"))
             End Sub)
    End Sub

    <Fact>
    Public Sub PortableWritesSettingsBesideTheProgramAndOffRemovesThem()
        OnUi(Sub()
                 StartProgram()
                 Dim beside = Path.Combine(Application.StartupPath, "Setting.xml")
                 AppForms.MainForm.PortableToolStripMenuItem.PerformClick()
                 Assert.True(Settings.Portable)
                 Assert.StartsWith("<Settings>", File.ReadAllText(beside))
                 ' Turning portable on also removes the ProgramData folder; the second click turns
                 ' it off and deletes the file beside the program.
                 Assert.False(Directory.Exists(ProgramData))
                 AppForms.MainForm.PortableToolStripMenuItem.PerformClick()
                 Assert.False(Settings.Portable)
                 Assert.False(File.Exists(beside))
             End Sub)
    End Sub
End Class
