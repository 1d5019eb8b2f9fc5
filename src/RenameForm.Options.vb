' Lets users drop .apk files onto a drag label to add them to the grid and rename them, and turns
' the options menu into saved settings. Each dropped .apk becomes a new row. The first cell shows
' the file name without extension, and the cell's tooltip holds the full path. Only the new rows
' are left selected before StartRename is called. Each option handler copies a menu item's checked
' state or text into My.Settings and saves right away. The middle-click and wheel handlers act
' only while the grid is disabled.
Imports System.IO
Imports System.IO.File
Imports System.Drawing.Image
Imports System.Windows.Forms.ToolStripItem
Imports Ionic.Zip
Imports Ionic.Zlib.CompressionMethod
Imports Ionic.Zlib.CompressionLevel
Imports System.Threading.Thread
Imports System.Security.AccessControl
Imports System.Security

Partial Public Class RenameForm
    Inherits Form


    ''' <summary>
    ''' Signature that takes a grid column index, a row index and the string to put in that cell.
    ''' </summary>
    Public Delegate Sub UpdateDataGridDelegate(ByVal Colndex As Integer, ByVal RowIndex As Integer, ByVal Value As String)
    ''' <summary>
    ''' Signature that takes a current index and a task description string.
    ''' </summary>
    Public Delegate Sub UpdateStatusDelegate(ByVal CurrentIndex As Integer, ByVal Task As String)

    ''' <summary>
    ''' The row count is read before any rows are added, so rows from LastRowIndex to Count-1 are
    ''' exactly the dropped ones. For example, with 3 rows and 2 .apk files dropped, rows 3 and 4
    ''' get selected. Files with other extensions are skipped, and if none match, the selection is
    ''' untouched and StartRename is not called.
    ''' </summary>
    Private Sub HandleFileDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragRenamelLBL.DragDrop
        ' The label is hidden first, so it disappears even when the dropped data holds no file
        ' list.
        DragRenamelLBL.Visible = False
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        Dim newline As Boolean = False
        Dim LastRowIndex As Integer = DataGridView1.Rows.Count
        For Each item As Object In e.Data.GetData(DataFormats.FileDrop)
            ' The extension is lowercased before comparing, so ".APK" matches too.
            If System.IO.Path.GetExtension(CStr(item)).ToLower() = ".apk" Then
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = item.ToString()
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(item.ToString)
                newline = True

            End If
        Next


        If newline = True Then

            ' Earlier selections are cleared so that only the rows from this drop are selected
            ' when StartRename runs.
            DataGridView1.ClearSelection()
            For f As Integer = LastRowIndex To DataGridView1.Rows.Count - 1
                DataGridView1.Item(0, f).Selected = True
            Next
            StartRename(Nothing, Nothing)
        End If

    End Sub

    Private Sub OnFormDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragRenamelLBL.DragEnter
        ' Every drag is accepted here, and HandleFileDrop does the filtering.
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub OnDragRenameClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DragRenamelLBL.DragLeave
        ' Runs when the drag leaves the label.
        HideDragRenameLabel(Nothing, Nothing)
    End Sub

    Private Sub OnGridDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragRenamelLBL.DragOver
        ' Runs on each DragOver over the label and shows it again.
        ShowDragRenameLabel(Nothing, Nothing)
    End Sub


    Private Sub HandleNoOpEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DragRenamelLBL.Click

    End Sub

    Private Sub RemovevFromVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemovevFromVersionToolStripMenuItem.Click
        ' Stores the item's current checked state as-is.
        My.Settings.vversion = RemovevFromVersionToolStripMenuItem.Checked
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Strips the characters \ / ' : * ? | " &lt; &gt; from the replacement text. Then it moves the
    ''' caret back by the number of characters removed. For example, "a:b" with the caret at 3
    ''' becomes "ab" with the caret at 2.
    ''' </summary>
    Private Sub SanitizeReplaceSpaceText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceSpaceTextBox.TextChanged


        Dim selpos As Integer = ReplaceSpaceTextBox.SelectionStart
        ' Holds the length before stripping, and after the subtraction below it holds how many
        ' characters were removed.
        Dim removedstring As Integer = ReplaceSpaceTextBox.Text.Length

        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("\", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("/", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("'", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace(":", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("*", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("?", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("|", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("""", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace("<", "")
        ReplaceSpaceTextBox.Text = ReplaceSpaceTextBox.Text.Replace(">", "")

        removedstring = removedstring - ReplaceSpaceTextBox.Text.Length
        ReplaceSpaceTextBox.SelectionStart = selpos - removedstring

    End Sub

    Private Sub OnReplaceSpacesCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceSpacesWithToolStripMenuItem.Click
        ' This handler flips Checked itself before saving, while the other option handlers only
        ' read it.
        ReplaceSpacesWithToolStripMenuItem.Checked = Not ReplaceSpacesWithToolStripMenuItem.Checked
        My.Settings.ReplaceSpace = ReplaceSpacesWithToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub OnReplaceSpaceWithChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceSpacesWithToolStripMenuItem.DropDownClosed
        ' The replacement text is saved only when the dropdown closes, not on each keystroke.
        My.Settings.ReplaceSpaceWith = ReplaceSpaceTextBox.Text
        My.Settings.Save()
    End Sub

    Private Sub OnAutoScrollCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoScrollToolStripMenuItem.Click
        My.Settings.AutoScroll = AutoScrollToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' Form coordinates are checked against the grid's bounds, edges included. A middle click there
    ''' while the grid is disabled toggles auto scroll and saves it through the same handler the
    ''' menu item uses.
    ''' </summary>
    Private Sub OnGridMiddleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = MouseButtons.Middle Then
            If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
                If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                    If DataGridView1.Enabled = False Then
                        AutoScrollToolStripMenuItem.Checked = Not AutoScrollToolStripMenuItem.Checked
                        OnAutoScrollCheckedChanged(Nothing, Nothing)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scrolls three rows per wheel notch in either direction, but only when the pointer is over
    ''' the grid and the grid is disabled.
    ''' </summary>
    Private Sub OnGridMouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
            If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                If DataGridView1.Enabled = False Then
                    If e.Delta > 0 Then
                        ' Scrolling up needs an index of at least 3, so the result is never below
                        ' 0.
                        If DataGridView1.FirstDisplayedScrollingRowIndex > 2 Then
                            DataGridView1.FirstDisplayedScrollingRowIndex -= 3
                        End If
                    Else
                        ' Scrolling down needs an index below Count-4. With 10 rows, index 5 goes
                        ' to 8, and index 6 stays where it is.
                        If DataGridView1.FirstDisplayedScrollingRowIndex < DataGridView1.Rows.Count - 4 Then
                            DataGridView1.FirstDisplayedScrollingRowIndex += 3
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub OnAutoExtractCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoExtractZipFilesToolStripMenuItem.Click
        My.Settings.AutoExtract = AutoExtractZipFilesToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub OnOverwriteExtractCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverwriteToolStripMenuItem.Click
        My.Settings.OverwriteExtract = OverwriteToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub OnRemoveAfterExtractCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.Click
        My.Settings.RemoveAfterExtract = RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub ExtractWithFoldersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractWithFoldersToolStripMenuItem.Click
        My.Settings.ExtractWithFolder = ExtractWithFoldersToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub OnSeparatorClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcludesToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' The exclude settings are saved together when their dropdown closes.
    ''' </summary>
    Private Sub OnExcludeSettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcludesToolStripMenuItem.DropDownClosed
        My.Settings.ZipExcludes = ExcludeToolStripTextBox1.Text
        ' A non-numeric size is ignored, and the old saved value is kept. A numeric text like
        ' "1.5" passes IsNumeric, and CInt rounds it to 2.
        If IsNumeric(ExcludeSize.Text) Then My.Settings.ExcludeSize = CInt(ExcludeSize.Text)
        My.Settings.Save()
    End Sub

    Private Sub OnSpacerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonitoringToolStripMenuItem.Click
    End Sub

    Private Sub OnExcludeDirectoryCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcludeDirectoryToolStripMenuItem.Click
        My.Settings.ZipExcludeDirectory = ExcludeDirectoryToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub OnSelectAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click
        ' Removes every row, whether selected or not.
        DataGridView1.Rows.Clear()
    End Sub

    Private Sub OnKeepSelectedClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepToolStripMenuItem3.Click
        ManageDataGridClass.KeepSelected(DataGridView1)
    End Sub

    Private Sub OnClearSelectedClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem3.Click
        ManageDataGridClass.ClearSelected(DataGridView1)
    End Sub


    Private Sub OnMoveUpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToTopToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedUp(DataGridView1)
    End Sub

    Private Sub OnMoveDownClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToDownToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedDown(DataGridView1)
    End Sub

    Private Sub OnToolStripItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub


    ''' <summary>
    ''' Saves immediately, like the other option toggles.
    ''' </summary>
    Private Sub OnRemoveStringsCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveStringsFromVersionToolStripMenuItem.Click
        My.Settings.RemoveStringVersion = RemoveStringsFromVersionToolStripMenuItem.Checked
        My.Settings.Save()

    End Sub

End Class
