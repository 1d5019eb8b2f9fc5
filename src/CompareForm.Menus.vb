' Menu handlers for the compare form: picking an exceptions text file, storing options in
' My.Settings, starting the manual move and copy background workers, and switching to the other
' tool forms. The move and copy handlers put the destination in their menu item's Tag. They then
' swap the item's caption to a translated Cancel label, which marks a run in progress, disable the
' form's controls and start a BackgroundWorker. The form-switch handlers save this form's size and
' location, show the target form and then close this one.
Imports apkOrganize.APKTools
Imports System.IO
Imports apkOrganize.Settings
Partial Public Class CompareForm
    Inherits System.Windows.Forms.Form

#Region "Menu functions"
    Private Sub BrowseExceptionFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExceptionListToolStripMenuItem.Click
        Dim FileDialog As New OpenFileDialog
        FileDialog.Filter = "Text files|*.txt"
        ' The menu item's own caption holds the current exceptions path, so the dialog starts in
        ' that file's folder only when the caption names an existing file.
        If My.Computer.FileSystem.FileExists(ExceptionListToolStripMenuItem.Text) Then
            FileDialog.InitialDirectory = Path.GetDirectoryName(ExceptionListToolStripMenuItem.Text)
        End If
        If FileDialog.ShowDialog = DialogResult.OK Then
            ' The setting and the caption are updated together, so the menu always displays the
            ' chosen path.
            My.Settings.ExceptionsPath = FileDialog.FileName
            ExceptionListToolStripMenuItem.Text = FileDialog.FileName
        End If
    End Sub

    Private Sub SaveSubFoldersSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFromSubFoldersToolStripMenuItem.Click
        ' Saved at once, so the checkbox state persists without waiting for another save.
        My.Settings.CompareSub = AddFromSubFoldersToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub OnMoveItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MoveToolStripMenuItem.DropDownItemClicked
        ' The worker is started with no argument, so the destination reaches it through this Tag:
        ' first the clicked item's caption, then a chosen folder path if that item matches
        ' PathCheckButton's caption.
        MoveToolStripMenuItem.Tag = e.ClickedItem.Text.ToString
        DataGridView1.Tag = ""
        If MoveToolStripMenuItem.Tag = PathCheckButton.Text Then
            ContextMenuStrip1.Close()
            Dim FoldersDialog As New FolderBrowserDialog
            ' If the folder dialog is cancelled, the handler exits with Tag still holding the
            ' caption and no controls disabled.
            If FoldersDialog.ShowDialog = DialogResult.OK Then
                MoveToolStripMenuItem.Tag = FoldersDialog.SelectedPath
            Else
                Exit Sub
            End If
        End If
        ' The caption acts as the run-state flag. While a move is running it reads the translated
        ' Cancel text, so another click only sets _cancelRequested instead of starting a second
        ' run.
        If MoveToolStripMenuItem.Text = Translate("CancelBTN", "Cancel") Then
            _cancelRequested = True
            CancelToolStripMenuItem.Visible = False
        Else
            MoveToolStripMenuItem.Text = Translate("CancelBTN", "Cancel")
            CancelToolStripMenuItem.Visible = True
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True
            _cancelRequested = False

            ' Everything that could change the grid, the lists or the destination is disabled
            ' before the worker starts, so they stay fixed while it runs.
            OptionsToolStripMenuItem.Enabled = False
            GoToToolStripMenuItem.Enabled = False

            searchLST2.Enabled = False
            PathCheckButton.Enabled = False
            History2BTN.Enabled = False
            ResultList.Enabled = False
            addAPK.Enabled = False
            AddFolder.Enabled = False
            History1BTN.Enabled = False
            DataGridView1.Enabled = False
            ScanButton.Enabled = False
            DeleteButton.Enabled = False
            CopyBTN.Enabled = False
            MoveBTN.Enabled = False
            BackBTN.Enabled = False
            ' RunWorkerAsync throws if the worker is already busy. The caption check above is what
            ' prevents a second start.
            manualMoveWorker.RunWorkerAsync()
        End If
    End Sub
    Private Sub CopyToolStripMenuItem_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CopyToolStripMenuItem.DropDownItemClicked
        CopyToolStripMenuItem.Tag = e.ClickedItem.Text.ToString
        If CopyToolStripMenuItem.Tag = PathCheckButton.Text Then
            ContextMenuStrip1.Close()
            Dim FoldersDialog As New FolderBrowserDialog
            If FoldersDialog.ShowDialog = DialogResult.OK Then
                CopyToolStripMenuItem.Tag = FoldersDialog.SelectedPath
            Else
                Exit Sub
            End If
        End If
        ' Unlike the move handler, DataGridView1.Tag is cleared only after the folder dialog
        ' succeeds, so cancelling the dialog leaves it untouched.
        DataGridView1.Tag = ""
        If CopyToolStripMenuItem.Text = Translate("CancelBTN", "Cancel") Then
            _cancelRequested = True
            CancelToolStripMenuItem.Visible = False
        Else
            CopyToolStripMenuItem.Text = Translate("CancelBTN", "Cancel")
            CancelToolStripMenuItem.Visible = True
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True
            _cancelRequested = False

            OptionsToolStripMenuItem.Enabled = False
            GoToToolStripMenuItem.Enabled = False

            searchLST2.Enabled = False
            PathCheckButton.Enabled = False
            History2BTN.Enabled = False
            ResultList.Enabled = False
            addAPK.Enabled = False
            AddFolder.Enabled = False
            History1BTN.Enabled = False
            DataGridView1.Enabled = False
            ScanButton.Enabled = False
            DeleteButton.Enabled = False
            CopyBTN.Enabled = False
            MoveBTN.Enabled = False
            BackBTN.Enabled = False
            ' This uses the same cancel-caption and disable pattern as the move handler, but with
            ' its own worker and its own Tag.
            manualCopyWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub OnCellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    Private Sub ShowMessage(ByVal Title As String, ByVal Body As String)
        ' Closing the default MessageForm instance first resets any copy left open before it is
        ' reconfigured and shown modally over this form.
        My.Forms.MessageForm.Close()
        My.Forms.MessageForm.RightToLeft = Me.RightToLeft
        My.Forms.MessageForm.Tag = "0,Compare"
        My.Forms.MessageForm.Text = Title
        My.Forms.MessageForm.MessageBody.Text = Body
        My.Forms.MessageForm.ShowDialog(Me)
    End Sub

    Private Sub OpenSearchForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Me.Tag = " "
        My.Forms.SearchForm.RightToLeft = Me.RightToLeft
        ' SaveSizeLocation receives True only when the form is maximized, so that state is
        ' recorded separately from the normal bounds.
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owner is set only for the Show call and then cleared. An owned form closes with its
        ' owner, so the new form would otherwise close when Me.Close runs.
        My.Forms.SearchForm.Owner = Me
        My.Forms.SearchForm.Show()
        My.Forms.SearchForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub OpenBackupForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupRestoreToolStripMenuItem1.Click
        ' This follows the same save, show and close sequence as OpenSearchForm, targeting
        ' BackupForm.
        Me.Tag = " "
        My.Forms.BackupForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        My.Forms.BackupForm.Owner = Me
        My.Forms.BackupForm.Show()
        My.Forms.BackupForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub OpenInstallForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallUninstallToolStripMenuItem.Click
        ' This follows the same sequence, targeting InstallForm.
        Me.Tag = " "
        My.Forms.InstallForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        My.Forms.InstallForm.Owner = Me
        My.Forms.InstallForm.Show()
        My.Forms.InstallForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub OpenRenameForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem1.Click
        ' This follows the same sequence, targeting RenameForm.
        Me.Tag = " "
        My.Forms.RenameForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        My.Forms.RenameForm.Owner = Me
        My.Forms.RenameForm.Show()
        My.Forms.RenameForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub SetComparePackageName(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackageNameToolStripMenuItem.Click
        ' Clearing the other two items makes the three compare-method items behave as a
        ' single-choice group. CompareMethod is assigned here but not saved.
        LabelVVersionToolStripMenuItem.Checked = False
        FullNameToolStripMenuItem.Checked = False
        PackageNameToolStripMenuItem.Checked = True
        My.Settings.CompareMethod = 2
    End Sub

#End Region

End Class
