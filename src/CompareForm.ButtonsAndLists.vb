Imports System.IO

Partial Public Class CompareForm
    Inherits Form

    '///////////////////////////////////////////////////////

    Sub dltItem(ByVal ListBox As ListBox)

        Dim selected As Integer = ListBox.SelectedIndex

        ListBox.Items.RemoveAt(selected)
        ListBox.Refresh()

        Dim x As Boolean = selected > 0 And selected < ListBox.Items.Count
        If x = True Then ListBox.SelectedIndex = selected

        x = selected = 0 And selected < ListBox.Items.Count
        If x = True Then ListBox.SelectedIndex = 0

        x = selected = ListBox.Items.Count
        If x = True Then ListBox.SelectedIndex = selected - 1

    End Sub

    Private Sub StartFileCheckWorker(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        Dim CheckFile As Boolean = True

        ' The job starts only if at least one row's file exists, built as the column 1 tooltip
        ' folder plus the column 1 value plus ".apk". This check also runs when the button shows
        ' Cancel, so a cancel is only recorded while such a file still exists.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            Dim y As Boolean = My.Computer.FileSystem.FileExists(DataGridView1.Item(1, i).ToolTipText & "\" & DataGridView1.Item(1, i).Value & ".apk")
            If y = True Then CheckFile = False

        Next

        If CheckFile = True Then Exit Sub

        ' The button's caption decides the mode. If it already reads the translated Cancel text, a
        ' worker is running and this click only asks it to stop.
        Dim z As Boolean = DeleteButton.Text = Translate("CancelBTN", "Cancel")

        If z = True Then

            _cancelRequested = True

        Else

            DeleteButton.Text = Translate("CancelBTN", "Cancel")

            ' The flag is cleared before the worker starts, so a cancel left over from an earlier
            ' run cannot stop this one at once.
            _cancelRequested = False
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True

            ' Grid, lists, menus and the other action buttons are disabled before the worker
            ' starts, so their contents cannot be changed by the user mid-run. This button stays
            ' enabled as Cancel.
            OptionsToolStripMenuItem.Enabled = False : GoToToolStripMenuItem.Enabled = False : searchLST2.Enabled = False : PathCheckButton.Enabled = False : History2BTN.Enabled = False : ResultList.Enabled = False : addAPK.Enabled = False : AddFolder.Enabled = False : History1BTN.Enabled = False : DataGridView1.Enabled = False : ScanButton.Enabled = False : CopyBTN.Enabled = False : MoveBTN.Enabled = False

            BackBTN.Enabled = False

            deleteWorker.RunWorkerAsync()

        End If

    End Sub

    Private Sub OpenPathClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultList.DoubleClick
        ' This opens the folder typed in PathTextBox, whichever list entry was double-clicked.
        System.Diagnostics.Process.Start(PathTextBox.Text)
    End Sub

    Private Sub CloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackBTN.Click
        ' Any exception raised while closing is ignored.
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub CopyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyBTN.Click

        ' With no selected rows, the click does nothing, in both the start and the cancel mode.
        If DataGridView1.SelectedRows.Count <= 0 Then Exit Sub

        Dim y As Boolean = CopyBTN.Text = Translate("CancelBTN", "Cancel")

        If y = True Then

            _cancelRequested = True

        Else

            CopyBTN.Text = Translate("CancelBTN", "Cancel")

            _cancelRequested = False
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True

            OptionsToolStripMenuItem.Enabled = False : GoToToolStripMenuItem.Enabled = False : searchLST2.Enabled = False : PathCheckButton.Enabled = False : History2BTN.Enabled = False : ResultList.Enabled = False : addAPK.Enabled = False : AddFolder.Enabled = False : History1BTN.Enabled = False : DataGridView1.Enabled = False : ScanButton.Enabled = False : DeleteButton.Enabled = False : MoveBTN.Enabled = False

            BackBTN.Enabled = False

            copyWorker.RunWorkerAsync()

        End If

    End Sub

    Private Sub MoveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveBTN.Click

        ' The steps match CopyClick. Only the worker differs, and this button is the one left
        ' enabled as Cancel.
        If DataGridView1.SelectedRows.Count <= 0 Then Exit Sub

        Dim y As Boolean = MoveBTN.Text = Translate("CancelBTN", "Cancel")

        If y = True Then

            _cancelRequested = True

        Else

            MoveBTN.Text = Translate("CancelBTN", "Cancel")

            _cancelRequested = False
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True


            OptionsToolStripMenuItem.Enabled = False : GoToToolStripMenuItem.Enabled = False : searchLST2.Enabled = False : PathCheckButton.Enabled = False : History2BTN.Enabled = False : ResultList.Enabled = False : addAPK.Enabled = False : AddFolder.Enabled = False : History1BTN.Enabled = False : DataGridView1.Enabled = False : ScanButton.Enabled = False : DeleteButton.Enabled = False : CopyBTN.Enabled = False

            BackBTN.Enabled = False

            moveWorker.RunWorkerAsync()

        End If

    End Sub

    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick


    End Sub

    Private Sub OnGridCellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown

        ' The menu logic runs only while at least one row is selected. Both sides of the And test
        ' the same count.
        If DataGridView1.SelectedRows.Count > 0 And DataGridView1.SelectedRows.Count > 0 Then

            ContextMenuStrip1.RightToLeft = Me.RightToLeft

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ' The clicked row index is kept in the menu item's Tag for its own handler to read
                ' later. It is -1 when a header row is clicked.
                ClearCategoryToolStripMenuItem.Tag = e.RowIndex

                ' Copy and Move need an existing target folder. For example, with 3 rows selected,
                ' the item reads "Copy 3 file(s) to". Otherwise the items show the bare verb and
                ' are disabled.
                If My.Computer.FileSystem.DirectoryExists(PathTextBox.Text) = True Then

                    CopyToolStripMenuItem.Text = Translate("CopyVarBTN", "Copy") & " " & DataGridView1.SelectedRows.Count.ToString & " " & Translate("FilesVarTo", "file(s) to")
                    MoveToolStripMenuItem.Text = Translate("MoveVarBTN", "Move") & " " & DataGridView1.SelectedRows.Count.ToString & " " & Translate("FilesVarTo", "file(s) to")

                    CopyToolStripMenuItem.Enabled = True
                    MoveToolStripMenuItem.Enabled = True
                Else
                    CopyToolStripMenuItem.Text = Translate("CopyVarBTN", "Copy")
                    MoveToolStripMenuItem.Text = Translate("MoveVarBTN", "Move")
                    CopyToolStripMenuItem.Enabled = False
                    MoveToolStripMenuItem.Enabled = False
                End If

                DeleteToolStripMenuItem.Text = Translate("DeleteVarBTN", "Delete") & " " & DataGridView1.SelectedRows.Count.ToString & Translate("FilesVar", " file(s)")
                OpenToolStripMenuItem1.Text = Translate("OpenVarBTN", "Open") & " " & DataGridView1.SelectedRows.Count.ToString & " " & Translate("FoldersVar", " folder(s)")

                ContextMenuStrip1.Show(Control.MousePosition)

            ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then

                ' A middle click toggles one row's selection. Header clicks give a negative
                ' RowIndex and are skipped.
                If Not e.RowIndex < 0 Then

                    DataGridView1.Rows(e.RowIndex).Selected = Not DataGridView1.Rows(e.RowIndex).Selected

                End If

            End If
        End If

    End Sub

    Private Sub OnFormDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        ' Drops that carry no file list are ignored.
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub

        For Each file As Object In e.Data.GetData(DataFormats.FileDrop)

            ' The extension test ignores case, so dropping C:\a\b.APK adds a row with the value
            ' "b" in column 0 and "C:\a" as that cell's tooltip.
            If Path.GetExtension(CStr(file)).ToLower() = ".apk" Then

                DataGridView1.Rows.Add()

                DataGridView1(0, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(file.ToString)
                DataGridView1(0, DataGridView1.Rows.Count - 1).ToolTipText = Path.GetDirectoryName(file.ToString)

            End If
        Next

    End Sub

    Private Sub OnGridMouseEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

    End Sub


    Private Sub OnGridRowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved

        ' Delete, Copy and Move stay enabled exactly while the grid has rows.
        If DataGridView1.Rows.Count > 0 Then
            DeleteButton.Enabled = True : CopyBTN.Enabled = True : MoveBTN.Enabled = True
        Else : DeleteButton.Enabled = False : CopyBTN.Enabled = False : MoveBTN.Enabled = False
        End If

        ' The caption shows the grid count, the scan text and the list count, for example "3 <
        ' Scan > 12". Scanning needs both counts above zero.
        ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString

        If DataGridView1.Rows.Count > 0 And ResultList.Items.Count > 0 Then
            ScanButton.Enabled = True
        Else
            ScanButton.Enabled = False
        End If

    End Sub

    Private Sub OnListBoxMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ResultList.MouseDown

        contextMenuStrip2.RightToLeft = Me.RightToLeft

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The Open item is shown only when a list entry is selected, because its handler
            ' indexes by SelectedIndex.
            OpenToolStripMenuItem.Visible = ResultList.SelectedIndex >= 0
            contextMenuStrip2.Show(Control.MousePosition)

        End If

    End Sub

    Private Sub OnPlaceholderEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultList.SelectedIndexChanged

    End Sub

    Private Sub OpenSelectedFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        On Error Resume Next
        ' The selected index is used in _fileNameList, which holds the path relative to the root.
        ' With root C:\x and the entry "sub\app", this opens C:\x\sub. Errors such as index -1 are
        ' ignored.
        System.Diagnostics.Process.Start(IO.Path.GetDirectoryName(PathTextBox.Text & "\" & _fileNameList.Items(ResultList.SelectedIndex).ToString & ".apk"))
    End Sub

    Private Sub RefreshApkList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' With a missing or empty path there is nothing to list, and both lists are kept.
        If Not My.Computer.FileSystem.DirectoryExists(PathTextBox.Text) Then Exit Sub

        ResultList.Items.Clear()
        _fileNameList.Items.Clear()

        ' Files directly in the root are added first, to both lists as bare names without the
        ' extension.
        For Each foundFile As FileInfo In My.Computer.FileSystem.GetDirectoryInfo(PathTextBox.Text).GetFiles("*.apk", SearchOption.TopDirectoryOnly)
            _fileNameList.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
            ResultList.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
        Next

        ' After that, every subfolder at any depth adds its files with the folder path relative to
        ' the root. An unreadable subfolder, as under a drive root, ends this pass there; the files
        ' found so far stay listed.
        Try
            For Each foundDir As String In My.Computer.FileSystem.GetDirectories(PathTextBox.Text, FileIO.SearchOption.SearchAllSubDirectories)
                For Each foundFile As FileInfo In My.Computer.FileSystem.GetDirectoryInfo(foundDir).GetFiles("*.apk", SearchOption.TopDirectoryOnly)
                    Dim NameCombine As String = foundDir.ToString.Replace(PathTextBox.Text & "\", "") & "\" & foundFile.ToString
                    ' For root C:\apps, folder C:\apps\games\old and file x.apk, _fileNameList
                    ' gets "games\old\x" while ResultList gets only "x". This is why the two lists
                    ' must stay index-aligned, and why ResultList can hold equal names from
                    ' different folders.
                    _fileNameList.Items.Add(foundDir.ToString.Replace(PathTextBox.Text & IO.Path.DirectorySeparatorChar, "") & "\" & Path.GetFileNameWithoutExtension(foundDir.ToString & "\" & foundFile.ToString))

                    ResultList.Items.Add(Path.GetFileNameWithoutExtension(foundDir.ToString & "\" & foundFile.ToString))

                Next

            Next
        Catch ex As Exception
        End Try
        ' The listed folder is saved to the settings only after the listing finishes, including
        ' when a subfolder error ended it early.
        My.Settings.LastPath = PathTextBox.Text

        ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString

        ScanButton.Enabled = DataGridView1.Rows.Count <> 0 And ResultList.Items.Count <> 0

        ' With grid rows, the Delete and Copy captions show the row count, for example "&Delete 4
        ' file(s)".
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
                ' This is the outcome whenever the grid is empty: the buttons are disabled and
                ' lose their counts.
                DeleteButton.Enabled = False
                DeleteButton.Text = Translate("DeleteVarBTN", "&Delete")
                CopyBTN.Enabled = False
                CopyBTN.Text = Translate("CopyVarBTN", "Copy")
                MoveBTN.Text = Translate("MoveVarBTN", "&Move")
            End If
        End If

        ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
        ' Move always follows Copy's enabled state, so the branches above only need to set Copy.
        MoveBTN.Enabled = CopyBTN.Enabled
    End Sub

    Private Sub ScrollDayMessage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dayScroll.Tick
        ' On each timer tick the banner moves 5 pixels left. Once its right edge reaches 0 (for
        ' example, Left -100 with Width 100), it jumps to the form's width and enters again from
        ' the right.
        If DayMessage.Left + DayMessage.Width > 0 Then
            DayMessage.Left -= 5
        Else
            DayMessage.Left = Me.Width
        End If

    End Sub

    Private Sub OnFormLoadEmpty(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.Click
    End Sub
End Class
