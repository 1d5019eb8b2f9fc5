Imports System.IO
Partial Public Class RenameForm
    Inherits Form

    ''' <summary>
    ''' Background worker for the Rename button. Each selected row's package is copied or pulled to
    ''' the shared temp file and read through RenameClass.Rename. The pattern then builds a new
    ''' name, and the file is moved on disk or pushed and removed on the phone. Here column 1 takes
    ''' the status and new name, where the preview uses column 2.
    ''' </summary>
    Private Sub RunRenameWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The whole run depends on aapt.exe sitting in the configured ADB folder. Without it, no
        ' row is touched.
        If My.Computer.FileSystem.FileExists(My.Settings.ADBpath + "\aapt.exe") Then
            _adbProcess.StartInfo.CreateNoWindow = True
            _adbProcess.StartInfo.FileName = Environ("Windir") + "\System32\cmd.exe"
            _adbProcess.StartInfo.WorkingDirectory = My.Settings.ADBpath
            _adbProcess.StartInfo.RedirectStandardInput = True
            _adbProcess.StartInfo.RedirectStandardOutput = True
            ' Standard error is redirected as well as output, both read as UTF-8, so neither
            ' stream opens on a console window.
            _adbProcess.StartInfo.RedirectStandardError = True
            _adbProcess.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
            _adbProcess.StartInfo.StandardErrorEncoding = System.Text.Encoding.UTF8
            _adbProcess.StartInfo.UseShellExecute = False
            ' Both counters restart at zero for each run. _processedCount is what UpdateStatus
            ' shows as "n of m" and puts into the progress bar.
            _processedCount = 0
            _renamedCount = 0
            ' Cancel is only checked at the top of each row, so a row already started always runs
            ' to its end.
            For I As Integer = 0 To DataGridView1.Rows.Count - 1
                If _cancelRequested = False Then
                    ' The shell from the previous row has either exited or is abandoned here.
                    ' Close frees that run so Start can reuse the same Process object.
                    _adbProcess.Close()
                    _adbProcess.Start()
                    _adbInput = _adbProcess.StandardInput
                    _adbOutput = _adbProcess.StandardOutput
                    ' Only rows whose column 1 cell is selected are processed. The rest are
                    ' skipped with nothing written.
                    If DataGridView1(1, I).Selected Then
                        ' Column 0 is reset to the current file name from the tooltip path, so
                        ' "C:\apps\old.apk" gives "old". The check at 566 and the phone path swap
                        ' at 602 both rely on this value.
                        DataGridView1(0, I).Value = Path.GetFileNameWithoutExtension(DataGridView1(0, I).ToolTipText.ToString)
                        Try
                            ' Deleting the last temp file first means a failed pull leaves no
                            ' file, and the test at 531 then sends the row to Failure. The catch
                            ' covers the case where no temp file exists.
                            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
                        Catch ex As Exception

                        End Try

                        ' Both counts go up before the outcome is known.
                        _processedCount += 1
                        _renamedCount += 1
                        Dim FileNameTemp As String = Nothing
                        ' Rows listed from the device carry a tooltip that starts with "Phone/".
                        If DataGridView1(0, I).ToolTipText.StartsWith("Phone/") Then
                            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") Then My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
                            ' Removing "Phone" from "Phone/sdcard/a.apk" gives "/sdcard/a.apk".
                            ' Chr(34) is the double quote that wraps each path in the cmd line.
                            Dim StartInfoAd As String = "adb pull " + Chr(34) + DataGridView1(0, I).ToolTipText.Replace("Phone", "") + Chr(34) + " """ + Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk" + Chr(34)
                            _adbInput.WriteLine(StartInfoAd)
                            ' Writing "exit" lets the read loop below reach EndOfStream, so it
                            ' returns only after adb pull has finished.
                            _adbInput.WriteLine("exit")
                            While Not _adbOutput.EndOfStream
                                _adbOutput.ReadLine()
                            End While
                        Else
                            Try
                                ' The copy overwrites any temp file. If it throws, the row jumps
                                ' straight to the Failure label.
                                My.Computer.FileSystem.CopyFile(DataGridView1(0, I).ToolTipText, Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk", True)
                            Catch ex As Exception
                                GoTo Failure
                            End Try

                        End If
                        FileNameTemp = Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk"
                        If My.Computer.FileSystem.FileExists(FileNameTemp) Then
                            ' Invoke takes the handler's arguments as a ParamArray: column, row,
                            ' text.
                            Me.Invoke(_updateDataGridHandler, 1, I, GetLocalizedText("RenameStatus", "Renaming..."))
                            _logTextBox.Text += "< " & GetLocalizedText("StatusTask", "Renaming") & " " & Path.GetFileName(DataGridView1(0, I).ToolTipText.ToString) & vbNewLine
                            Me.Invoke(_updateStatusHandler, I, GetLocalizedText("StatusTask", "Renaming "))
                            ' An empty result means the package could not be read. Otherwise
                            ' fields 0 to 4 of the "|" list are label, English label, package,
                            ' version and version code.
                            Dim Finaltitle As String = RenameClass.Rename(FileNameTemp).ToString
                            If Finaltitle = "" Then
                                Me.Invoke(_updateDataGridHandler, 1, I, GetLocalizedText("BadFileStatus", "Check your file!"))
                            Else
                                Dim title As String() = Finaltitle.Split("|")
                                Dim finaltitle2 As String = _currentStatus
                                ' Each value goes through ToFileNamePart, so characters not
                                ' allowed in file names are dropped. Literal text in the pattern
                                ' itself is not filtered.
                                finaltitle2 = finaltitle2.Replace("<Label>", ToFileNamePart(title(0)))
                                finaltitle2 = finaltitle2.Replace("<LabelEn>", ToFileNamePart(title(1)))
                                finaltitle2 = finaltitle2.Replace("<Package>", ToFileNamePart(title(2)))
                                finaltitle2 = finaltitle2.Replace("<Version>", ToFileNamePart(title(3)))
                                finaltitle2 = finaltitle2.Replace("<VersionCode>", ToFileNamePart(title(4)))
                                ' The tag is looked for in the original pattern, so label text
                                ' that contains "<ManualLabel>" cannot switch this step on.
                                If InStr(_currentStatus, "<ManualLabel>") > 0 Then
                                    Dim ManualLabel As String = Nothing
                                    For LoopCount As Integer = 0 To _manualLabels.Count - 1
                                        ' Each manual line is "package,label", split at the first
                                        ' comma. It is matched against the raw package field
                                        ' before filtering, and the first match wins.
                                        If InStr(_manualLabels(LoopCount), ",") > 0 AndAlso Mid(_manualLabels(LoopCount), 1, InStr(_manualLabels(LoopCount), ",") - 1) = title(2) Then
                                            ManualLabel = Mid(_manualLabels(LoopCount), InStr(_manualLabels(LoopCount), ",") + 1)
                                            Exit For
                                        End If
                                    Next
                                    ' An empty label after the comma equals Nothing in VB, so it
                                    ' also falls back to the app label.
                                    If ManualLabel = Nothing Then ManualLabel = title(0)
                                    finaltitle2 = finaltitle2.Replace("<ManualLabel>", ToFileNamePart(ManualLabel))
                                End If
                                ' Spaces are swapped after every tag is filled, so those in the
                                ' values and in the pattern both change. The replacement text is
                                ' not filtered.
                                If ReplaceSpacesWithToolStripMenuItem.Checked = True Then finaltitle2 = finaltitle2.Replace(" ", ReplaceSpaceTextBox.Text)

                                _logTextBox.Text += finaltitle2 + " >" & vbNewLine
                                ' An empty result, for example a pattern of only "<Label>" whose
                                ' label was all invalid characters, skips renaming and clears
                                ' column 1 at 615.
                                If Not finaltitle2 = Nothing Then
                                    ' A fresh shell is started because the one used for a pull has
                                    ' already exited. Only the phone branch writes to it.
                                    _adbProcess.Close()
                                    _adbProcess.Start()
                                    _adbInput = _adbProcess.StandardInput
                                    _adbOutput = _adbProcess.StandardOutput

                                    ' If the new name equals the current one, nothing is moved and
                                    ' the name is only shown.
                                    If Not DataGridView1(0, I).Value = finaltitle2 Then

                                        Me.Invoke(_updateDataGridHandler, 1, I, finaltitle2)
                                        If Not DataGridView1(0, I).ToolTipText.StartsWith("Phone") Then
                                            Dim newName As String = DataGridView1(1, I).Value
                                            ' A name clash is only looked for in the file's own
                                            ' folder.
                                            If My.Computer.FileSystem.FileExists(Path.GetDirectoryName(DataGridView1(0, I).ToolTipText) + "\" + newName + ".apk") Then
                                                ' FileExist 1 adds CustomText to the name, 2
                                                ' overwrites, and any other value asks the user at
                                                ' 591.
                                                If My.Settings.FileExist = 1 Then
                                                    Dim Custom As String = My.Settings.CustomText
                                                    ' With "[N]" the number counts up until a free name
                                                    ' is found. For example, with " ([N])" and App.apk
                                                    ' taken, "App (1)" is tried, then "App (2)", and so
                                                    ' on.
                                                    If InStr(Custom, "[N]") > 0 Then
                                                        Dim number As Integer = 1
                                                        Dim fullnewname3 As String = newName
                                                        Do While My.Computer.FileSystem.FileExists(Path.GetDirectoryName(DataGridView1(0, I).ToolTipText) + "\" + newName + ".apk")
                                                            newName = fullnewname3 + Custom.Replace("[N]", number)
                                                            number += 1
                                                        Loop
                                                    Else
                                                        ' Without "[N]" the suffix is added once and not
                                                        ' checked again. If that name is also taken, the
                                                        ' question at 591 still comes up, because FileExist
                                                        ' is not 2.
                                                        newName = newName + Custom
                                                    End If
                                                End If
                                            End If
                                            Try
                                                If My.Settings.FileExist = 2 Then
                                                    ' Overwrite mode moves the file with no question,
                                                    ' replacing whatever has that name.
                                                    My.Computer.FileSystem.MoveFile(DataGridView1(0, I).ToolTipText, Path.GetDirectoryName(DataGridView1(0, I).ToolTipText) + "\" + newName + ".apk", True)
                                                Else
                                                    ' The program asks itself (the shell's question of UIOption.AllDialogs does not come on Mono); No keeps both files.
                                                    If My.Computer.FileSystem.FileExists(Path.GetDirectoryName(DataGridView1(0, I).ToolTipText) + "\" + newName + ".apk") AndAlso Me.Invoke(New Func(Of MsgBoxResult)(Function() MsgBox(ReplaceToolStripMenuItem.Text + " " + newName + ".apk ?", MsgBoxStyle.YesNo, Text))) = MsgBoxResult.No Then Throw New IOException(newName)
                                                    ' Reached only when no file has the name or the user
                                                    ' answered Yes, so overwrite is allowed.
                                                    My.Computer.FileSystem.MoveFile(DataGridView1(0, I).ToolTipText, Path.GetDirectoryName(DataGridView1(0, I).ToolTipText) + "\" + newName + ".apk", True)
                                                End If

                                                ' The tooltip follows the file to its new path, so a
                                                ' later run starts from the renamed file.
                                                DataGridView1(0, I).ToolTipText = Path.GetDirectoryName(DataGridView1(0, I).ToolTipText) + "\" + newName + ".apk"
                                            Catch ex As Exception
                                                ' Any error here shows Failure in column 1,
                                                ' including the IOException thrown for a No answer.
                                                ' The tooltip keeps the old path.
                                                Me.Invoke(_updateDataGridHandler, 1, I, GetLocalizedText("FailureStatus", "Failure!"))
                                            End Try
                                        Else
                                            ' This is the path on the device, with the "Phone"
                                            ' prefix removed.
                                            Dim oldName As String = DataGridView1(0, I).ToolTipText.Replace("Phone", "")

                                            ' The target swaps the old file name for the new one
                                            ' inside the device path. For example,
                                            ' "/sdcard/old.apk" with column 0 "old" and column 1
                                            ' "New" gives "/sdcard/New.apk".
                                            Dim StartInfoAd As String = "adb push " + Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk" + " " + Chr(34) & oldName.Replace(DataGridView1(0, I).Value & ".apk", DataGridView1(1, I).Value & ".apk") & Chr(34)
                                            _adbInput.WriteLine(StartInfoAd)
                                            ' Push is written before rm, and the shell runs them
                                            ' in that order.
                                            _adbInput.WriteLine("adb shell rm """ & DataGridView1(0, I).ToolTipText.Replace("Phone", "") + Chr(34))
                                            _adbInput.WriteLine("exit")
                                            ' Waits for both adb commands to finish, because
                                            ' "exit" ends the shell.
                                            While Not _adbOutput.EndOfStream
                                                _adbOutput.ReadLine()
                                            End While
                                            ' The tooltip gets the same name swap, so it points at
                                            ' the pushed copy.
                                            DataGridView1(0, I).ToolTipText = DataGridView1(0, I).ToolTipText.Replace(DataGridView1(0, I).Value & ".apk", DataGridView1(1, I).Value & ".apk")
                                        End If
                                    Else
                                        Me.Invoke(_updateDataGridHandler, 1, I, finaltitle2)
                                    End If
                                Else
                                    Me.Invoke(_updateDataGridHandler, 1, I, "")
                                End If
                            End If
                        Else
' Reached when no temp file exists after a pull, or through GoTo when the local copy fails.
Failure:
                            Me.Invoke(_updateDataGridHandler, 1, I, GetLocalizedText("FailureStatus", "Failure !"))
                        End If
                    End If
                End If
            Next
            _adbInput.Close()

        Else
            RenameBTN.Enabled = False
            ShowMessage(Me.Text, "ADB !!!")
        End If

    End Sub
    ''' <summary>
    ''' Keeps every character that is not in Path.GetInvalidFileNameChars, in order. Nothing comes
    ''' back as Nothing.
    ''' </summary>
    Private Shared Function ToFileNamePart(ByVal value As String) As String
        If value Is Nothing Then Return value
        Dim invalid As Char() = Path.GetInvalidFileNameChars()
        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each c As Char In value
            If Array.IndexOf(invalid, c) < 0 Then sb.Append(c)
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Undoes what StartRename disabled, deletes the temp file and scrolls back to the first
    ''' selected row. All of this is skipped once the form is hidden or closed.
    ''' </summary>
    Private Sub OnRenameCompleted2(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If Me.Visible Then
            RenameBTN.Text = GetLocalizedText("RenameVarBTN", "&Rename")
            DataGridView1.Enabled = True
            ADBWirelessToolStripMenuItem.Enabled = True
            RenameBTN.Enabled = True
            previewBTN.Enabled = True
            AddApkBTN.Enabled = True
            chooseFolderBTN.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            FromPhoneBTN.Enabled = True
            HistoryBTN.Enabled = True
            Label1.Text = Nothing
            Try
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
            Catch ex As Exception

            End Try
            DataGridView1.Refresh()
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1(0, i).Selected Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit For
                End If
            Next
            ' Tag "Rename" is set by the Timer2 auto-run, so StartForm closes only after an
            ' automatic rename of all rows.
            If Me.Tag = "Rename" Then StartForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Picked files are added as new rows, with the full path in the tooltip and the name without
    ''' extension as the value. They are not sorted, unlike folder loads.
    ''' </summary>
    Private Sub AddApkFiles(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddApkBTN.Click
        Dim FilesBrowse As New OpenFileDialog
        FilesBrowse.Multiselect = True
        FilesBrowse.Filter = "apk Files|*.apk"
        If FilesBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each FilePath As String In FilesBrowse.FileNames
                DataGridView1.Rows.Add()
                DataGridView1(0, DataGridView1.Rows.Count - 1).ToolTipText = FilePath.ToString
                DataGridView1(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(FilePath.ToString)
            Next
        End If
    End Sub
    Private Sub AddApkFolder(ByVal sender As Object, ByVal e As System.EventArgs) Handles chooseFolderBTN.Click
        ' Any error, such as a folder that cannot be read, skips that statement and continues.
        On Error Resume Next
        Dim FolderApk As New FolderBrowserDialog
        If FolderApk.ShowDialog = Windows.Forms.DialogResult.OK Then
            If My.Settings.RenameSub Then
                ' With recursion, each file's own DirectoryName is used, because it may sit in a
                ' subfolder.
                For Each listApk As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(FolderApk.SelectedPath).GetFiles("*.apk", SearchOption.AllDirectories)
                    DataGridView1.Rows.Add()
                    DataGridView1(0, DataGridView1.Rows.Count - 1).ToolTipText = listApk.DirectoryName + "\" + listApk.Name
                    DataGridView1(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(listApk.ToString)
                Next
            Else
                For Each listApk As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(FolderApk.SelectedPath).GetFiles("*.apk", SearchOption.TopDirectoryOnly)
                    DataGridView1.Rows.Add()
                    DataGridView1(0, DataGridView1.Rows.Count - 1).ToolTipText = FolderApk.SelectedPath + "\" + listApk.Name
                    DataGridView1(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(listApk.ToString)
                Next
            End If
            ' Rows are sorted by name in column 0, which also orders rows added earlier.
            DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub
    Private Sub DataGridCellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' Clicks do nothing when the grid is empty or has no selected row.
        If DataGridView1.RowCount > 0 And DataGridView1.SelectedRows.Count > 0 Then
            ContextMenuStrip1.RightToLeft = Me.RightToLeft
            If e.Button = Windows.Forms.MouseButtons.Right Then ContextMenuStrip1.Show(MousePosition)
            If e.Button = Windows.Forms.MouseButtons.Middle Then
                ' A header click gives row index -1 and is ignored, so a middle click toggles only
                ' data rows.
                If e.RowIndex >= 0 Then
                    DataGridView1.Rows(e.RowIndex).Selected = Not DataGridView1.Rows(e.RowIndex).Selected
                End If
            End If
        End If
    End Sub
    Private Sub OnApkDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        DragRenamelLBL.Visible = False
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        For Each filess In e.Data.GetData(DataFormats.FileDrop)
            If Path.GetExtension(filess).ToLower = ".apk" Then
                DataGridView1.Rows.Add()
                DataGridView1(0, DataGridView1.Rows.Count - 1).ToolTipText = filess.ToString
                DataGridView1(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(filess.ToString)
            End If
        Next
    End Sub
    Private Sub OnApkDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        ' Every drag is accepted here. The filtering happens in OnApkDrop.
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub OnGridMouseEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

    End Sub
    Private Sub SavePatternSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed
        If Not ComboBox1.SelectedIndex < 0 Then
            ' The index is stored rather than the text. Closing the list with no choice gives -1,
            ' which is not saved.
            My.Settings.LastPattern = ComboBox1.SelectedIndex
            My.Settings.Save()
        End If
    End Sub
    Private Sub OnGridCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    Private Sub UpdateButtonsState(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Only BackgroundWorker1 is checked. The buttons are only ever enabled here, never
        ' disabled.
        If Not BackgroundWorker1.IsBusy Then
            If DataGridView1.Rows.Count > 0 Then
                RenameBTN.Enabled = True
                previewBTN.Enabled = True
            End If
        End If
    End Sub
    Private Sub OnGridRowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' With no rows left, nothing changes, so the buttons keep their state.
        UpdateButtonsState(Nothing, Nothing)
    End Sub
    Private Sub ScrollDayMessage(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The message moves 5 pixels left each tick. Once its right edge reaches 0, for example
        ' Left -300 with Width 300, it restarts at the form's right side.
        If DayMessage.Left + DayMessage.Width > 0 Then
            DayMessage.Left -= 5
        Else
            DayMessage.Left = Me.Width
        End If
    End Sub

    Private Sub OnFormPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel2.Paint

    End Sub
End Class
