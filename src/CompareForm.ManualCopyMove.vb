' Runs copy, move and category-check passes over the selected rows of DataGridView1 on
' BackgroundWorkers, then puts the form back into its idle state. Each DoWork handler walks the
' grid and builds a file path from column 0, using the cell's tooltip as the folder and its value
' as the name plus ".apk". It reports progress to the UI thread through Invoke and stops between
' rows once the shared _cancelRequested flag is set. Completion handlers re-enable the controls,
' show a finish or "not found categories" message depending on whether DataGridView1.Tag is empty,
' and refresh the list. The remaining handlers are grid context-menu actions and a mouse-wheel
' scroller used while the grid is disabled.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Runtime.InteropServices


Partial Public Class CompareForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signatures for callbacks marshalled to the UI thread; the workers below call _statusCallback
    ''' with (current, count, firstDisplay, text) and _dataGridCallback with (column, row, value,
    ''' tooltip, forceSelect).
    ''' </summary>
    Public Delegate Sub UpdateDataGridDelegate(ByVal Col As Integer, ByVal Row As Integer, ByVal Value As String, ByVal ToolTip As String, ByVal ForceSelect As Boolean)
    Public Delegate Sub UpdateProgressDelegate()
    Public Delegate Sub OkmessageDelegate(ByVal title As String, ByVal body As String)
    Public Delegate Sub UpdateStatusDelegate(ByVal Current As Integer, ByVal Count As Integer, ByVal FirstDisplay As Boolean, ByVal Text As String)

    ''' <summary>
    ''' Snapshot of one grid row, used by RemoveMissingFiles to rebuild the grid; an untouched entry
    ''' has FileName Nothing and is skipped on rebuild.
    ''' </summary>
    Private Structure FileEntry
        Public FileName As String
        Public FilePath As String
        Public Label As String
        Public LabelToolTip As String
    End Structure

#Region "Copy Method"
    ''' <summary>
    ''' Runs on the worker thread; On Error Resume Next means a failing row is passed over and the
    ''' loop goes on to the next one. AA counts only selected rows, so it is the position shown in
    ''' the status, not the grid index.
    ''' </summary>
    Private Sub CopySelectedFiles2(ByVal e As Object, ByVal o As ComponentModel.DoWorkEventArgs) Handles manualCopyWorker.DoWork
        On Error Resume Next
        Dim AA As Integer = 0
        For ai2 As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If Me.DataGridView1.Item(0, ai2).Selected = True Then
                AA += 1

                ' Progress is sent before the cancel check, so the status names the row about to
                ' be copied even if the loop then stops; the third selected row of five sends (3,
                ' 5, False, "Copying name").
                Me.Invoke(Me._statusCallback, AA, Me.DataGridView1.SelectedRows.Count, False, Translate("CopyingVar", "Copying") & " " & Me.DataGridView1.Item(0, ai2).Value)

                If _cancelRequested = True Then
                    Exit For
                End If

                ' A tooltip of "C:\apps" and a value of "game" give "C:\apps\game.apk"; the
                ' destination folder is whatever string sits in CopyToolStripMenuItem.Tag.
                Dim ApkFrom As String = Me.DataGridView1.Item(0, ai2).ToolTipText & "\" & Me.DataGridView1.Item(0, ai2).Value & ".apk"
                Dim ApkTo As String = CopyToolStripMenuItem.Tag & "\" & Me.DataGridView1.Item(0, ai2).Value & ".apk"

                ' The comparison ignores case, so a file whose destination is its own location is
                ' not copied onto itself.
                If ApkFrom.ToLower <> ApkTo.ToLower Then
                    ' OnlyErrorDialogs shows shell dialogs only for errors, and DoNothing keeps a
                    ' user cancel in such a dialog from raising an exception.
                    FileIO.FileSystem.CopyFile(ApkFrom, ApkTo, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the copy worker ends; when the form is not visible it does
    ''' nothing at all, including re-enabling controls.
    ''' </summary>
    Private Sub OnCopyCompleted(ByVal e As Object, ByVal o As ComponentModel.RunWorkerCompletedEventArgs) Handles manualCopyWorker.RunWorkerCompleted
        If Me.Visible = True Then
            ' A non-empty Tag is shown as the not-found categories text; Tag is emptied afterwards
            ' so the next run starts clean.
            If Me.DataGridView1.Tag = "" Then
                ShowMessage(Me.Text, Translate("MsgFinish", "Finish"))
            Else
                ShowMessage(Translate("NotFoundCategories", "Not founded categories"), Me.DataGridView1.Tag)
            End If
            RefreshApkList(Nothing, Nothing)
            Me.DataGridView1.Tag = ""

            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = False
            CancelToolStripMenuItem.Visible = False
            OptionsToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            searchLST2.Enabled = True
            PathCheckButton.Enabled = True
            History2BTN.Enabled = True
            ResultList.Enabled = True
            addAPK.Enabled = True
            AddFolder.Enabled = True
            History1BTN.Enabled = True
            Me.DataGridView1.Enabled = True
            DeleteButton.Enabled = True
            ScanButton.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            BackBTN.Enabled = True

            UpdateButtonTexts()

            ' Overrides the unconditional enable above: scanning needs at least one grid row and
            ' at least one item in ResultList.
            Me.ScanButton.Enabled = (Me.DataGridView1.Rows.Count <> 0) And (Me.ResultList.Items.Count <> 0)

            Me.Focus()
            Me.DataGridView1.Refresh()
        End If
    End Sub
#End Region

#Region "Move Method"
    ''' <summary>
    ''' Same path rules as the copy worker, with MoveToolStripMenuItem.Tag as the destination; here
    ''' the cancel check wraps the file work, and the progress line still goes out first.
    ''' </summary>
    Private Sub MoveSelectedFiles2(ByVal e As Object, ByVal o As ComponentModel.DoWorkEventArgs) Handles manualMoveWorker.DoWork
        On Error Resume Next
        Dim AA As Integer = 0
        For ai2 As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If Me.DataGridView1.Item(0, ai2).Selected = True Then
                AA += 1

                Me.Invoke(Me._statusCallback, AA, Me.DataGridView1.SelectedRows.Count, False, Translate("MovingVar", "Moving") & " " & Me.DataGridView1.Item(0, ai2).Value)
                If _cancelRequested = False Then
                    Dim ApkFrom As String = Me.DataGridView1.Item(0, ai2).ToolTipText & "\" & Me.DataGridView1.Item(0, ai2).Value & ".apk"
                    Dim ApkTo As String = MoveToolStripMenuItem.Tag & "\" & Me.DataGridView1.Item(0, ai2).Value & ".apk"
                    If ApkFrom.ToLower <> ApkTo.ToLower Then
                        My.Computer.FileSystem.MoveFile(ApkFrom, ApkTo, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                    End If
                Else
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a move, rebuilds the grid so that it keeps every unselected row and only those
    ''' selected rows whose source file still exists, which drops the rows that were actually moved.
    ''' </summary>
    Private Sub RemoveMissingFiles(ByVal e As Object, ByVal o As ComponentModel.RunWorkerCompletedEventArgs) Handles manualMoveWorker.RunWorkerCompleted
        If Me.Visible = True Then
            If Me.DataGridView1.Tag = "" Then
                ShowMessage(Me.Text, Translate("MsgFinish", "Finish"))
            Else
                ShowMessage(Translate("NotFoundCategories", "Not founded categories"), Me.DataGridView1.Tag)
            End If
            RefreshApkList(Nothing, Nothing)
            Me.DataGridView1.Tag = ""
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = False

            ' The upper bound is Rows.Count, so every grid index fits and one spare slot stays
            ' empty; with 4 rows the indices run 0 to 4.
            Dim MoveTemp(Me.DataGridView1.Rows.Count - 1 + 1) As FileEntry

            For ai As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                If Me.DataGridView1.Item(0, ai).Selected = True Then
                    ' A selected row survives only if its file is still at the original path, for
                    ' example when the move failed or was skipped because source and destination
                    ' matched.
                    If My.Computer.FileSystem.FileExists(Me.DataGridView1.Item(0, ai).ToolTipText & "\" & Me.DataGridView1.Item(0, ai).Value & ".apk") Then
                        MoveTemp(ai).FileName = Me.DataGridView1.Item(0, ai).Value
                        MoveTemp(ai).FilePath = Me.DataGridView1.Item(0, ai).ToolTipText
                        MoveTemp(ai).Label = Me.DataGridView1.Item(1, ai).Value
                        MoveTemp(ai).LabelToolTip = Me.DataGridView1.Item(1, ai).ToolTipText
                    End If
                Else
                    MoveTemp(ai).FileName = Me.DataGridView1.Item(0, ai).Value
                    MoveTemp(ai).FilePath = Me.DataGridView1.Item(0, ai).ToolTipText
                    MoveTemp(ai).Label = Me.DataGridView1.Item(1, ai).Value
                    MoveTemp(ai).LabelToolTip = Me.DataGridView1.Item(1, ai).ToolTipText
                End If

            Next

            ' The grid is cleared and refilled from the snapshot in the same order; the new rows
            ' carry no selection.
            Me.DataGridView1.Rows.Clear()

            For Each iq As FileEntry In MoveTemp
                ' Entries left at their default, meaning moved rows and the spare slot, have
                ' FileName Nothing and are not re-added.
                If Not iq.FileName Is Nothing Then
                    Me.DataGridView1.Rows.Add()
                    Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).Value = iq.FileName
                    Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText = iq.FilePath
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = iq.Label
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = iq.LabelToolTip
                End If
            Next

            Me.CancelToolStripMenuItem.Visible = False

            OptionsToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            searchLST2.Enabled = True
            PathCheckButton.Enabled = True
            History2BTN.Enabled = True
            ResultList.Enabled = True
            addAPK.Enabled = True
            AddFolder.Enabled = True
            History1BTN.Enabled = True
            Me.DataGridView1.Enabled = True
            DeleteButton.Enabled = True
            ScanButton.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            BackBTN.Enabled = True

            UpdateButtonTexts()

            Me.ScanButton.Enabled = (Me.DataGridView1.Rows.Count <> 0) And (Me.ResultList.Items.Count <> 0)
            Me.Focus()
            Me.DataGridView1.Refresh()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Sets the flag that each worker loop checks between rows, so a file already being copied or
    ''' moved still finishes. Any exception from the CancelAsync call is ignored.
    ''' </summary>
    Private Sub OnCancelClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        _cancelRequested = True
        CancelToolStripMenuItem.Visible = False
        Try
            CategoryClass.readHTML.CancelAsync()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scrolls to the first row whose column 1 cell is selected, locks the form and starts
    ''' categoryWorker. _cancelRequested is reset before RunWorkerAsync, so an earlier cancel does
    ''' not stop the new run at once.
    ''' </summary>
    Private Sub StartBackgroundScan(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckToolStripMenuItem.Click, CheckToolStripMenuItem1.Click
        For ai As Integer = 0 To Me.DataGridView1.Rows.Count - 1

            If Me.DataGridView1.Item(1, ai).Selected = True Then
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = ai
                Exit For
            End If

        Next


        Me.CancelToolStripMenuItem.Visible = True
        Me.ToolStripStatusLabel1.Text = ""
        Me.ToolStripStatusLabel1.Visible = True
        Me._cancelRequested = False
        OptionsToolStripMenuItem.Enabled = False
        GoToToolStripMenuItem.Enabled = False
        searchLST2.Enabled = False
        PathCheckButton.Enabled = False
        History2BTN.Enabled = False
        ResultList.Enabled = False
        addAPK.Enabled = False
        AddFolder.Enabled = False
        History1BTN.Enabled = False
        Me.DataGridView1.Enabled = False
        ScanButton.Enabled = False
        DeleteButton.Enabled = False
        CopyBTN.Enabled = False
        MoveBTN.Enabled = False
        BackBTN.Enabled = False

        categoryWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Handles clicks on the copy item but does nothing; CopySelectedFiles2 only reads this item's
    ''' Tag as the destination folder.
    ''' </summary>
    Private Sub OnPlaceholderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' For each selected row, RenameClass.Rename is applied to the row's apk path and its string
    ''' result is split on "|". The third field is passed to CategoryClass.Search, and the outcome
    ''' is written into column 2 through _dataGridCallback. Unlike the copy worker, the cancel check
    ''' comes before the count and the progress message.
    ''' </summary>
    Private Sub CheckSelectedCategories(ByVal e As Object, ByVal o As System.ComponentModel.DoWorkEventArgs) Handles categoryWorker.DoWork
        On Error Resume Next
        If Me.Visible Then
            Dim AA As Integer = 0
            For ai2 As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                If Me.DataGridView1.Item(0, ai2).Selected = True Then

                    If _cancelRequested = False Then
                        AA += 1

                        Me.Invoke(Me._statusCallback, AA, Me.DataGridView1.SelectedRows.Count, True, Translate("CheckingVar", "Checking") & " " & Me.DataGridView1.Item(0, ai2).Value)
                        Dim CatName As String = ""
                        Dim NewCatvalue As String = ""
                        Dim CheckingResult As String = RenameClass.Rename(Me.DataGridView1.Item(0, ai2).ToolTipText & "\" & Me.DataGridView1.Item(0, ai2).Value & ".apk").ToString
                        If CheckingResult <> "" Then
                            ' For a result of "a|b|c|d" the split gives four fields, and
                            ' NewCatvalue becomes "c".
                            Dim ARR As String() = CheckingResult.Split("|")
                            NewCatvalue = ARR(2)
                            CatName = CategoryClass.Search(NewCatvalue)


                        Else
                            ' "|" serves as the no-category marker, whether it comes from an empty
                            ' Rename result or from Search itself.
                            CatName = "|"
                        End If

                        ' For the marker an empty string is written, which clears any category
                        ' shown earlier for that row.
                        If CatName = "|" Then
                            Me.Invoke(Me._dataGridCallback, 2, ai2, "", "", False)
                        Else
                            Me.Invoke(Me._dataGridCallback, 2, ai2, CatName, "", False)
                        End If
                    Else
                        Exit For

                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Restores the controls and scrolls to the first row whose column 0 cell is selected. Unlike
    ''' the copy and move completions, it runs even when the form is hidden and leaves ScanButton
    ''' enabled without the row-count check.
    ''' </summary>
    Private Sub CheckSelected_completed(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles categoryWorker.RunWorkerCompleted
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel1.Visible = False
        CancelToolStripMenuItem.Visible = False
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
        Me.Focus()
        Me.DataGridView1.Refresh()

        For ai As Integer = 0 To Me.DataGridView1.Rows.Count - 1

            If Me.DataGridView1.Item(0, ai).Selected = True Then
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = ai
                Exit For
            End If

        Next
    End Sub

    ''' <summary>
    ''' The item's Tag must hold a row index before the click; CInt turns it into the row whose
    ''' category cell is blanked, and Tag is then reset to empty.
    ''' </summary>
    Private Sub ClearCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCategoryToolStripMenuItem.Click
        DataGridView1.Item(2, CInt(ClearCategoryToolStripMenuItem.Tag)).Value = ""
        ClearCategoryToolStripMenuItem.Tag = ""
    End Sub

    ''' <summary>
    ''' Blanks column 2 in every row, which is the same cell the category check fills.
    ''' </summary>
    Private Sub ClearAllCategories(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllCategoriesToolStripMenuItem.Click
        For ai As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Item(2, ai).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Saves the setting straight away, so the choice persists even if the form is later closed
    ''' abnormally.
    ''' </summary>
    Private Sub SaveAutoCheckSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoCheckAfterScanToolStripMenuItem.Click
        My.Settings.AutoCheckCategory = AutoCheckAfterScanToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Handles the form's wheel event, and acts only while the grid is disabled during background
    ''' work and the pointer is inside the grid's bounds. In that case it scrolls three rows per
    ''' notch.
    ''' </summary>
    Private Sub OnGridMouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
            If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                If DataGridView1.Enabled = False Then

                    If e.Delta > 0 Then
                        ' Scrolling up from index 5 gives 2; from index 2 or below nothing moves,
                        ' so the view never reaches a negative index.
                        If DataGridView1.FirstDisplayedScrollingRowIndex > 2 Then
                            DataGridView1.FirstDisplayedScrollingRowIndex -= 3
                            Exit Sub
                        End If
                    Else
                        ' With 20 rows, scrolling down is allowed only while the first shown index
                        ' is below 16, which keeps index plus 3 within range.
                        If DataGridView1.FirstDisplayedScrollingRowIndex < DataGridView1.Rows.Count - 1 - 3 Then
                            DataGridView1.FirstDisplayedScrollingRowIndex += 3
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub SelectAllRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeletAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub ClearAllRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' The keep, clear and reorder handlers pass the grid itself to ManageDataGridClass, which does
    ''' the row work.
    ''' </summary>
    Private Sub KeepSelectedRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepToolStripMenuItem3.Click
        ManageDataGridClass.KeepSelected(DataGridView1)
    End Sub

    Private Sub ClearSelectedRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem3.Click
        ManageDataGridClass.ClearSelected(DataGridView1)
    End Sub

    Private Sub MoveSelectedRowsDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToDownToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedDown(DataGridView1)

    End Sub

    Private Sub MoveSelectedRowsUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToTopToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedUp(DataGridView1)
    End Sub

    ''' <summary>
    ''' Handles clicks on the move item but does nothing; MoveSelectedFiles2 only reads this item's
    ''' Tag as the destination folder.
    ''' </summary>
    Private Sub MoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Despite its name it handles the context menu's Opening event, and since it is empty the menu
    ''' opens unchanged.
    ''' </summary>
    Private Sub OnFormClosingNoOp(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub
End Class
