Imports System.Reflection

Public Class CompareFormTests
    ''' <summary>
    ''' Shared across every test in the process, so one timer answers dialogs for all of them; once
    ''' set it is never stopped or cleared, which makes the first AnswerDialogs call the only one
    ''' that starts anything.
    ''' </summary>
    Friend Shared _answering As Timer

    ''' <summary>From now on answers the program's modal dialogs on the UI thread: MessageForm with Yes
    ''' (else OK), any other dialog (start-up news, not-found log) is closed.</summary>
    Friend Shared Sub AnswerDialogs()
        ' Repeat calls from each test, and from CategoriesFormTests, return here, so no second
        ' timer is started that would click the same dialog twice.
        If _answering IsNot Nothing Then Return
        _answering = New Timer With {.Interval = 200}
        AddHandler _answering.Tick, Sub()
                                        ' Only forms shown with ShowDialog are touched; the
                                        ' non-modal MainForm and CompareForm stay open. ToArray
                                        ' takes a copy first, because Close removes the form from
                                        ' OpenForms while the loop is running.
                                        For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray()
                                            Dim m = TryCast(d, MessageForm)
                                            If m Is Nothing Then
                                                d.Close()
                                            ElseIf m.YesBTN.Visible Then
                                                m.YesBTN.PerformClick()
                                            Else
                                                m.OkBTN.PerformClick()
                                            End If
                                        Next
                                    End Sub
        _answering.Start()
    End Sub

    ''' <summary>Opens Compare from MainForm with the target folder as LastPath and drops the new files on the grid.</summary>
    Private Shared Function OpenCompare(target As String, method As Integer, exceptions As String, ParamArray newFiles As String()) As CompareForm
        ' The dialog timer is started before the program starts, so a dialog raised during
        ' start-up is already being answered.
        AnswerDialogs()
        StartProgram()
        ' These settings are written before the Compare button is clicked, so the form that click
        ' opens finds this target folder, method and exceptions path.
        Settings.LastPath = target
        Settings.CompareMethod = method
        ' With this off, the category test starts the check itself from the menu and waits on
        ' categoryWorker.
        Settings.AutoCheckCategory = False
        Settings.ExceptionsPath = exceptions
        AppForms.MainForm.Show()
        AppForms.MainForm.CompareBTN.PerformClick()
        Dim f = AppForms.CompareForm
        ' Builds the same payload Explorer gives a drop: FileDrop data holding the full paths,
        ' zero key state and position, and all effects allowed.
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, newFiles), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        ' Calls the form's private handler with the grid as sender, as a real drop on the grid
        ' would; a renamed handler makes GetMethod return Nothing and Invoke then throws.
        GetType(CompareForm).GetMethod("OnFormDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.DataGridView1, drop})
        Return f
    End Function

    ''' <summary>
    ''' Writes the file's own name as its content and returns the full path, so the result can go
    ''' straight into OpenCompare's list of dropped files.
    ''' </summary>
    Private Shared Function Touch(folder As String, name As String) As String
        File.WriteAllText(Path.Combine(folder, name), name)
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>
    ''' The click starts the worker; the Enabled check holds only because the button doubles as
    ''' Cancel while busy. The run then waits until the worker reports it is no longer busy.
    ''' </summary>
    Private Shared Sub Run(button As Button, worker As ComponentModel.BackgroundWorker)
        button.PerformClick()
        ' While the worker runs, the button reads Cancel and can be clicked.
        Assert.True(button.Enabled)
        Assert.True(Pump(Function() Not worker.IsBusy))
    End Sub

    ''' <summary>Column 1 (the matched old file) of each new file's row.</summary>
    Private Shared Function Matches(f As CompareForm) As Dictionary(Of String, String)
        ' Keyed by column 0, the dropped file's name without extension (e.g. "Notes v1.1"). Two
        ' rows with the same name would make ToDictionary throw. CStr of an empty cell gives
        ' Nothing, which is why unmatched rows are checked with IsNullOrEmpty.
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(1).Value))
    End Function

    <Fact>
    Public Sub ScanByLabelAndVersionMatchesNotesOnly()
        Dim target = NewFolder("compare-target"), incoming = NewFolder("compare-new")
        Touch(target, "Notes v1.0.apk") : Touch(target, "Maps v2.0.apk")
        OnUi(Sub()
                 ' Method 0 with plain-text files: "Notes v1.1" must pair with "Notes v1.0", same
                 ' label at another version, while Calc has no counterpart and Maps has no
                 ' incoming file.
                 Dim f = OpenCompare(target, 0, "", Touch(incoming, "Notes v1.1.apk"), Touch(incoming, "Calc v1.0.apk"))
                 Run(f.ScanButton, f.scanWorker)
                 Assert.Equal("Notes v1.0", Matches(f)("Notes v1.1"))
                 Assert.True(String.IsNullOrEmpty(Matches(f)("Calc v1.0")))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteStraightAfterTheScanRemovesOldNotesThenMovesTheNewOneIn()
        Dim target = NewFolder("compare-target"), incoming = NewFolder("compare-new")
        Touch(target, "Notes v1.0.apk") : Touch(target, "Maps v2.0.apk")
        OnUi(Sub()
                 Dim f = OpenCompare(target, 0, "", Touch(incoming, "Notes v1.1.apk"), Touch(incoming, "Calc v1.0.apk"))
                 Run(f.ScanButton, f.scanWorker)
                 Run(f.DeleteButton, f.deleteWorker)
                 ' The move follows the delete without a click, so it may not have started when
                 ' deleteWorker ends. Waiting for the moved file as well as an idle moveWorker
                 ' keeps the check from passing too early.
                 Assert.True(Pump(Function() File.Exists(Path.Combine(target, "Notes v1.1.apk")) AndAlso Not f.moveWorker.IsBusy))
                 Assert.False(File.Exists(Path.Combine(target, "Notes v1.0.apk")))
                 Assert.False(File.Exists(Path.Combine(incoming, "Notes v1.1.apk")))
                 ' Calc had no match, so it stays in the incoming folder, and the unmatched Maps
                 ' in the target is left alone.
                 Assert.True(File.Exists(Path.Combine(incoming, "Calc v1.0.apk")))
                 Assert.True(File.Exists(Path.Combine(target, "Maps v2.0.apk")))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ScanByPackageNameMatchesTheSamePackageUnderAnotherFileNameAlsoInASubfolder()
        Dim target = NewFolder("compare-target-id"), incoming = NewFolder("compare-new-id")
        TestApk.Make(target, "Notes v1.0.apk", "com.example.notes", "Notes", "1.0", "1")
        TestApk.Make(target, "Maps v2.0.apk", "com.example.maps", "Maps", "2.0", "2")
        ' Racer sits in a "games" subfolder, so its match shows that the scan looks below the
        ' target folder's top level.
        TestApk.Make(Directory.CreateDirectory(Path.Combine(target, "games")).FullName, "Racer v3.0.apk", "com.example.racer", "Racer", "3.0", "3")
        Dim newNotes = TestApk.Make(incoming, "notes-latest.apk", "com.example.notes", "Notes", "1.1", "2")
        Dim calc = TestApk.Make(incoming, "Calc v1.0.apk", "com.example.calc", "Calc", "1.0", "1")
        Dim racer = TestApk.Make(incoming, "Racer v3.1.apk", "com.example.racer", "Racer", "3.1", "4")
        OnUi(Sub()
                 ' Method 2 matches real packages: notes-latest.apk has a different file name from
                 ' its match but the same package. The cache is cleared first, so the scan reads
                 ' each package anew.
                 Dim f = OpenCompare(target, 2, "", newNotes, calc, racer)
                 f.ClearCacheToolStripMenuItem.PerformClick()
                 Run(f.ScanButton, f.scanWorker)
                 Assert.Equal("Notes v1.0", Matches(f)("notes-latest"))
                 Assert.Equal("Racer v3.0", Matches(f)("Racer v3.1"))
                 Assert.True(String.IsNullOrEmpty(Matches(f)("Calc v1.0")))
                 ' After the scan, the cache holds one "path|package" line per target file, e.g.
                 ' the full path of Notes v1.0.apk followed by "|com.example.notes".
                 Assert.Contains(target & "\Notes v1.0.apk|com.example.notes", File.ReadAllLines(ProgramData & "/Cache.Chache"))
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub RefreshKeepsTheListsForAMissingFolderAndOffersCopyForTheListedFiles()
        Dim target = NewFolder("compare-target-refresh"), incoming = NewFolder("compare-new-refresh")
        Touch(target, "Notes v1.0.apk")
        OnUi(Sub()
                 Dim f = OpenCompare(target, 0, "", Touch(incoming, "Notes v1.1.apk"))
                 f.PathTextBox.Text = Path.Combine(target, "gone")
                 ' Refreshing against a folder that does not exist keeps the result list that was
                 ' already loaded instead of emptying it.
                 f.ToolStripMenuItem4.PerformClick()
                 Assert.Equal({"Notes v1.0"}, f.ResultList.Items.Cast(Of String).ToArray())
                 ' Copy is off, as a run leaves it when the target folder is missing.
                 f.CopyBTN.Enabled = False
                 f.PathTextBox.Text = target
                 f.ToolStripMenuItem4.PerformClick()
                 Assert.True(f.CopyBTN.Enabled AndAlso f.MoveBTN.Enabled)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub CategoryCheckFilesTheApkUnderItsCategoryFolder()
        Dim target = NewFolder("compare-target-cat"), incoming = NewFolder("compare-new-cat")
        Dim tools = TestApk.Make(incoming, "Tools v1.0.apk", "com.example.tools", "Tools", "1.0", "1")
        OnUi(Sub()
                 Dim f = OpenCompare(target, 0, "", tools)
                 f.DataGridView1.SelectAll()
                 ' The check runs on the selected rows and writes the category path into column 2,
                 ' here "Applications\Tools".
                 f.CheckToolStripMenuItem1.PerformClick()
                 Assert.True(Pump(Function() Not f.categoryWorker.IsBusy))
                 Assert.Equal("Applications\Tools", f.DataGridView1.Item(2, 0).Value)
                 Run(f.CopyBTN, f.copyWorker)
                 Assert.True(File.Exists(Path.Combine(target, "Applications", "Tools", "Tools v1.0.apk")))
                 ' The copy is removed, so the later assertion shows that the move, too, files the
                 ' APK under the category folder rather than finding the copy.
                 File.Delete(Path.Combine(target, "Applications", "Tools", "Tools v1.0.apk"))
                 f.DataGridView1.SelectAll()
                 Run(f.MoveBTN, f.moveWorker)
                 Assert.True(File.Exists(Path.Combine(target, "Applications", "Tools", "Tools v1.0.apk")))
                 ' Unlike the copy, the move leaves no file at the incoming path.
                 Assert.False(File.Exists(tools))
                 f.Close()
             End Sub)
    End Sub
End Class

Public Class CategoriesFormTests
    <Fact>
    Public Sub EditedNamesAndOptionsDecideTheCategoryFolder()
        OnUi(Sub()
                 CompareFormTests.AnswerDialogs()
                 StartProgram()
                 Dim f = AppForms.CategoriesForm
                 f.Show()
                 ' The colon typed into the name does not reach the stored name, which is the 32nd
                 ' entry (index 31) of the pipe-separated list.
                 f.ToolsInput.Text = "Utili:ties"
                 f.AppMainCheck.Checked = False
                 ' Closing the form is what stores the edits; the assertions read Settings only
                 ' after it.
                 f.Close()
                 Assert.Equal("Utilities", Settings.CategoriesName.Split("|"c)(31))
                 ' With AppMainCheck cleared, the category is just "Utilities", with no
                 ' "Applications\" folder in front as in the Compare category test.
                 Assert.Equal("Utilities", CategoryClass.Search("com.example.tools"))
             End Sub)
    End Sub
End Class
