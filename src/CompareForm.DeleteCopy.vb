' Lets the compare form pick a folder from a dropdown and run background delete and copy jobs over
' the rows selected in DataGridView1. ComboBox1.Tag selects the mode when the dropdown closes:
' "2", set by ShowFavoritesDropdown, reloads ResultList and _fileNameList from the chosen folder,
' and "1" appends that folder's apk files to the grid. The deleteWorker and copyWorker DoWork
' handlers walk the grid, report progress through _statusCallback and count successes in
' DeleteButton.Tag or CopyBTN.Tag. The matching completion handlers read that count to decide on
' follow-up work, then re-enable the controls and recompute button texts.
Imports System.IO

Partial Public Class CompareForm
    Inherits Form

    ''' <summary>
    ''' Runs whenever the dropdown closes, whether or not an item was picked. On Error Resume Next
    ''' makes any failing statement, such as reading Items.Item(-1) when nothing is selected, be
    ''' skipped, so execution still reaches the scan-button update at the end.
    ''' </summary>
    Private Sub LoadSelectedFolder(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed
        On Error Resume Next
        Dim tmp = ComboBox1.Items.Item(ComboBox1.SelectedIndex).ToString
        If My.Computer.FileSystem.DirectoryExists(tmp) Then

            ' The help placeholder added by ShowFavoritesDropdown is excluded by comparing against
            ' the same translated text, so picking it loads nothing.
            If ComboBox1.Tag = "2" And ComboBox1.SelectedIndex >= 0 And tmp <> vbNullString And Not tmp = Translate("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings") Then
                PathTextBox.Text = tmp
                ResultList.Items.Clear()
                _fileNameList.Items.Clear()
                ' Top-level apk files come first, listed by name without extension in both lists.
                For Each file As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(PathTextBox.Text).GetFiles("*.apk", System.IO.SearchOption.TopDirectoryOnly)
                    _fileNameList.Items.Add(Path.GetFileNameWithoutExtension(file.ToString))
                    ResultList.Items.Add(Path.GetFileNameWithoutExtension(file.ToString))
                Next
                ' Subfolders at every depth follow. The two lists stay index-aligned:
                ' _fileNameList keeps the path relative to the chosen root and ResultList only the
                ' bare name. Example: root C:\Apks, folder C:\Apks\games\old and file a.apk give
                ' "games\old\a" and "a".
                For Each folder1 As String In My.Computer.FileSystem.GetDirectories(PathTextBox.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each file As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(folder1).GetFiles("*.apk", System.IO.SearchOption.TopDirectoryOnly)
                        Dim fullname = folder1.ToString.Replace(PathTextBox.Text & "\", "") & "\" & file.ToString
                        _fileNameList.Items.Add(folder1.ToString.Replace(PathTextBox.Text & IO.Path.DirectorySeparatorChar, "") & "\" & Path.GetFileNameWithoutExtension(folder1.ToString & "\" & file.ToString))
                        ResultList.Items.Add(Path.GetFileNameWithoutExtension(folder1.ToString & "\" & file.ToString))
                    Next
                Next
                ' The folder is persisted to My.Settings only in this favorites mode.
                My.Settings.LastPath = PathTextBox.Text
                ' The caption reads "<grid rows> < Scan > <result items>", and scanning is allowed
                ' only when both sides are non-empty.
                ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
                ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
                ' Delete, copy and move captions carry the grid row count. With an empty grid they
                ' fall back to plain captions and are disabled.
                If DataGridView1.Rows.Count > 0 Then
                    DeleteButton.Enabled = True
                    DeleteButton.Text = Translate("DeleteVarBTN", "&Delete") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
                    CopyBTN.Enabled = True
                    CopyBTN.Text = Translate("CopyVarBTN", " &Copy") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
                    MoveBTN.Text = Translate("MoveVarBTN", "&Move") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
                Else
                    If DataGridView1.Rows.Count > 0 And My.Computer.FileSystem.DirectoryExists(PathTextBox.Text) Then
                        DeleteButton.Enabled = False
                        CopyBTN.Enabled = True
                        CopyBTN.Text = Translate("CopyVarBTN", " &Copy") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
                        MoveBTN.Text = Translate("MoveVarBTN", "&Move") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
                    Else
                        DeleteButton.Enabled = False
                        DeleteButton.Text = Translate("DeleteVarBTN", "&Delete")
                        CopyBTN.Enabled = False
                        CopyBTN.Text = Translate("CopyVarBTN", "Copy")
                        MoveBTN.Text = Translate("MoveVarBTN", "&Move")
                    End If
                End If
                ' Move is enabled exactly when Copy is.
                MoveBTN.Enabled = CopyBTN.Enabled
            ElseIf ComboBox1.Tag = "1" And ComboBox1.SelectedIndex >= 0 And tmp <> vbNullString And Not tmp = Translate("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings") Then
                If My.Settings.CompareSub = True Then
                    ' With CompareSub on, the whole tree is searched and the tooltip is each
                    ' file's own directory. Otherwise only the top folder is searched, and its
                    ' path becomes the tooltip.
                    For Each file As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(tmp).GetFiles("*.apk", System.IO.SearchOption.AllDirectories)
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(file.ToString)
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = file.DirectoryName
                    Next
                Else
                    For Each file As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(tmp).GetFiles("*.apk", System.IO.SearchOption.TopDirectoryOnly)
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(file.ToString)
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = tmp
                    Next
                End If
            End If
        End If
        ' Runs in every mode, including when the folder was missing, so the scan button reflects
        ' the current counts.
        ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
        ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
        ' Clearing Tag and hiding the box mean the next opening must set a mode again, because an
        ' unset Tag matches neither branch.
        ComboBox1.Tag = Nothing
        ComboBox1.Visible = False
    End Sub
    Private Sub HandleIdleTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.GotFocus

    End Sub

    Private Sub HandleSpareEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Leave

    End Sub

    Private Sub HandleReservedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Overlays ComboBox1 on TableLayoutPanel1 and opens it in favorites mode ("2"). Closing the
    ''' list triggers LoadSelectedFolder.
    ''' </summary>
    Private Sub ShowFavoritesDropdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles History2BTN.Click
        On Error Resume Next
        ComboBox1.Top = TableLayoutPanel1.Top
        ComboBox1.Left = TableLayoutPanel1.Left
        ComboBox1.Width = TableLayoutPanel1.Width
        ComboBox1.Tag = "2"
        ComboBox1.SendToBack()
        ' An empty list gets one gray help line instead of folders, and LoadSelectedFolder ignores
        ' that line.
        If ComboBox1.Items.Count = 0 Then
            ComboBox1.Items.Add(Translate("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings"))
            ComboBox1.ForeColor = Color.Gray
        End If
        ' Clearing the selection means that closing without picking leaves SelectedIndex at -1,
        ' which fails the >= 0 check.
        ComboBox1.SelectedIndex = -1
        ComboBox1.Visible = True
        ComboBox1.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Runs on deleteWorker's background thread. DeleteButton.Tag serves as the count of files
    ''' actually sent to the Recycle Bin, which OnDeleteCompleted reads.
    ''' </summary>
    Private Sub DeleteSelectedFiles(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles deleteWorker.DoWork
        DeleteButton.Tag = 0
        Dim before1 = 0
        ' Selection is tested on column 0, but the file path comes from column 1: its tooltip
        ' folder plus its value plus ".apk". before1 counts the selected rows reached and is
        ' passed with SelectedRows.Count to _statusCallback, which Invoke runs on the UI thread.
        For z = 0 To DataGridView1.Rows.Count - 1
            ' The check runs once per row, so a cancel stops before the next file and leaves
            ' earlier deletions in place.
            If _cancelRequested Then Exit Sub
            If DataGridView1.Item(0, z).Selected Then
                before1 += 1
                If My.Computer.FileSystem.FileExists(DataGridView1.Item(1, z).ToolTipText & "\" & DataGridView1.Item(1, z).Value & ".apk") Then
                    Invoke(_statusCallback, before1, DataGridView1.SelectedRows.Count, False, Translate("DeletingVar", "Deleting") & " " & DataGridView1.Item(0, z).Value)
                    ' A failed delete is swallowed and not counted. Missing files are skipped
                    ' without a status update.
                    Try
                        FileIO.FileSystem.DeleteFile(DataGridView1.Item(1, z).ToolTipText & "\" & DataGridView1.Item(1, z).Value & ".apk", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        DeleteButton.Tag += 1
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Nothing happens if the form is hidden by then, and DeleteButton.Tag keeps its count.
    ''' </summary>
    Private Sub OnDeleteCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles deleteWorker.RunWorkerCompleted
        If Me.Visible Then
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = False

            ' Only when at least one file was deleted does it ask, through the modal MessageForm,
            ' what to do next. The answer is read from DataGridView1.Tag after ShowDialog returns:
            ' "Yes" moves, "No" copies, and anything else just reloads the list.
            If DeleteButton.Tag > 0 Then
                Dim title As String = Text
                Dim message As String = Translate("WhatDoVar", "What to do with new files ?")
                MessageForm.Close()
                MessageForm.RightToLeft = Me.RightToLeft
                MessageForm.Text = title
                MessageForm.MessageBody.Text = message
                MessageForm.Tag = "3,Compare"
                MessageForm.ScanDelete = True
                MessageForm.ShowDialog(Me)
                If DataGridView1.Tag = "Yes" Then
                    MoveClick(Nothing, Nothing)
                ElseIf DataGridView1.Tag = "No" Then
                    CopyClick(Nothing, Nothing)
                Else
                    RefreshApkList(Nothing, Nothing)
                End If
                ' Cleared so the answer does not carry into the next run.
                DataGridView1.Tag = Nothing
            End If
            DeleteButton.Tag = Nothing

            ' Controls are re-enabled unconditionally. UpdateButtonTexts and the scan rule then
            ' recompute the captions and the scan state.
            OptionsToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            searchLST2.Enabled = True
            PathCheckButton.Enabled = True
            History2BTN.Enabled = True
            ResultList.Enabled = True
            addAPK.Enabled = True
            AddFolder.Enabled = True
            History1BTN.Enabled = True
            DataGridView1.Enabled = True

            DeleteButton.Enabled = True
            ScanButton.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            BackBTN.Enabled = True

            UpdateButtonTexts()
            ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
            Me.Focus()
            Me.DataGridView1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Runs on copyWorker's thread, and CopyBTN.Tag counts the copy calls made, for
    ''' OnCopyCompleted2. On Error Resume Next lets a failing statement be skipped instead of ending
    ''' the loop.
    ''' </summary>
    Private Sub CopySelectedFiles(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles copyWorker.DoWork
        On Error Resume Next
        CopyBTN.Tag = 0
        Dim before1 = 0
        If DataGridView1.Rows.Count > 0 Then
            For z = 0 To DataGridView1.Rows.Count - 1
                If _cancelRequested Then Exit Sub
                If DataGridView1.Item(0, z).Selected Then
                    before1 += 1
                    Invoke(_statusCallback, before1, DataGridView1.SelectedRows.Count, False, Translate("CopyingVar", "Copying") & " " & DataGridView1.Item(0, z).Value)
                    ' The source is column 0's tooltip folder plus its name and ".apk".
                    Dim CopyFrom = DataGridView1.Item(0, z).ToolTipText & "\" & DataGridView1.Item(0, z).Value & ".apk"
                    Dim CopyTo = ""
                    ' The folder under the current path named by column 2 is created first, so the
                    ' fallback target below normally exists.
                    If Not My.Computer.FileSystem.DirectoryExists(PathTextBox.Text & "\" & DataGridView1.Item(2, z).Value) Then My.Computer.FileSystem.CreateDirectory(PathTextBox.Text & "\" & DataGridView1.Item(2, z).Value)
                    ' Column 1's tooltip folder wins when it exists. Example: column 0 "app" from
                    ' D:\new with column 1 tooltip C:\Apks\games gives C:\Apks\games\app.apk. If
                    ' that folder is gone, C:\Apks\<column 2>\app.apk is used.
                    If My.Computer.FileSystem.DirectoryExists(DataGridView1.Item(1, z).ToolTipText) Then
                        CopyTo = DataGridView1.Item(1, z).ToolTipText & "\" & DataGridView1.Item(0, z).Value & ".apk"
                    ElseIf My.Computer.FileSystem.DirectoryExists(PathTextBox.Text & "\" & DataGridView1.Item(2, z).Value) Then
                        CopyTo = PathTextBox.Text & "\" & DataGridView1.Item(2, z).Value & "\" & DataGridView1.Item(0, z).Value & ".apk"
                    End If
                    ' A case-insensitive match means source and target are the same file, so the
                    ' copy is skipped and not counted.
                    If Not CopyTo = "" And Not CopyFrom.ToLower = CopyTo.ToLower Then
                        ' DoNothing makes a cancelled overwrite prompt return quietly instead of
                        ' raising.
                        FileIO.FileSystem.CopyFile(CopyFrom, CopyTo, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                        CopyBTN.Tag += 1
                    End If

                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Refreshes the list and reports completion only when something was copied. The counter is
    ''' then reset to 0 and the controls are re-enabled as after a delete.
    ''' </summary>
    Private Sub OnCopyCompleted2(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles copyWorker.RunWorkerCompleted
        If Me.Visible Then
            If CopyBTN.Tag > 0 Then
                RefreshApkList(Nothing, Nothing)
                ShowMessage(Text, Translate("MsgFinish", "Finish"))
            End If
            CopyBTN.Tag = 0
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = False

            OptionsToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            searchLST2.Enabled = True
            PathCheckButton.Enabled = True
            History2BTN.Enabled = True
            ResultList.Enabled = True
            addAPK.Enabled = True
            AddFolder.Enabled = True
            History1BTN.Enabled = True
            DataGridView1.Enabled = True

            DeleteButton.Enabled = True
            ScanButton.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            BackBTN.Enabled = True

            UpdateButtonTexts()
            ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
            Me.Focus()
            Me.DataGridView1.Refresh()
        End If
    End Sub
End Class
