' Runs the preview pass of the rename form and handles the controls around it. A click on Preview
' or Rename first runs PrepareRun on the UI thread, which captures the pattern and the manual
' label list, and then starts a background worker. The preview worker copies or adb-pulls each
' selected APK to one shared temp.apk, reads its metadata through RenameClass.Rename, and writes
' the proposed name into column 2 of the grid. The worker reaches the grid and status label only
' through Invoke, and it checks _cancelRequested before each row; the same button sets that flag
' when clicked while its caption reads Cancel. OnRenameCompleted restores the controls and deletes
' temp.apk, while the remaining handlers fill the grid from favorite folders, open other forms and
' start a one-shot automatic rename.
#Region " Imports "

Imports System.IO
Imports Ionic.Zip
Imports NUnrar.Archive
Imports NUnrar.Common

#End Region

Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form

#Region " Variables "


#End Region

#Region " DoRenameWork "

    ''' <summary>
    ''' Preview worker body. It runs only when aapt.exe is in the configured ADB folder; otherwise
    ''' it just disables Preview and reports the missing tool. One hidden cmd.exe process with UTF-8
    ''' redirected output is configured once here and restarted for each row. Both counters start at
    ''' zero so that UpdateStatus shows progress for this run only.
    ''' </summary>
    Private Sub DoRenameWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        If My.Computer.FileSystem.FileExists(My.Settings.ADBpath & "\aapt.exe") = True Then
            _adbProcess.StartInfo.CreateNoWindow = True
            ' cmd.exe is started rather than adb itself, so the adb pull line and the exit line
            ' can be fed through standard input. The working directory is the ADB folder, so a
            ' bare adb resolves there.
            _adbProcess.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            _adbProcess.StartInfo.WorkingDirectory = My.Settings.ADBpath
            _adbProcess.StartInfo.RedirectStandardInput = True
            _adbProcess.StartInfo.RedirectStandardOutput = True
            _adbProcess.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
            _adbProcess.StartInfo.UseShellExecute = False
            _processedCount = 0
            _renamedCount = 0
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Cancellation is checked per row. Once the flag is set, the loop keeps iterating
                ' but skips every remaining row, and the row already in progress finishes.
                If Not _cancelRequested Then
                    ' Each row gets a fresh cmd shell, because the "exit" written after a pull
                    ' ends it. Closing the previous streams ends a shell that got no "exit", and
                    ' Close frees the previous run before Start reuses the same Process object.
                    If _adbInput IsNot Nothing Then _adbInput.Close()
                    If _adbOutput IsNot Nothing Then _adbOutput.Close()
                    _adbProcess.Close()
                    _adbProcess.Start()
                    'open a stream for writing/reading
                    _adbInput = _adbProcess.StandardInput
                    _adbOutput = _adbProcess.StandardOutput
                    ' Only rows whose column 1 cell is selected are processed, which a full-row
                    ' selection covers. The counters are bumped before the file is read, so a row
                    ' that later fails still advances the progress bar.
                    If DataGridView1.Item(1, i).Selected Then

                        Try
                            ' Removes any temp.apk left by the previous row, and a throw from a
                            ' missing file is ignored. This matters because success is judged
                            ' later only by whether temp.apk exists.
                            My.Computer.FileSystem.DeleteFile(Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
                        Catch ex As Exception

                        End Try
                        _processedCount = _processedCount + 1
                        _renamedCount = _renamedCount + 1
                        Dim RenameFile As String = Nothing
                        'If file start with phone then pull it from adb
                        If DataGridView1.Item(0, i).ToolTipText.StartsWith("Phone/") Then
                            If My.Computer.FileSystem.FileExists(Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") Then
                                My.Computer.FileSystem.DeleteFile(Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
                            End If
                            ' Mid$ from position 6 drops "Phone" but keeps the slash, so
                            ' "Phone/sdcard/app.apk" becomes "/sdcard/app.apk". Quotes and line
                            ' breaks are stripped so that the path stays one quoted argument on a
                            ' single command line.
                            Dim PhonePath As String = Mid$(DataGridView1.Item(0, i).ToolTipText, 6)
                            PhonePath = PhonePath.Replace("""", "").Replace(vbCr, "").Replace(vbLf, "")
                            ' The first two characters of Windir are the drive, such as "C:" from
                            ' "C:\Windows", so the temp file is
                            ' C:\ProgramData\ZENMEVEL\apkOrganize\temp.apk.
                            Dim EchoCmd As String = "adb pull """ & PhonePath & """ """ & Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk"""
                            ' Writing exit after the pull makes the shell end once adb finishes.
                            ' Draining stdout until EndOfStream is what blocks until then, so
                            ' temp.apk is complete before it is checked; the output lines
                            ' themselves are discarded.
                            _adbInput.WriteLine(EchoCmd)
                            _adbInput.WriteLine("exit")
                            While Not _adbOutput.EndOfStream
                                _adbOutput.ReadLine()
                            End While
                        Else
                            Try
                                ' A local file is copied over temp.apk with overwrite allowed. If
                                ' the copy throws, the row jumps straight to Failure.
                                My.Computer.FileSystem.CopyFile(DataGridView1.Item(0, i).ToolTipText, Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk", True)
                            Catch ex As Exception
                                GoTo Failure
                            End Try
                        End If
                        RenameFile = Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk"

                        ' If neither the pull nor the copy produced temp.apk, this test fails and
                        ' control falls through to the Failure label. An adb pull that fails
                        ' without an exception is therefore reported as a failure too.
                        If My.Computer.FileSystem.FileExists(RenameFile) Then
                            Me.Invoke(_updateDataGridHandler, New Object() {2, i, GetLocalizedText("RenameStatus", "Renaming...")})
                            ' The log line uses the file name of the source path taken from the
                            ' tooltip, not the text shown in the cell.
                            _logTextBox.Text += "< " & GetLocalizedText("StatusTask", "Renaming") & " " & System.IO.Path.GetFileName(DataGridView1.Item(0, i).ToolTipText.ToString) & vbNewLine
                            Me.Invoke(_updateStatusHandler, New Object() {i, GetLocalizedText("StatusTask", "Renaming ")})
                            ' An empty result marks the file as unreadable. Any other result is a
                            ' pipe-separated record whose first five fields fill the pattern.
                            Dim GetRename As String = RenameClass.Rename(RenameFile).ToString
                            If GetRename = "" Then
                                Me.Invoke(_updateDataGridHandler, New Object() {2, i, GetLocalizedText("BadFileStatus", "Check your file!")})
                                GoTo End_Label
                            Else
                                ' Fields 0 to 4 fill <Label>, <LabelEn>, <Package>, <Version> and
                                ' <VersionCode> in that order. Example: the pattern
                                ' "<Label>_<Version>" with the result
                                ' "Maps|Maps|com.x.maps|1.2|12" gives "Maps_1.2".
                                Dim SplitResult() As String = GetRename.Split("|")
                                ' The pattern comes from _currentStatus, which PrepareRun captured
                                ' on the UI thread, so the worker never reads ComboBox1 itself.
                                Dim PatternStr As String = _currentStatus
                                'Replace pattern Labels with real values
                                PatternStr = PatternStr.Replace("<Label>", SplitResult(0))
                                PatternStr = PatternStr.Replace("<LabelEn>", SplitResult(1))
                                PatternStr = PatternStr.Replace("<Package>", SplitResult(2))
                                PatternStr = PatternStr.Replace("<Version>", SplitResult(3))
                                PatternStr = PatternStr.Replace("<VersionCode>", SplitResult(4))
                                ' Manual labels are lines of the form package,label. The first
                                ' line whose text before its first comma equals the package wins,
                                ' and everything after that comma becomes the label, so
                                ' "com.x.maps,My Maps" gives "My Maps". Lines without a comma
                                ' never match.
                                If InStr(_currentStatus, "<ManualLabel>") > 0 Then
                                    Dim ManualLabel As String = Nothing
                                    For j = 0 To _manualLabels.Count - 1
                                        If InStr(_manualLabels(j), ",") > 0 AndAlso Mid$(_manualLabels(j), 1, InStr(_manualLabels(j), ",") - 1) = SplitResult(2) Then
                                            ManualLabel = Mid$(_manualLabels(j), InStr(_manualLabels(j), ",") + 1)
                                            Exit For
                                        End If
                                    Next
                                    ' With no match the normal label is used. In VB, comparing a
                                    ' string with = Nothing is also true for an empty string, so a
                                    ' line such as "com.x.maps," falls back to the normal label as
                                    ' well.
                                    If ManualLabel = Nothing Then
                                        ManualLabel = SplitResult(0)
                                    End If
                                    PatternStr = PatternStr.Replace("<ManualLabel>", ManualLabel)
                                End If
                                ' Space replacement runs last, so it also replaces spaces inside
                                ' the values substituted above, not only those in the pattern.
                                If ReplaceSpacesWithToolStripMenuItem.Checked Then
                                    PatternStr = PatternStr.Replace(" ", ReplaceSpaceTextBox.Text)
                                End If
                                ' The proposal goes into column 2, the same cell that showed the
                                ' Renaming status a moment earlier.
                                Me.Invoke(_updateDataGridHandler, New Object() {2, i, PatternStr})
                                ' Jumping to End_Label skips the Failure status. Failure is
                                ' reached only by falling through or by the copy's GoTo.
                                GoTo End_Label
                            End If
                        End If
Failure:
1:                      Me.Invoke(_updateDataGridHandler, New Object() {2, i, GetLocalizedText("FailureStatus", "Failure !")})
                    End If
End_Label:
                End If
            Next
            ' Closes the streams of the shell started for the last row processed.
            _adbInput.Close()
            _adbOutput.Close()
        Else
            ' The button is changed through Invoke because DoWork runs off the UI thread.
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub() previewBTN.Enabled = False))
            ShowMessage(Me.Text, "aapt.exe not found!")
        End If
    End Sub

#End Region

#Region " previewBTN "

    ''' <summary>
    ''' The Preview button doubles as its own Cancel: while its caption equals the localized Cancel
    ''' text, a click only sets _cancelRequested, and the worker stops at the next row. Nothing
    ''' happens when no row is selected, and a missing pattern only shows a message.
    ''' </summary>
    Private Sub OnPreviewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previewBTN.Click
        If Me.DataGridView1.SelectedRows.Count > 0 Then
            If ComboBox1.Text.Length > 0 Then
                If previewBTN.Text = GetLocalizedText("CancelBTN", "&Cancel") Then
                    _cancelRequested = True
                Else
                    previewBTN.Text = GetLocalizedText("CancelBTN", "&Cancel")
                    _cancelRequested = False
                    PrepareRun()
                    Me.BackgroundWorker2.RunWorkerAsync()
                    ' Controls that could change the grid or start another run stay disabled until
                    ' OnRenameCompleted re-enables them.
                    Me.DataGridView1.Enabled = False
                    ADBWirelessToolStripMenuItem.Enabled = False
                    Me.RenameBTN.Enabled = False
                    AddApkBTN.Enabled = False
                    Me.GoToToolStripMenuItem.Enabled = False
                    chooseFolderBTN.Enabled = False
                    Me.FromPhoneBTN.Enabled = False
                    HistoryBTN.Enabled = False
                End If

            Else
                ShowMessage(Me.Text, GetLocalizedText("SelectPattern", "Please select pattern first"))
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' What Preview and Rename do before their worker starts: scroll to the first selected row, clear
    ''' earlier results, reset the progress and reload the manual list.
    ''' </summary>
    Private Sub PrepareRun()
        ' Scrolls to the first row whose column 0 cell is selected, so the run starts in view.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(0, i).Selected Then
                DataGridView1.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next
        ' Clears columns 1 and 2 of every row, selected or not, so no earlier proposal or status
        ' remains visible.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Item(1, i).Value = Nothing
            DataGridView1.Item(2, i).Value = Nothing
        Next
        ' The bar's maximum is the number of selected rows, which matches the _processedCount that
        ' UpdateStatus assigns to its Value.
        Me.ProgressBar1.Maximum = DataGridView1.SelectedRows.Count
        Me.ProgressBar1.Value = 0

        ' The menu item's caption holds the path of the manual label file. The list is reloaded
        ' only when that file exists, otherwise the previous entries are kept, and empty lines are
        ' skipped.
        If My.Computer.FileSystem.FileExists(LoadToolStripMenuItem.Text) Then
            _manualLabels.Clear()
            Dim sR As StreamReader = New StreamReader(LoadToolStripMenuItem.Text)
            Dim tmpStr As String
            While sR.EndOfStream = False
                tmpStr = sR.ReadLine
                If tmpStr <> Nothing Then
                    _manualLabels.Add(tmpStr)
                End If
            End While
            sR.Close()
        End If

        ' The pattern is copied here so the worker keeps using the text chosen at start, even if
        ' the box changes during the run.
        Me._currentStatus = ComboBox1.Text
    End Sub

#Region " RenameBTN "

    ''' <summary>
    ''' This is the same toggle as Preview, but it starts BackgroundWorker1 and leaves Rename
    ''' enabled so that it can act as Cancel.
    ''' </summary>
    Private Sub StartRename(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameBTN.Click
        If Me.DataGridView1.SelectedRows.Count > 0 Then
            If ComboBox1.Text.Length > 0 Then
                If RenameBTN.Text = GetLocalizedText("CancelBTN", "&Cancel") Then
                    _cancelRequested = True
                Else
                    RenameBTN.Text = GetLocalizedText("CancelBTN", "&Cancel")
                    _cancelRequested = False
                    PrepareRun()
                    Me.BackgroundWorker1.RunWorkerAsync()
                    ' These controls are enabled again in OnRenameCompleted2.
                    Me.DataGridView1.Enabled = False
                    ADBWirelessToolStripMenuItem.Enabled = False
                    Me.previewBTN.Enabled = False
                    AddApkBTN.Enabled = False
                    Me.GoToToolStripMenuItem.Enabled = False
                    chooseFolderBTN.Enabled = False
                    Me.FromPhoneBTN.Enabled = False
                    HistoryBTN.Enabled = False
                End If

            Else
                ShowMessage(Me.Text, GetLocalizedText("SelectPattern", "Please select pattern first"))
            End If
        End If
    End Sub

#End Region

#Region " OnRenameCompleted "

    ''' <summary>
    ''' Runs on the UI thread after the preview worker. If the form is no longer visible, nothing is
    ''' restored. Preview comes back only if aapt.exe is still present, temp.apk is deleted with
    ''' errors ignored, and the grid scrolls back to the first selected row.
    ''' </summary>
    Private Sub OnRenameCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If Me.Visible Then
            previewBTN.Text = GetLocalizedText("previewVarBTN", "Pre&view")
            Me.DataGridView1.Enabled = True
            ADBWirelessToolStripMenuItem.Enabled = True
            Me.RenameBTN.Enabled = True
            Me.previewBTN.Enabled = My.Computer.FileSystem.FileExists(My.Settings.ADBpath & "\aapt.exe")
            Me.AddApkBTN.Enabled = True
            Me.chooseFolderBTN.Enabled = True
            Me.GoToToolStripMenuItem.Enabled = True
            Me.FromPhoneBTN.Enabled = True
            HistoryBTN.Enabled = True
            Me.Label1.Text = Nothing
            Try
                My.Computer.FileSystem.DeleteFile(Mid$(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
            Catch ex As Exception

            End Try
            DataGridView1.Refresh()
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Item(0, i).Selected Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit For
                End If
            Next
        End If

    End Sub

#End Region

#Region " ADBWirelessToolStripMenuItem "

    ''' <summary>
    ''' ShowDialog throws on a form that is already visible, so the wireless form is closed first.
    ''' It also takes this form's right-to-left setting.
    ''' </summary>
    Private Sub ADBWirelessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADBWirelessToolStripMenuItem.Click
        WirelessForm.Close()
        WirelessForm.RightToLeft = Me.RightToLeft
        WirelessForm.ShowDialog(Me)
    End Sub

#End Region

#Region " ComboBox2 "

    ''' <summary>
    ''' Runs when the favorites drop-down closes. If nothing was picked, SelectedIndex is -1 and the
    ''' indexer throws; the empty Catch absorbs that, and the box is still hidden afterwards. The
    ''' gray help entry is ignored.
    ''' </summary>
    Private Sub OnFavoriteFolderSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.DropDownClosed
        Try
            Dim folderItem As String = ComboBox2.Items(ComboBox2.SelectedIndex).ToString

            If (ComboBox2.SelectedIndex >= 0 And folderItem <> Nothing) And Not (folderItem = GetLocalizedText("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings")) Then
                If My.Computer.FileSystem.DirectoryExists(folderItem) Then
                    ' RenameSub decides whether subfolders are searched. Each .apk is appended as
                    ' a row, with its full path in the tooltip and its name without extension as
                    ' the value; existing rows stay, and the grid is then re-sorted by name.
                    If My.Settings.RenameSub = True Then
                        Dim fileList As System.IO.FileInfo() = My.Computer.FileSystem.GetDirectoryInfo(folderItem).GetFiles("*.apk", System.IO.SearchOption.AllDirectories)
                        Dim fileInfo As System.IO.FileInfo
                        For Each fileInfo In fileList
                            Me.DataGridView1.Rows.Add()
                            Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText = fileInfo.DirectoryName & "\" & fileInfo.Name
                            Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(fileInfo.ToString)
                        Next
                    Else
                        Dim fileList As System.IO.FileInfo() = My.Computer.FileSystem.GetDirectoryInfo(folderItem).GetFiles("*.apk", System.IO.SearchOption.TopDirectoryOnly)
                        Dim fileInfo As System.IO.FileInfo
                        For Each fileInfo In fileList
                            Me.DataGridView1.Rows.Add()
                            Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText = folderItem & "\" & fileInfo.Name
                            Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(fileInfo.ToString)
                        Next
                    End If

                    Me.DataGridView1.Sort(Me.DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
        Catch ex As Exception
        End Try
        ComboBox2.Visible = False
    End Sub

#End Region

#Region " ComboBox2 "

    Private Sub HandleNoAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
    End Sub

#End Region

#Region " InstallToolStripMenuItem "

    ''' <summary>
    ''' Hands the selected rows whose tooltip path exists as a file to InstallForm. It then saves
    ''' this form's size, position and maximized state, shows InstallForm with this form as owner
    ''' only for the Show call, sets Tag to a space and closes this form.
    ''' </summary>
    Private Sub OnInstallClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallToolStripMenuItem.Click
        InstallForm.DataGridView1.Rows.Clear()
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(0, i).Selected Then
                If My.Computer.FileSystem.FileExists(DataGridView1.Item(0, i).ToolTipText) Then
                    InstallForm.DataGridView1.Rows.Add()
                    InstallForm.DataGridView1.Item(1, InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = DataGridView1.Item(0, i).ToolTipText.ToString
                    InstallForm.DataGridView1.Item(1, InstallForm.DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(DataGridView1.Item(0, i).ToolTipText.ToString)
                End If
            End If
        Next
        InstallForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Tag = " "
        Me.Close()
    End Sub

#End Region

#Region " OnSelectAllClick2 "

    ''' <summary>
    ''' One-shot timer: it selects every row, sets Tag to "Rename" and starts a rename as if the
    ''' button had been clicked. Disabling the timer afterwards keeps it from firing again, and
    ''' without a pattern StartRename only shows its message.
    ''' </summary>
    Private Sub OnSelectAllClick2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Me.Tag = "Rename"
        DataGridView1.SelectAll()
        StartRename(Nothing, Nothing)
        Timer2.Enabled = False
    End Sub

#End Region

#Region " FromPhoneBTN "

    Private Sub FromPhoneBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromPhoneBTN.Click
        ' ExploreForm is closed before ShowDialog, which throws on a form that is already visible.
        ExploreForm.Close()
        ExploreForm.Tag = "Rename"
        ExploreForm.ShowDialog(Me)
    End Sub

#End Region

#Region " HistoryBTN "

    ''' <summary>
    ''' Lays the favorites combo over TableLayoutPanel2 and opens its list. An empty list gets the
    ''' localized help entry in gray, which the close handler ignores, and resetting the index to -1
    ''' means that closing without a pick adds nothing.
    ''' </summary>
    Private Sub ShowFavoritesDropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryBTN.Click
        ComboBox2.Top = TableLayoutPanel2.Top
        ComboBox2.Left = TableLayoutPanel2.Left
        ComboBox2.Width = TableLayoutPanel2.Width
        ComboBox2.SendToBack()
        If ComboBox2.Items.Count = 0 Then
            Try
                ComboBox2.Items.Add(GetLocalizedText("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings"))
                Me.ComboBox2.ForeColor = Color.Gray
            Catch ex As Exception

            End Try
        End If
        ComboBox2.SelectedIndex = -1
        ComboBox2.Visible = True
        ComboBox2.DroppedDown = True
    End Sub

#End Region

#Region " UpdateStatus "

    ''' <summary>
    ''' Called through Invoke from the worker. The label reads, for example, "Renaming 3 of 10"
    ''' followed by the row name, and the bar is set to _processedCount. With AutoScroll on, the
    ''' grid scrolls when the row is above the view or past its second-to-last visible row: a first
    ''' row of 10 with 8 rows shown gives a limit of 16, so row 17 is scrolled to the top.
    ''' </summary>
    Public Sub UpdateStatus(ByVal CurrentIndex As Integer, ByVal Task As String)
        Me.Label1.Text = Task & " " & _processedCount & " " & GetLocalizedText("CurrentFromAll", "of") & " " & DataGridView1.SelectedRows.Count & vbNewLine & Me.DataGridView1(0, CurrentIndex).Value.ToString
        Me.ProgressBar1.Value = _processedCount
        If My.Settings.AutoScroll = True Then
            If CurrentIndex < Me.DataGridView1.FirstDisplayedScrollingRowIndex Or CurrentIndex > (DataGridView1.FirstDisplayedScrollingRowIndex + DataGridView1.DisplayedRowCount(False) - 2) Then DataGridView1.FirstDisplayedScrollingRowIndex = CurrentIndex
        End If
    End Sub

#End Region

#Region " UpdateDataGrid "

    ''' <summary>
    ''' Writes one grid cell by column and row index. Because it touches the grid, it has to run on
    ''' the UI thread.
    ''' </summary>
    Public Sub UpdateDataGrid(ByVal Colndex As Integer, ByVal RowIndex As Integer, ByVal Value As String)
        Me.DataGridView1(Colndex, RowIndex).Value = Value
    End Sub

#End Region

#Region " HandleBlankEvent "

    Private Sub HandleBlankEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

End Class
