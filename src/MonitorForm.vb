Imports System.IO
Imports System.ComponentModel
Imports System.Xml
Imports Ionic.Zip
Imports Microsoft.Win32
Imports NUnrar.Archive
Imports NUnrar.Common
''' <summary>
''' Watches the monitoring directory and queues each reported path in DataGridView2. Timer1 moves
''' the queued paths into DataGridView1, which BackgroundWorker1 drains. It renames APK files from a
''' pattern and can extract APKs out of RAR and ZIP archives. It writes every result as a
''' timestamped line in logsText.
''' </summary>
Public Class MonitorForm
    ''' <summary>
    ''' Load creates this only when the monitoring directory exists, so it can still be Nothing;
    ''' that is why FormClosing checks it first.
    ''' </summary>
    Public watchfolder As IO.FileSystemWatcher
    ''' <summary>
    ''' Holds the non-empty lines of the ManualList file, each read as "package,label". The lines
    ''' are loaded in Load and loaded again in DoWork when the file's last write time changes.
    ''' </summary>
    Dim DirectoryFiles As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Load fills in its start info (cmd.exe, in ADBpath, with redirected UTF-8 output) only when
    ''' monitoring is enabled.
    ''' </summary>
    Dim ADB As New Process
    Dim RdADB As System.IO.StreamWriter
    Dim ADBtoRead As System.IO.StreamReader
    Dim ADBdata As String
    ''' <summary>
    ''' Both delegate types are passed to Me.Invoke from the watcher threads and the worker thread,
    ''' so grid and log changes run on the UI thread.
    ''' </summary>
    Public Delegate Sub UpdateNewFiles(ByVal Path As String, ByVal Added As Boolean)
    Public Delegate Sub UpdateLogText(ByVal Text As String)
    Dim updatenewsDelegate As New UpdateNewFiles(AddressOf UpdateNews)
    Dim updatelogsDelegate As New UpdateLogText(AddressOf UpdateLogs)
    ''' <summary>
    ''' Read by DataGridView1_RowsAdded to pick which form to reopen, then reset to "" once it has
    ''' acted.
    ''' </summary>
    Public TargetForm As String
    ''' <summary>
    ''' Last write time of the ManualList file when it was last read; DoWork reloads DirectoryFiles
    ''' only when the file's time differs from this.
    ''' </summary>
    Dim LatestManualLastWriteTime As DateTime
    ''' <summary>
    ''' Stops watcher events so no callback tries to Invoke onto a form that is closing.
    ''' </summary>
    Private Sub MonitorForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.watchfolder IsNot Nothing Then Me.watchfolder.EnableRaisingEvents = False
    End Sub

    ''' <summary>
    ''' Applies the translations from the language XML file, then builds the folder watcher and, if
    ''' monitoring is on, turns it on and loads the manual list.
    ''' </summary>
    Private Sub MonitorForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Fixes the minimum size at the designer size before the form is minimized.
        Me.MinimumSize = Me.Size
        Me.WindowState = FormWindowState.Minimized

        Me.ContextMenuStrip1.RightToLeft = Me.RightToLeft
        Dim folderlang As New XmlDocument
        ' The language file sits under ProgramData on the Windows drive, found from the first two
        ' characters of Windir: "C:\Windows" gives "C:". "And" evaluates both sides, so the file
        ' check runs even when no language is set.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            ' A load failure is swallowed; folderlang then has no document element, every lookup
            ' below throws and is caught, and each control keeps its designer text.
            Try
                folderlang.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            Try
                ' Each translation is the child element named after the control, inside the
                ' element named after this form (Me.Name).
                Me.Text = folderlang.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception
            End Try
            ' Top-level controls are handled by type: children of a TableLayoutPanel one level
            ' deep, a MenuStrip down to four menu levels, and anything else directly.
            For Each Cont As Control In Me.Controls
                If Cont.GetType Is GetType(TableLayoutPanel) Then
                    For Each sCont As Control In Cont.Controls
                        Try
                            sCont.Text = folderlang.DocumentElement(Me.Name)(sCont.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                Else
                    If Cont.GetType Is GetType(MenuStrip) Then
                        For i As Integer = 0 To Me.MainMenuStrip.Items.Count - 1
                            ' ToolStripTextBox items are skipped because the cast to
                            ' ToolStripMenuItem below would fail for them.
                            If Me.MainMenuStrip.Items(i).GetType IsNot GetType(ToolStripTextBox) Then
                                Dim ToolItems As ToolStripMenuItem = Me.MainMenuStrip.Items(i)
                                Try
                                    ToolItems.Text = folderlang.DocumentElement(Me.Name)(ToolItems.Name).InnerText
                                Catch ex As Exception
                                End Try
                                For o As Integer = 0 To ToolItems.DropDownItems.Count - 1
                                    If ToolItems.DropDownItems(o).GetType IsNot GetType(ToolStripTextBox) Then
                                        Dim SubToolItems As ToolStripMenuItem = ToolItems.DropDownItems(o)
                                        Try
                                            SubToolItems.Text = folderlang.DocumentElement(Me.Name)(SubToolItems.Name).InnerText
                                        Catch ex As Exception
                                        End Try
                                        For Each drop As ToolStripMenuItem In SubToolItems.DropDownItems
                                            Try
                                                drop.Text = folderlang.DocumentElement(Me.Name)(drop.Name).InnerText
                                            Catch ex As Exception
                                            End Try
                                            For Each drop2 As ToolStripMenuItem In drop.DropDownItems
                                                Try
                                                    drop2.Text = folderlang.DocumentElement(Me.Name)(drop2.Name).InnerText
                                                Catch ex As Exception
                                                End Try
                                            Next
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    Else
                        Try
                            Cont.Text = folderlang.DocumentElement(Me.Name)(Cont.Name).InnerText
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
            ' The context menu is translated three levels deep in the same way as the main menu.
            For Each nitem As ToolStripMenuItem In Me.ContextMenuStrip1.Items
                Try
                    nitem.Text = folderlang.DocumentElement(Me.Name)(nitem.Name).InnerText
                Catch ex As Exception
                End Try
                For Each nsubitem As ToolStripMenuItem In nitem.DropDownItems
                    Try
                        nsubitem.Text = folderlang.DocumentElement(Me.Name)(nsubitem.Name).InnerText
                    Catch ex As Exception
                    End Try
                    For Each nsubsubitem As ToolStripMenuItem In nsubitem.DropDownItems
                        Try
                            nsubsubitem.Text = folderlang.DocumentElement(Me.Name)(nsubsubitem.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Next
            ' Copies each name in VarNames with its translated text into LocalLanguage, the table
            ' that GetLocalizedText searches for log messages.
            For i As Integer = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(i).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = folderlang.DocumentElement(Me.Name)(VarNames.Items(i)).InnerText
                Catch ex As Exception
                End Try
            Next
        End If
        ' If the monitoring directory is missing, no watcher is made and nothing is ever queued.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.MonitoringDirectory) Then
            watchfolder = New IO.FileSystemWatcher
            watchfolder.Path = My.Settings.MonitoringDirectory
            ' Only directory-name, file-name and attribute changes are watched. Changed therefore
            ' fires for attribute changes, not for content writes, since LastWrite is not in the
            ' filter.
            watchfolder.NotifyFilter = IO.NotifyFilters.DirectoryName
            watchfolder.NotifyFilter = watchfolder.NotifyFilter Or IO.NotifyFilters.FileName
            watchfolder.NotifyFilter = watchfolder.NotifyFilter Or IO.NotifyFilters.Attributes
            ' Created and Changed share one handler, so a file that raises both is queued twice.
            AddHandler watchfolder.Created, AddressOf logs
            AddHandler watchfolder.Changed, AddressOf logs
            AddHandler watchfolder.Renamed, AddressOf logrename
            ' The watcher exists either way; this setting only decides whether it raises events.
            If My.Settings.Monitoring Then
                Me.watchfolder.EnableRaisingEvents = True
                Me.ADB.StartInfo.CreateNoWindow = True
                Me.ADB.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
                Me.ADB.StartInfo.WorkingDirectory = My.Settings.ADBpath
                Me.ADB.StartInfo.RedirectStandardInput = True
                Me.ADB.StartInfo.RedirectStandardOutput = True
                Me.ADB.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
                Me.ADB.StartInfo.UseShellExecute = False
                ' The start line is written only into an empty log.
                If logsText.Text = "" Then logsText.Text += TimeString & "  [" & GetLocalizedText("StartVar", "Service Started") & "]" & vbNewLine
                ' Lines are compared with Nothing, which VB treats as "", so blank lines are
                ' dropped. The file time is stored so DoWork can tell when the list has been
                ' edited.
                If My.Computer.FileSystem.FileExists(My.Settings.ManualList) Then
                    DirectoryFiles.Clear()
                    Dim manual As New StreamReader(My.Settings.ManualList)
                    Do Until manual.EndOfStream
                        Dim Fil As String = manual.ReadLine
                        If Fil <> Nothing Then DirectoryFiles.Add(Fil)
                    Loop
                    manual.Close()
                    LatestManualLastWriteTime = My.Computer.FileSystem.GetFileInfo(My.Settings.ManualList).LastWriteTime
                End If
            Else

                ' Monitoring is off, so the watcher stays silent and the queue remains empty.
                Me.watchfolder.EnableRaisingEvents = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on a watcher thread. Invoke with Added=True makes UpdateNews append the path to the
    ''' staging grid DataGridView2 on the UI thread.
    ''' </summary>
    Private Sub logs(source As Object, e As FileSystemEventArgs)
        If e.ChangeType = IO.WatcherChangeTypes.Created Or e.ChangeType = IO.WatcherChangeTypes.Changed Then
            Me.Invoke(updatenewsDelegate, e.FullPath, True)
        End If
    End Sub
    ''' <summary>
    ''' Queues the new path only when the old name did not end in .apk, .zip or .rar, compared
    ''' case-insensitively. "a.tmp" renamed to "a.apk" is queued, but "x.apk" renamed to "y.apk" is
    ''' not, so the worker's own renames are not fed back into the queue.
    ''' </summary>
    Public Sub logrename(source As Object, e As RenamedEventArgs)
        If System.IO.Path.GetExtension(e.OldFullPath).ToLower <> ".apk" And System.IO.Path.GetExtension(e.OldFullPath).ToLower <> ".zip" And System.IO.Path.GetExtension(e.OldFullPath).ToLower <> ".rar" Then
            Me.Invoke(updatenewsDelegate, e.FullPath, True)
        End If
    End Sub

    ''' <summary>
    ''' Saves the log as UTF-8 text, replacing any existing file; nothing happens when the log is
    ''' empty.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim sf As New SaveFileDialog
        sf.Filter = "txt files|*.txt"
        If logsText.Text <> String.Empty Then
            If sf.ShowDialog() = DialogResult.OK Then
                Dim fileWriter As StreamWriter

                fileWriter = New StreamWriter(sf.FileName, False, System.Text.Encoding.UTF8)

                fileWriter.Write(logsText.Text)

                fileWriter.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the form fully (opacity, taskbar, visibility). The tray icon appears only when none of
    ''' the listed tool forms is open.
    ''' </summary>
    Private Sub BackToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BackToolStripMenuItem.Click
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Visible = False
        Dim CheckExists As Boolean = False
        Try
            ' Open forms are matched by Name against each tool form's default instance; the first
            ' match stops the search.
            For i As Integer = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms(i).Name = InstallForm.Name Then
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = RenameForm.Name Then
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = CompareForm.Name Then
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = SearchForm.Name Then
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = BackupForm.Name Then
                    CheckExists = True
                    Exit For
                End If
            Next
            If Not CheckExists Then
                Me.Notif.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Exit works by closing StartForm rather than this form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        StartForm.Close()
    End Sub

    ''' <summary>
    ''' Same action as left-clicking the tray icon.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        StopMonitor()
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Worker thread. It takes row 0 of DataGridView1, handles it by extension (.apk renamed, .rar
    ''' or .zip extracted), then asks the UI thread to remove that row, and repeats until the grid
    ''' is empty.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim UnwantedFolder As String = My.Settings.ZipExcludes
        ' Comma-separated exclusion list. Items starting with "." are file extensions; other items
        ' are compared against whole entry paths. Items are not trimmed, so in ".txt, a.txt" the
        ' second item is " a.txt" with a leading space.
        Dim ZipExceptions() As String = UnwantedFolder.Split(",")
        ' Reloads the manual list only when the file has changed since it was last read.
        If My.Computer.FileSystem.FileExists(My.Settings.ManualList) Then
            If My.Computer.FileSystem.GetFileInfo(My.Settings.ManualList).LastWriteTime <> LatestManualLastWriteTime Then
                DirectoryFiles.Clear()
                Dim manual As New StreamReader(My.Settings.ManualList)
                Do Until manual.EndOfStream
                    Dim Fil As String = manual.ReadLine
                    If Fil <> Nothing Then DirectoryFiles.Add(Fil)
                Loop
                manual.Close()
                LatestManualLastWriteTime = My.Computer.FileSystem.GetFileInfo(My.Settings.ManualList).LastWriteTime
            End If
        End If
        ' The row count is checked each pass, so rows that Timer1 adds while this runs are handled
        ' in the same run.
        Do While DataGridView1.Rows.Count > 0
            Dim ExtractError As Boolean = False
            ' An empty cell is skipped, but its row is still removed at the end of the pass.
            If DataGridView1.Item(0, 0).Value = Nothing Then
            ElseIf System.IO.Path.GetExtension(DataGridView1.Item(0, 0).Value).ToLower = ".apk" Then

                ' An empty result counts as failure. Otherwise the "|"-separated fields are used
                ' by position: label, English label, package, version, version code.
                Dim RenameResult As String = RenameClass.Rename(DataGridView1.Item(0, 0).Value).ToString
                If RenameResult = "" Then
                    ExtractError = True
                Else
                    Dim result() As String = RenameResult.Split("|")
                    If result.Length > 1 Then

                        ' Fills the placeholders of MonitorPattern. With the pattern
                        ' "<Package>_<Version>" and the result "App|App|com.x.y|1.2|12", the new
                        ' name is "com.x.y_1.2".
                        Dim NewName As String = My.Settings.MonitorPattern
                        Dim FileName As String
                        NewName = NewName.Replace("<Label>", result(0))
                        NewName = NewName.Replace("<LabelEn>", result(1))
                        NewName = NewName.Replace("<Package>", result(2))
                        NewName = NewName.Replace("<Version>", result(3))
                        NewName = NewName.Replace("<VersionCode>", result(4))
                        ' The manual label comes from the first DirectoryFiles line whose text
                        ' before its first comma equals the package; everything after that comma
                        ' is the label. "com.x.y,My App" gives "My App". When no line matches, the
                        ' label from RenameClass is used.
                        If InStr(My.Settings.MonitorPattern, "<ManualLabel>") > 0 Then
                            Dim result3 As String = Nothing
                            For i As Integer = 0 To Me.DirectoryFiles.Count - 1
                                If InStr(Me.DirectoryFiles(i), ",") > 0 AndAlso Mid(Me.DirectoryFiles(i), 1, InStr(Me.DirectoryFiles(i), ",") - 1) = result(2) Then
                                    result3 = Mid(Me.DirectoryFiles(i), InStr(Me.DirectoryFiles(i), ",") + 1)
                                    Exit For
                                End If
                            Next
                            If result3 = Nothing Then
                                result3 = result(0)
                            End If
                            NewName = NewName.Replace("<ManualLabel>", result3)
                        End If
                        If NewName <> Nothing Then
                            ' A file that already has the target name is left alone, which also
                            ' keeps a duplicate queue entry from doing anything.
                            If System.IO.Path.GetFileNameWithoutExtension(DataGridView1.Item(0, 0).Value) <> NewName Then
                                ' With Overwrite off, MoveFile replaces any existing file of the
                                ' new name without asking.
                                If My.Settings.Overwrite = False Then
                                    Try
                                        My.Computer.FileSystem.MoveFile(DataGridView1.Item(0, 0).Value, System.IO.Path.GetDirectoryName(DataGridView1.Item(0, 0).Value) & "\" & NewName & ".apk", True)
                                    Catch ex As Exception
                                        ExtractError = True
                                    End Try
                                Else
                                    Try
                                        ' The program asks itself (the shell's question of UIOption.AllDialogs does not come on Mono); No keeps both files.
                                        If My.Computer.FileSystem.FileExists(System.IO.Path.GetDirectoryName(DataGridView1.Item(0, 0).Value) & "\" & NewName & ".apk") AndAlso Me.Invoke(New Func(Of MsgBoxResult)(Function() MsgBox(NewName & ".apk ?", MsgBoxStyle.YesNo, Text))) = MsgBoxResult.No Then Throw New IOException(NewName)
                                        ' Reached when there is no existing target or the user
                                        ' answered Yes; the existing file is replaced.
                                        My.Computer.FileSystem.MoveFile(DataGridView1.Item(0, 0).Value, System.IO.Path.GetDirectoryName(DataGridView1.Item(0, 0).Value) & "\" & NewName & ".apk", True)
                                    Catch ex As Exception
                                        ' The IOException thrown on a No answer lands here too, so
                                        ' the file is not renamed and nothing is logged.
                                        ExtractError = True
                                    End Try
                                End If
                                ' Logs the old name and the new one, only when the move succeeded.
                                If Not ExtractError Then Me.Invoke(updatelogsDelegate, TimeString & "  [" & System.IO.Path.GetFileNameWithoutExtension(DataGridView1.Item(0, 0).Value) & "] " & GetLocalizedText("RenamedToVar", "renamed to") & " [" & NewName & "]")
                            End If
                        End If
                    End If
                End If 'Rename

            ElseIf System.IO.Path.GetExtension(DataGridView1.Item(0, 0).Value).ToLower = ".rar" Then 'Extract rar
                If My.Settings.AutoExtract Then
                    ' Skips archives that are gone or bigger than ExcludeSize megabytes; a value
                    ' of 0 turns the size limit off. ExcludeSize 50 allows up to 52,428,800 bytes.
                    If Not My.Computer.FileSystem.FileExists(DataGridView1.Item(0, 0).Value) OrElse (My.Settings.ExcludeSize > 0 AndAlso My.Settings.ExcludeSize * 1024 * 1024 < My.Computer.FileSystem.GetFileInfo(DataGridView1.Item(0, 0).Value).Length) Then
                    Else
                        ' breakextract marks excluded content, cancel records whether the current
                        ' entry succeeded, Extracted means at least one APK was found, and
                        ' MoveFaild means some entry failed or was refused.
                        Dim breakextract As Boolean = False
                        Dim cancel As Boolean = True
                        Dim Extracted As Boolean = False
                        Dim MoveFaild As Boolean = False
                        Dim Afs As FileStream = Nothing
                        Try
                            Afs = File.OpenRead(DataGridView1.Item(0, 0).Value)
                            Dim selectedEntries As List(Of RarArchiveEntry) = New List(Of RarArchiveEntry)()
                            Dim archive As RarArchive = RarArchive.Open(Afs)
                            ' First pass: APK entries are collected; any other entry can veto the
                            ' whole archive. Exit For in the directory case leaves the entry scan,
                            ' while Exit For in the exclusion match leaves only the inner loop;
                            ' breakextract is already set either way.
                            For Each entry As RarArchiveEntry In archive.Entries
                                If System.IO.Path.GetExtension(entry.FilePath).ToLower = ".apk" Then
                                    selectedEntries.Add(entry)
                                    Extracted = True
                                Else
                                    If entry.IsDirectory Then
                                        If My.Settings.ZipExcludeDirectory Then
                                            breakextract = True
                                            Exit For
                                        End If
                                    End If
                                    For i As Integer = 0 To ZipExceptions.Length - 1
                                        ' Extension items apply only to files. Other items must
                                        ' equal the entry's full path, case-insensitively:
                                        ' "Readme.TXT" matches the entry "readme.txt" but not
                                        ' "docs\readme.txt".
                                        If ZipExceptions(i).StartsWith(".") Then
                                            If entry.IsDirectory = False Then
                                                If ZipExceptions(i).ToString.ToLower = System.IO.Path.GetExtension(entry.FilePath).ToLower Then
                                                    breakextract = True
                                                    Exit For
                                                End If
                                            End If
                                        ElseIf ZipExceptions(i).ToString.ToLower = entry.FilePath.ToLower Then
                                            breakextract = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            If Not breakextract Then
                                Try
                                    ' Second pass: extracts each collected APK straight into the
                                    ' monitoring directory, where the watcher then queues it for
                                    ' renaming.
                                    For Each entry As RarArchiveEntry In selectedEntries
                                        cancel = True
                                        ' Entries whose path would resolve outside the monitoring
                                        ' directory are refused and counted as failures, so the
                                        ' archive is kept.
                                        If Not IsInsideFolder(My.Settings.MonitoringDirectory, entry.FilePath) Then
                                            cancel = False
                                            MoveFaild = True
                                            Continue For
                                        End If
                                        ' Deletes an existing file before extracting. The path
                                        ' follows ExtractWithFolder so it matches where the entry
                                        ' will be written; deletion errors are ignored.
                                        If My.Settings.OverwriteExtract Then
                                            Try
                                                Dim ExistingPath As String = My.Settings.MonitoringDirectory + "\" + If(My.Settings.ExtractWithFolder, entry.FilePath, System.IO.Path.GetFileName(entry.FilePath))
                                                If My.Computer.FileSystem.FileExists(ExistingPath) Then
                                                    My.Computer.FileSystem.DeleteFile(ExistingPath)
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        End If
                                        If My.Settings.ExtractWithFolder = False Then
                                            Try
                                                entry.WriteToDirectory(My.Settings.MonitoringDirectory, ExtractOptions.None)
                                                ' The written file's length must equal the entry's
                                                ' size; on a mismatch the partial file is deleted
                                                ' and the entry counts as failed.
                                                If My.Computer.FileSystem.GetFileInfo(My.Settings.MonitoringDirectory + "\" + System.IO.Path.GetFileName(entry.FilePath)).Length <> entry.Size Then
                                                    cancel = False
                                                    MoveFaild = True
                                                    Try
                                                        My.Computer.FileSystem.DeleteFile(My.Settings.MonitoringDirectory + "\" + System.IO.Path.GetFileName(entry.FilePath))
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Catch ex As Exception
                                                cancel = False
                                                MoveFaild = True
                                            End Try
                                        Else

                                            Try
                                                ' Keeps the entry's folder structure under the
                                                ' monitoring directory.
                                                entry.WriteToDirectory(My.Settings.MonitoringDirectory, ExtractOptions.ExtractFullPath)
                                                If My.Computer.FileSystem.GetFileInfo(My.Settings.MonitoringDirectory + "\" + entry.FilePath).Length <> entry.Size Then
                                                    cancel = False
                                                    MoveFaild = True
                                                    Try
                                                        My.Computer.FileSystem.DeleteFile(My.Settings.MonitoringDirectory + "\" + entry.FilePath)
                                                        Try
                                                            ' Removes the entry's own folder only if it is now
                                                            ' empty; parent folders and any error are left
                                                            ' alone.
                                                            My.Computer.FileSystem.DeleteDirectory(System.IO.Path.GetDirectoryName(My.Settings.MonitoringDirectory + "\" + entry.FilePath), FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                                                        Catch ex As Exception
                                                        End Try
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Catch ex As Exception
                                                cancel = False
                                                MoveFaild = True

                                            End Try

                                        End If
                                        ' One log line for each entry that was extracted and
                                        ' passed its check.
                                        If cancel Then
                                            Me.Invoke(updatelogsDelegate, TimeString & "  [" & System.IO.Path.GetFileName(entry.FilePath) & "] " & GetLocalizedText("ExtractedVar", "Extracted"))
                                        End If
                                    Next
                                Catch ex As Exception
                                    MoveFaild = True
                                End Try

                            Else
                                ' Excluded content: the archive is marked failed and not
                                ' extracted, so it is never removed.
                                MoveFaild = True
                                Extracted = False
                            End If
                            ' The read stream is closed before the archive can be deleted below.
                            Afs.Close()
                            ' The source archive goes to the Recycle Bin only if at least one APK
                            ' was found and every selected entry succeeded.
                            If Extracted And Not MoveFaild Then
                                If My.Settings.RemoveAfterExtract Then
                                    Dim DelCancel As Boolean = False
                                    Try
                                        My.Computer.FileSystem.DeleteFile(DataGridView1.Item(0, 0).Value, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                    Catch ex As Exception
                                        DelCancel = True
                                    End Try
                                    If DelCancel = False Then Me.Invoke(updatelogsDelegate, TimeString & "  [" & System.IO.Path.GetFileName(DataGridView1.Item(0, 0).Value) & "] " & GetLocalizedText("zipRemoved", "Removed"))
                                End If
                            End If

                        Catch ex As Exception
                            ' Any error while opening or reading the archive leaves it in place,
                            ' closes the stream and logs nothing.
                            If Afs IsNot Nothing Then Afs.Close()
                        End Try
                    End If

                End If
            ElseIf System.IO.Path.GetExtension(DataGridView1.Item(0, 0).Value).ToLower = ".zip" Then


                ' ZIP archives follow the same two-pass flow as RAR, using Ionic.Zip.
                If My.Settings.AutoExtract Then
                    If Not My.Computer.FileSystem.FileExists(DataGridView1.Item(0, 0).Value) OrElse (My.Settings.ExcludeSize > 0 AndAlso My.Settings.ExcludeSize * 1024 * 1024 < My.Computer.FileSystem.GetFileInfo(DataGridView1.Item(0, 0).Value).Length) Then
                    Else
                        Dim breakextract As Boolean = False
                        Dim cancel As Boolean = True
                        Dim Extracted As Boolean = False
                        Dim MoveFaild As Boolean = False
                        Dim Afs As FileStream = Nothing
                        Try
                            Afs = File.OpenRead(DataGridView1.Item(0, 0).Value)
                            Dim selected As List(Of ZipEntry) = New List(Of ZipEntry)()
                            ' Using disposes the ZipFile; the underlying stream is closed
                            ' separately after it.
                            Using archive As ZipFile = ZipFile.Read(Afs)
                                For Each entry As ZipEntry In archive.Entries
                                    If System.IO.Path.GetExtension(entry.FileName).ToLower = ".apk" Then
                                        selected.Add(entry)
                                        Extracted = True
                                    Else
                                        If entry.IsDirectory Then
                                            If My.Settings.ZipExcludeDirectory Then
                                                breakextract = True
                                                Exit For
                                            End If
                                        End If
                                        For i As Integer = 0 To ZipExceptions.Length - 1
                                            If ZipExceptions(i).StartsWith(".") Then
                                                If entry.IsDirectory = False Then
                                                    If ZipExceptions(i).ToString.ToLower = System.IO.Path.GetExtension(entry.FileName).ToLower Then
                                                        breakextract = True
                                                        Exit For
                                                    End If
                                                End If
                                            ElseIf ZipExceptions(i).ToString.ToLower = entry.FileName.ToLower.Replace("/", "") Then
                                                breakextract = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next
                                If Not breakextract Then
                                    Try

                                        For Each entry As ZipEntry In selected
                                            cancel = True
                                            If Not IsInsideFolder(My.Settings.MonitoringDirectory, entry.FileName) Then
                                                cancel = False
                                                MoveFaild = True
                                                Continue For
                                            End If
                                            ' Flattening is set on the archive before each
                                            ' extraction so entries land either flat or in their
                                            ' folders, according to ExtractWithFolder.
                                            If My.Settings.ExtractWithFolder = False Then
                                                archive.FlattenFoldersOnExtract = True
                                            Else
                                                archive.FlattenFoldersOnExtract = False
                                            End If
                                            ' OverwriteExtract chooses between replacing and
                                            ' keeping an existing file of the same name.
                                            If My.Settings.OverwriteExtract Then
                                                Try
                                                    entry.Extract(My.Settings.MonitoringDirectory, ExtractExistingFileAction.OverwriteSilently)

                                                Catch ex As Exception
                                                    cancel = False
                                                    MoveFaild = True
                                                End Try
                                            Else
                                                Try
                                                    entry.Extract(My.Settings.MonitoringDirectory, ExtractExistingFileAction.DoNotOverwrite)
                                                Catch ex As Exception
                                                    cancel = False
                                                    MoveFaild = True
                                                End Try
                                            End If
                                            If cancel Then
                                                Me.Invoke(updatelogsDelegate, TimeString & "  [" & System.IO.Path.GetFileName(entry.FileName) & "] " & GetLocalizedText("ExtractedVar", "Extracted"))
                                            End If
                                        Next
                                    Catch ex As Exception
                                        MoveFaild = True
                                    End Try
                                Else
                                    MoveFaild = True
                                    Extracted = False
                                End If
                            End Using
                            ' Closed after the ZipFile is disposed and before the archive may be
                            ' deleted.
                            Afs.Close()
                            If Extracted And Not MoveFaild Then
                                If My.Settings.RemoveAfterExtract Then
                                    Dim DelCancel As Boolean = False
                                    Try
                                        My.Computer.FileSystem.DeleteFile(DataGridView1.Item(0, 0).Value, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                    Catch ex As Exception
                                        DelCancel = True
                                    End Try
                                    If DelCancel = False Then Me.Invoke(updatelogsDelegate, TimeString & "  [" & System.IO.Path.GetFileName(DataGridView1.Item(0, 0).Value) & "] " & GetLocalizedText("zipRemoved", "Removed"))
                                End If
                            End If

                        Catch ex As Exception
                            If Afs IsNot Nothing Then Afs.Close()
                        End Try
                    End If

                End If
            End If
            ' UpdateNews with Added=False removes row 0 on the UI thread, which moves the loop on;
            ' any Invoke error is swallowed.
            Try
                Me.Invoke(updatenewsDelegate, "Done", False)
            Catch ex As Exception

            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns; refreshes a DirectoryInfo for the monitoring
    ''' directory and ignores errors.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            Dim directory As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.MonitoringDirectory)
            directory.Refresh()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Searches LocalLanguage's first column in order and returns the matching second cell. When no
    ''' name matches, or the table is empty because no language file loaded, it returns defaultText.
    ''' </summary>
    Private Function GetLocalizedText(ByVal varName As String, ByVal defaultText As String) As Object
        For i As Integer = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, i).Value = varName Then
                Return LocalLanguage.Item(1, i).Value
            End If
        Next
        Return defaultText
    End Function
    ''' <summary>
    ''' Returns True only if entryPath, combined with baseFolder, resolves inside it. The root gets
    ''' exactly one trailing separator, so "C:\Mon" does not accept "C:\Monitor2\x". The entry
    ''' "..\a.apk" resolves to "C:\a.apk" and is refused. Paths that make GetFullPath throw also
    ''' give False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal entryPath As String) As Boolean
        Try
            Dim root As String = System.IO.Path.GetFullPath(baseFolder).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            ' A rooted entryPath makes Combine return it unchanged, so absolute entry paths are
            ' checked as they are.
            Dim target As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(root, entryPath))
            Return target.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub VarNames_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles VarNames.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Handles GotFocus despite its name; it moves the caret back to the end of the log.
    ''' </summary>
    Private Sub LogsText_LostFocus(sender As Object, e As System.EventArgs) Handles logsText.GotFocus
        logsText_TextChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Keeps the caret at the end so the newest log line stays in view after each append.
    ''' </summary>
    Private Sub logsText_TextChanged(sender As System.Object, e As System.EventArgs) Handles logsText.TextChanged
        logsText.SelectionStart = logsText.TextLength
        logsText.SelectionLength = 0
        logsText.Select()
        logsText.ScrollToCaret()
    End Sub
    ''' <summary>
    ''' Added=True stages a path in DataGridView2 for Timer1. Added=False writes the text into row 0
    ''' of DataGridView1 and then removes that row, which is how DoWork's queue is drained.
    ''' </summary>
    Public Sub UpdateNews(ByVal Path As String, ByVal Added As Boolean)
        If Added Then
            DataGridView2.Rows.Add(Path)
        Else
            Try
                ' The grid's placeholder new row cannot be removed, so it is left alone; an empty
                ' grid throws and the error is ignored.
                If DataGridView1.Rows(0).IsNewRow = False Then
                    DataGridView1.Item(0, 0).Value = Path
                    DataGridView1.Rows.RemoveAt(0)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Fires for every row Timer1 adds. If any tool form or the main form is open, nothing happens;
    ''' otherwise the form named by TargetForm is reopened, using DataGridView1.Tag as the file
    ''' path.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' With On Error Resume Next, a failing statement is skipped and the next one runs, so a
        ' partly failed branch can still clear Tag and TargetForm.
        On Error Resume Next
        Dim CheckExists As Boolean = False
        For i As Integer = 0 To Application.OpenForms.Count - 1
            If Application.OpenForms(i).Name = InstallForm.Name Then
                CheckExists = True
                Exit For
            ElseIf Application.OpenForms(i).Name = RenameForm.Name Then
                CheckExists = True
                Exit For
            ElseIf Application.OpenForms(i).Name = CompareForm.Name Then
                CheckExists = True
                Exit For
            ElseIf Application.OpenForms(i).Name = SearchForm.Name Then
                CheckExists = True
                Exit For
            ElseIf Application.OpenForms(i).Name = MainForm.Name Then
                CheckExists = True
                Exit For
            ElseIf Application.OpenForms(i).Name = BackupForm.Name Then
                CheckExists = True
                Exit For
            ElseIf Application.OpenForms(i).Name = HandleForm.Name Then
                CheckExists = True
                Exit For
            End If
        Next
        If CheckExists Then
            Exit Sub
        End If
        If TargetForm = RenameForm.Name Then

            ' Closed first so the default instance is built again and shown with the current
            ' right-to-left choice.
            RenameForm.Close()
            If StartForm.RTL.Checked = True Then

                RenameForm.RightToLeft = Windows.Forms.RightToLeft.Yes
            End If
            RenameForm.Show()
            ' The path is wrapped in quotes so spaces survive, and it is handed to a new process
            ' of this same executable as its argument.
            Process.Start(Application.ExecutablePath, """" & DataGridView1.Tag & """")
            DataGridView1.Tag = ""
            TargetForm = ""
        ElseIf TargetForm = InstallForm.Name Then

            InstallForm.Close()
            If StartForm.RTL.Checked = True Then

                InstallForm.RightToLeft = Windows.Forms.RightToLeft.Yes
            End If
            InstallForm.Show()
            Process.Start(Application.ExecutablePath, """" & DataGridView1.Tag & """")
            DataGridView1.Tag = ""
            TargetForm = ""
        ElseIf TargetForm = CompareForm.Name Then

            CompareForm.Close()
            If StartForm.RTL.Checked = True Then

                CompareForm.RightToLeft = Windows.Forms.RightToLeft.Yes
            End If
            CompareForm.Show()
            Process.Start(Application.ExecutablePath, """" & DataGridView1.Tag & """")
            DataGridView1.Tag = ""
            TargetForm = ""
        ElseIf TargetForm = MainForm.Name Or TargetForm = StartForm.Name Then

            MainForm.Close()
            If StartForm.RTL.Checked = True Then

                MainForm.RightToLeft = Windows.Forms.RightToLeft.Yes
            End If
            MainForm.Show()

            DataGridView1.Tag = ""
            TargetForm = ""
        Else
            ' The fallback acts only when Tag names an existing file; HandleForm receives the path
            ' in its Tag and this form's name as the sender.
            If My.Computer.FileSystem.FileExists(DataGridView1.Tag) Then

                HandleForm.Close()
                If StartForm.RTL.Checked = True Then

                    HandleForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                End If
                HandleForm.Tag = DataGridView1.Tag
                HandleForm.addressSender = Me.Name
                HandleForm.Show()
                DataGridView1.Tag = ""
                TargetForm = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends one line; the TextChanged handler then scrolls to it.
    ''' </summary>
    Public Sub UpdateLogs(ByVal Text As String)
        Me.logsText.Text += Text & vbNewLine
    End Sub



    ''' <summary>
    ''' One-shot timer tick: moves the staged paths into the work queue, clears the staging grid and
    ''' starts the worker if it is idle. Each row added here also fires DataGridView1_RowsAdded.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            Me.DataGridView1.Rows.Add(DataGridView2.Rows(i).Cells(0).Value)
        Next

        ' The count is fixed when the loop starts, so index 0 is removed that many times.
        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            DataGridView2.Rows.RemoveAt(0)
        Next
        ' When the worker is busy, its loop picks up the new rows on its own because it checks the
        ' row count again on each pass.
        If Not Me.BackgroundWorker1.IsBusy Then
            Me.BackgroundWorker1.RunWorkerAsync()
        End If
        Me.Timer1.Enabled = False
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' Restarts the timer on every staged row, so a burst of watcher events moves across in one
    ''' tick after the interval passes quietly. Duplicate paths are not removed.
    ''' </summary>
    Private Sub DataGridView2_RowsAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView2.RowsAdded
        Me.Timer1.Enabled = False
        Me.Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Brings the form back from the tray: visible, opaque, in the taskbar, normal size, with the
    ''' tray icon hidden.
    ''' </summary>
    Private Sub DetailsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DetailsToolStripMenuItem.Click

        Me.Visible = True
        Me.Show()
        Me.BringToFront()
        Me.Opacity = 1
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Notif.Visible = False
    End Sub

    ''' <summary>
    ''' Only a left click reacts; the right button is left to the context menu.
    ''' </summary>
    Private Sub Notif_MouseClick(sender As Object, e As MouseEventArgs) Handles Notif.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            StopMonitor()
        End If
    End Sub

    ''' <summary>
    ''' Shows the first open tool form found; if none is open, shows MainForm with the right-to-left
    ''' setting taken from StartForm. The tray icon is hidden either way, and the watcher keeps
    ''' running.
    ''' </summary>
    Private Sub StopMonitor()
        Dim CheckExists As Boolean = False
        Try
            For i As Integer = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms(i).Name = InstallForm.Name Then
                    InstallForm.Show()
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = RenameForm.Name Then
                    RenameForm.Show()
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = CompareForm.Name Then
                    CompareForm.Show()
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = SearchForm.Name Then
                    SearchForm.Show()
                    CheckExists = True
                    Exit For
                End If
                If Application.OpenForms(i).Name = BackupForm.Name Then
                    BackupForm.Show()
                    CheckExists = True
                    Exit For
                End If
            Next
            If Not CheckExists Then
                If StartForm.RTL.Checked = True Then
                    MainForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                Else
                    MainForm.RightToLeft = Windows.Forms.RightToLeft.No
                End If
                MainForm.Show()
                MainForm.BringToFront()
            End If

            Me.Notif.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Notif_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Notif.MouseDoubleClick

    End Sub
End Class
