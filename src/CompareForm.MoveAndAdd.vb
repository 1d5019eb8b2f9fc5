' Lets the user build a grid of APK files (name in column 0 with its folder in the tooltip), then
' move, delete or open the selected ones, and keeps the buttons' labels and enabled states in step
' with the grid. A move runs on moveWorker: MoveSelectedFiles counts successes in MoveBTN.Tag, and
' OnMoveCompleted reads that count, rebuilds the grid without the moved files and re-enables the
' controls. DeleteSelectedFiles rebuilds the grid the same way after sending files to the recycle
' bin. Every visible string passes through Translate, which looks keys up in the LocalLanguage
' grid. A search box with a gray placeholder steps through ResultList on Enter.
Partial Public Class CompareForm
    Inherits System.Windows.Forms.Form

    Private Sub MoveSelectedFiles(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles moveWorker.DoWork
        ' With Resume Next, any failure (a locked file, a bad path) just skips to the next
        ' statement, so that row is not counted as moved and the loop carries on.
        On Error Resume Next
        Dim Icount As Integer = 0
        ' MoveBTN.Tag holds the number of confirmed moves for OnMoveCompleted, so it must start at
        ' zero for each run.
        MoveBTN.Tag = 0
        If DataGridView1.Rows.Count > 0 Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' The cancel flag is checked once per row; once it is set, the rest of the rows
                ' are left untouched.
                If Not _cancelRequested Then
                    If DataGridView1.Item(0, i).Selected Then
                        Icount += 1
                        ' Progress is sent through Invoke so the status callback runs on the
                        ' form's thread, given as the running count out of the number of selected
                        ' rows.
                        Me.Invoke(_statusCallback, Icount, DataGridView1.SelectedRows.Count, False, Translate("MovingVar", "Moving") & " " & DataGridView1.Item(0, i).Value)
                        ' The source is the row's folder (column 0 tooltip) plus its name and
                        ' ".apk", for example "C:\in" and "app" give "C:\in\app.apk".
                        Dim File1 As String = DataGridView1.Item(0, i).ToolTipText & "\" & DataGridView1.Item(0, i).Value & ".apk"
                        Dim File2 As String = ""
                        ' The folder under PathTextBox named by column 2 is created first, so the
                        ' fallback target below normally exists.
                        If Not My.Computer.FileSystem.DirectoryExists(PathTextBox.Text & "\" & DataGridView1.Item(2, i).Value) Then
                            My.Computer.FileSystem.CreateDirectory(PathTextBox.Text & "\" & DataGridView1.Item(2, i).Value)
                        End If
                        ' If column 1's tooltip is an existing folder it wins as the destination;
                        ' otherwise the file goes to PathTextBox\column2, e.g.
                        ' "D:\out\Games\app.apk". File2 stays empty when neither folder exists.
                        If My.Computer.FileSystem.DirectoryExists(DataGridView1.Item(1, i).ToolTipText) Then
                            File2 = DataGridView1.Item(1, i).ToolTipText & "\" & DataGridView1.Item(0, i).Value & ".apk"
                        Else
                            If My.Computer.FileSystem.DirectoryExists(PathTextBox.Text & "\" & DataGridView1.Item(2, i).Value) Then
                                File2 = PathTextBox.Text & "\" & DataGridView1.Item(2, i).Value & "\" & DataGridView1.Item(0, i).Value & ".apk"
                            End If
                        End If
                        ' The case-insensitive comparison skips rows whose source and destination
                        ' are already the same file.
                        If File2 <> "" And File1.ToLower <> File2.ToLower Then
                            My.Computer.FileSystem.MoveFile(File1, File2, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                            ' A move counts only if the source is gone and the destination exists,
                            ' so a cancelled or failed move leaves the count unchanged.
                            If Not My.Computer.FileSystem.FileExists(File1) And My.Computer.FileSystem.FileExists(File2) Then MoveBTN.Tag += 1
                        End If
                    End If
                Else
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub OnMoveCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles moveWorker.RunWorkerCompleted
        ' Nothing is updated if the form was hidden while the worker ran.
        If Me.Visible Then
            If MoveBTN.Tag > 0 Then
                RefreshApkList(Nothing, Nothing)
                ShowMessage(Text, Translate("MsgFinish", "Finish"))
                ' The array has one slot more than there are rows; slots left without a FileName
                ' are dropped when the grid is refilled below.
                Dim DLast1(DataGridView1.Rows.Count) As FileEntry
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    Dim FN1 As String
                    ' Selected rows are kept only while their source file still exists, meaning
                    ' the move did not happen; unselected rows are always kept.
                    If DataGridView1.Item(0, i).Selected Then
                        FN1 = DataGridView1.Item(0, i).ToolTipText & "\" & DataGridView1.Item(0, i).Value & ".apk"
                        If My.Computer.FileSystem.FileExists(FN1) Then
                            DLast1(i).FileName = CType(DataGridView1.Item(0, i).Value, String)
                            DLast1(i).FilePath = DataGridView1.Item(0, i).ToolTipText
                            DLast1(i).Label = CType(DataGridView1.Item(1, i).Value, String)
                            DLast1(i).LabelToolTip = DataGridView1.Item(1, i).ToolTipText
                        End If
                    Else
                        DLast1(i).FileName = CType(DataGridView1.Item(0, i).Value, String)
                        DLast1(i).FilePath = DataGridView1.Item(0, i).ToolTipText
                        DLast1(i).Label = CType(DataGridView1.Item(1, i).Value, String)
                        DLast1(i).LabelToolTip = DataGridView1.Item(1, i).ToolTipText
                    End If
                Next
                ' Only columns 0 and 1, with their tooltips, are carried over into the rebuilt
                ' grid.
                DataGridView1.Rows.Clear()
                For Each d1 As FileEntry In DLast1
                    If Not d1.FileName Is Nothing Then
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = d1.FileName
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = d1.FilePath
                        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = d1.Label
                        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = d1.LabelToolTip
                    End If
                Next
            End If
            ' The counter is reset even when nothing moved, ready for the next run.
            MoveBTN.Tag = 0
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
            ' The scan button, enabled above, is turned off again unless both the grid and
            ' ResultList have items.
            If DataGridView1.Rows.Count = 0 Or ResultList.Items.Count = 0 Then
                ScanButton.Enabled = False
            Else
                ScanButton.Enabled = True
            End If
            Me.Focus()
            DataGridView1.Refresh()
        End If
    End Sub

    Private Sub UpdateButtonTexts()
        ' Buttons are enabled and labelled with the total row count only when the grid has rows
        ' and the target folder exists; otherwise they are disabled with plain labels.
        If DataGridView1.Rows.Count > 0 And My.Computer.FileSystem.DirectoryExists(PathTextBox.Text) Then
            DeleteButton.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            CopyBTN.Text = Translate("CopyVarBTN", " &Copy") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
            MoveBTN.Text = Translate("MoveVarBTN", "&Move") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
        Else
            DeleteButton.Enabled = False
            DeleteButton.Text = Translate("DeleteVarBTN", "&Delete")
            CopyBTN.Enabled = False
            CopyBTN.Text = Translate("CopyVarBTN", "Copy")
            MoveBTN.Enabled = False
            MoveBTN.Text = Translate("MoveVarBTN", "&Move")
        End If
    End Sub

    Private Sub AddFilesFromDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addAPK.Click
        Dim ofg As New OpenFileDialog
        ofg.Filter = "APK Files|*.apk"
        ofg.Multiselect = True
        If ofg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Each chosen file adds a row, with no check for files already in the grid.
            For Each de In ofg.FileNames
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(de).ToString
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = System.IO.Path.GetDirectoryName(de).ToString
            Next
        End If
        ' With the default text, 3 grid rows and 5 results give "3 < Scan > 5".
        ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
        If DataGridView1.Rows.Count = 0 Or ResultList.Items.Count = 0 Then
            ScanButton.Enabled = False
        Else
            ScanButton.Enabled = True
        End If
    End Sub

    Private Sub AddFolderFiles(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFolder.Click
        Dim ofg As New FolderBrowserDialog()
        If ofg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The CompareSub setting decides whether subfolders are searched; in that case each
            ' row's tooltip is the file's own folder rather than the chosen one.
            If My.Settings.CompareSub Then
                For Each fileFound As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(ofg.SelectedPath).GetFiles("*.apk", IO.SearchOption.AllDirectories)
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(fileFound.ToString)
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = fileFound.DirectoryName
                Next
            Else
                For Each fileFound As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(ofg.SelectedPath).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(fileFound.ToString)
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = ofg.SelectedPath
                Next
            End If
        End If
        ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
        If DataGridView1.Rows.Count = 0 Or ResultList.Items.Count = 0 Then
            ScanButton.Enabled = False
        Else
            ScanButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Relabels the buttons with the count of selected rows, not all rows, but leaves their enabled
    ''' state alone.
    ''' </summary>
    Private Sub UpdateSelectionButtons(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.Rows.Count > 0 And My.Computer.FileSystem.DirectoryExists(PathTextBox.Text) Then
            DeleteButton.Text = Translate("DeleteVarBTN", "&Delete") & " " & DataGridView1.SelectedRows().Count.ToString & " " & Translate("FilesVar", "file(s)")
            CopyBTN.Text = Translate("CopyVarBTN", " &Copy") & " " & DataGridView1.SelectedRows().Count.ToString & " " & Translate("FilesVar", " file(s)")
            MoveBTN.Text = Translate("MoveVarBTN", "&Move") & " " & DataGridView1.SelectedRows().Count.ToString & " " & Translate("FilesVar", " file(s)")
        Else
            DeleteButton.Text = Translate("DeleteVarBTN", "&Delete")
            CopyBTN.Text = Translate("CopyVarBTN", "Copy")
            MoveBTN.Text = Translate("MoveVarBTN", "&Move")
        End If
    End Sub

    Private Sub OpenSelectedFolders(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem1.Click
        On Error Resume Next
        ' Each selected row with an existing folder opens that folder in the shell; several
        ' selected files in one folder open it once each.
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(0, i).Selected Then
                If My.Computer.FileSystem.DirectoryExists(DataGridView1.Item(0, i).ToolTipText) Then
                    Process.Start(DataGridView1.Item(0, i).ToolTipText)
                End If
            End If
        Next
    End Sub

    Private Sub DeleteSelectedFiles(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        On Error Resume Next
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(0, i).Selected Then
                ' Files go to the recycle bin, and only error dialogs are shown; any error is
                ' skipped by Resume Next.
                FileIO.FileSystem.DeleteFile(DataGridView1.Item(0, i).ToolTipText & "\" & DataGridView1.Item(0, i).Value & ".apk", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            End If
        Next
        Dim DLast1(DataGridView1.Rows.Count) As FileEntry
        For i = 0 To DataGridView1.Rows.Count - 1
            Dim FN1 As String
            ' As after a move, a selected row stays only if its file still exists, so rows whose
            ' deletion failed remain in the grid.
            If DataGridView1.Item(0, i).Selected Then
                FN1 = DataGridView1.Item(0, i).ToolTipText & "\" & DataGridView1.Item(0, i).Value & ".apk"
                If My.Computer.FileSystem.FileExists(FN1) Then
                    DLast1(i).FileName = CType(DataGridView1.Item(0, i).Value, String)
                    DLast1(i).FilePath = DataGridView1.Item(0, i).ToolTipText
                    DLast1(i).Label = CType(DataGridView1.Item(1, i).Value, String)
                    DLast1(i).LabelToolTip = DataGridView1.Item(1, i).ToolTipText
                End If
            Else
                DLast1(i).FileName = CType(DataGridView1.Item(0, i).Value, String)
                DLast1(i).FilePath = DataGridView1.Item(0, i).ToolTipText
                DLast1(i).Label = CType(DataGridView1.Item(1, i).Value, String)
                DLast1(i).LabelToolTip = DataGridView1.Item(1, i).ToolTipText
            End If
        Next
        DataGridView1.Rows.Clear()
        For Each d1 As FileEntry In DLast1
            If Not d1.FileName Is Nothing Then
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = d1.FileName
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = d1.FilePath
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = d1.Label
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = d1.LabelToolTip
            End If
        Next
    End Sub

    Private Sub ShowFavoriteHint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles History1BTN.Click
        ' The combo box is laid over TableLayoutPanel3 at the same position and width before it
        ' drops down.
        ComboBox1.Top = TableLayoutPanel3.Top
        ComboBox1.Left = TableLayoutPanel3.Left
        ComboBox1.Width = TableLayoutPanel3.Width
        ComboBox1.Tag = "1"
        ComboBox1.SendToBack()
        ' With no items, a gray hint line is added so the open list is never empty.
        If ComboBox1.Items.Count = 0 Then
            Try
                ComboBox1.Items.Add(Translate("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings"))
                ComboBox1.ForeColor = Color.Gray
            Catch ex As Exception
            End Try
        End If
        ' Clearing the selection makes the drop-down open with no item chosen.
        ComboBox1.SelectedIndex = -1
        ComboBox1.Visible = True
        ComboBox1.DroppedDown = True
    End Sub

    Private Sub HandleDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        ' Any drag effect is accepted here; what happens on drop is handled elsewhere.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub OnRowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Adding rows runs the same routine as removing them, so both changes refresh the form in
        ' one place.
        OnGridRowsRemoved(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Searches LocalLanguage for a row whose column 0 equals the key and returns its column 1;
    ''' with no match, or an empty table, the default text is returned, e.g. Translate("MovingVar",
    ''' "Moving") gives "Moving". The result is typed Object.
    ''' </summary>
    Private Function Translate(ByVal xText As String, ByVal yText As String)
        For yz As Integer = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, yz).Value = CType(xText, Object) Then
                Return LocalLanguage.Item(1, yz).Value
            End If
        Next
        Return yText
    End Function

    Private Sub SearchBoxGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles searchLST2.GotFocus
        ' Clearing only happens while the text is gray, so a real search typed as the
        ' placeholder's words is not wiped.
        If searchLST2.Text = Translate("SearchVar", "Search Here") And searchLST2.ForeColor = Color.Gray Then
            searchLST2.ForeColor = Color.Black
            searchLST2.Text = vbNullString
        End If
    End Sub

    Private Sub SearchBoxLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles searchLST2.LostFocus
        ' An empty box on leaving gets the gray translated placeholder back.
        If searchLST2.Text = vbNullString Then
            searchLST2.ForeColor = Color.Gray
            searchLST2.Text = Translate("SearchVar", "Search Here")
        Else
            searchLST2.ForeColor = Color.Black
        End If
    End Sub

    Private Sub searchLST2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles searchLST2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ' The Enter key is suppressed so it does not reach the text box.
            e.SuppressKeyPress = True
            ' When the last item is already selected the selection is cleared, so the next Enter
            ' starts again from the top.
            If ResultList.SelectedIndex = ResultList.Items.Count - 1 Then ResultList.SelectedIndex = -1 : Exit Sub
            ' Searches forward from the item after the current one, case-insensitively; with items
            ' "alpha", "beta", "alphabet", item 0 selected and text "alp", item 2 is selected.
            For i = ResultList.SelectedIndex + 1 To ResultList.Items.Count - 1
                If Not InStr(ResultList.Items(i), searchLST2.Text, CompareMethod.Text) < 1 Then
                    ResultList.SelectedIndex = i
                    Exit For
                End If
                ' If no match is found by the last item, the selection is cleared.
                If i = ResultList.Items.Count - 1 Then ResultList.SelectedIndex = -1
            Next
        End If
    End Sub

    Private Sub ShowCompareHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ' The help form is closed before being set up, so ShowDialog opens it afresh as a modal
        ' window owned by this form.
        My.Forms.HelpForm.Close()
        My.Forms.HelpForm.RightToLeft = Me.RightToLeft
        ' The help text has an empty default, so the window is blank unless the language table
        ' supplies it.
        My.Forms.HelpForm.HelpTXT.Text = Translate("HelpTextVar", "")
        My.Forms.HelpForm.Tag = "Compare Help"
        My.Forms.HelpForm.ShowDialog(Me)
    End Sub

    Private Sub SaveSettings(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Writes the current My.Settings values to storage.
        My.Settings.Save()
    End Sub

    Private Sub SetCompareByVersion(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelVVersionToolStripMenuItem.Click
        ' The menu items act as a single choice: the clicked one is checked and the others are
        ' cleared.
        LabelVVersionToolStripMenuItem.Checked = True
        FullNameToolStripMenuItem.Checked = False
        PackageNameToolStripMenuItem.Checked = False
        ' CompareMethod 0 selects comparing by label and version.
        My.Settings.CompareMethod = 0
    End Sub

    Private Sub SetCompareByFullName(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullNameToolStripMenuItem.Click
        LabelVVersionToolStripMenuItem.Checked = False
        FullNameToolStripMenuItem.Checked = True
        PackageNameToolStripMenuItem.Checked = False
        ' CompareMethod 1 selects comparing by full name.
        My.Settings.CompareMethod = 1
    End Sub

End Class
