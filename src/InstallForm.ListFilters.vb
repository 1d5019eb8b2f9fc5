' Partial form logic for the install grid, DataGridView1, which holds one row per package with its
' name in column 1, a file path in that cell's tooltip, and a status text in column 6. Six menu
' filters each copy the rows that pass a status test, clear the grid and re-add only those rows,
' so every filter works on whatever the previous one left. A search box highlights and scrolls to
' successive name matches, keeping its resume position in its Tag, and shows a gray placeholder
' whenever it is empty. Other handlers switch the form back to install mode, save two install
' options, scroll a status message, and hand the selected rows to the rename or backup form before
' closing this one.
Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    Private Sub ResetToInstallMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallToolStripMenuItem.Click

        ' Returning to install mode clears any rows left from the other mode and turns the file
        ' sources, drag-and-drop and row tools back on, while manual name replacement stays off.
        ReplaceManualNameToolStripMenuItem.Enabled = False
        UninstallerToolStripMenuItem.Checked = Not (InstallToolStripMenuItem.Checked)

        InstallBTN.Text = GetLocalizedText("InstallVarBTN", "Install")
        DataGridView1.Rows.Clear()

        phoneBTN.Enabled = True
        apkBTN.Enabled = True
        FolderBTN.Enabled = True
        HistoryBTN.Enabled = True

        BackupRestoreToolStripMenuItem.Enabled = True
        RenameToolStripMenuItem.Enabled = True

        DataGridView1.AllowDrop = True

        UninstallerToolStripMenuItem.Checked = False
        InstallToolStripMenuItem.Checked = True

        DetailsToolStripMenuItem.Enabled = True
        CompareToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' Keeps rows whose status equals the localized Success or Uninstalled text; ShowPendingRows
    ''' keeps exactly the other rows, so the two together cover the whole grid.
    ''' </summary>
    Private Sub ShowSuccessfulRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepToolStripMenuItem.Click
        Dim listofInstalled As List(Of String) = New List(Of String)
        ' The rows are gathered before the grid is cleared, because clearing first would leave
        ' nothing to copy.
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(6, row).Value = GetLocalizedText("SuccessVar", "Success") Or DataGridView1.Item(6, row).Value = GetLocalizedText("UninstalledVar", "Uninstalled") Then
                Dim txtfinal As String = Nothing
                ' Each kept row is packed as name|path|status and split again after clearing. Only
                ' the column 1 value, its tooltip and the column 6 status come back, so any other
                ' cell contents are dropped by every filter.
                txtfinal += DataGridView1.Item(1, row).Value & "|"
                txtfinal += DataGridView1.Item(1, row).ToolTipText & "|"
                txtfinal += DataGridView1.Item(6, row).Value

                listofInstalled.Add(txtfinal)
            End If
        Next
        DataGridView1.Rows.Clear()

        For i As Integer = 0 To listofInstalled.Count - 1
            Dim spl() As String = listofInstalled(i).Split("|")
            ' The new row is always the last one, so Rows.Count - 1 addresses it.
            DataGridView1.Rows.Add()
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = spl(0)
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = spl(1)
            DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = spl(2)
        Next
    End Sub

    ''' <summary>
    ''' Keeps every row whose status is neither Success nor Uninstalled, and that includes rows with
    ''' no status yet.
    ''' </summary>
    Private Sub ShowPendingRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        Dim listofInstalled As List(Of String) = New List(Of String)
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            If Not DataGridView1.Item(6, row).Value = GetLocalizedText("SuccessVar", "Success") And Not DataGridView1.Item(6, row).Value = GetLocalizedText("UninstalledVar", "Uninstalled") Then
                Dim txtfinal As String = Nothing
                txtfinal += DataGridView1.Item(1, row).Value & "|"
                txtfinal += DataGridView1.Item(1, row).ToolTipText & "|"
                txtfinal += DataGridView1.Item(6, row).Value

                listofInstalled.Add(txtfinal)
            End If
        Next
        DataGridView1.Rows.Clear()

        For i As Integer = 0 To listofInstalled.Count - 1
            Dim spl() As String = listofInstalled(i).Split("|")
            DataGridView1.Rows.Add()
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = spl(0)
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = spl(1)
            DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = spl(2)
        Next
    End Sub

    ''' <summary>
    ''' Like ShowPendingRows, but also drops rows with an empty status, leaving only rows that were
    ''' processed without success, such as failures.
    ''' </summary>
    Private Sub ShowOtherStatusRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepToolStripMenuItem1.Click
        Dim listofInstalled As List(Of String) = New List(Of String)
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' In Visual Basic a comparison with Nothing also matches an empty string, so cells
            ' that are blank and cells that were never set are both treated as having no status.
            If Not DataGridView1.Item(6, row).Value = GetLocalizedText("SuccessVar", "Success") And Not DataGridView1.Item(6, row).Value = GetLocalizedText("UninstalledVar", "Uninstalled") And Not DataGridView1.Item(6, row).Value = Nothing Then
                Dim txtfinal As String = Nothing
                txtfinal += DataGridView1.Item(1, row).Value & "|"
                txtfinal += DataGridView1.Item(1, row).ToolTipText & "|"
                txtfinal += DataGridView1.Item(6, row).Value

                listofInstalled.Add(txtfinal)
            End If
        Next
        DataGridView1.Rows.Clear()

        For i As Integer = 0 To listofInstalled.Count - 1
            Dim spl() As String = listofInstalled(i).Split("|")
            DataGridView1.Rows.Add()
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = spl(0)
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = spl(1)
            DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = spl(2)
        Next
    End Sub

    ''' <summary>
    ''' Complement of ShowOtherStatusRows: keeps successful, uninstalled and not-yet-processed rows.
    ''' </summary>
    Private Sub ShowCompletedOrEmptyRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem1.Click
        Dim listofInstalled As List(Of String) = New List(Of String)
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(6, row).Value = GetLocalizedText("SuccessVar", "Success") Or DataGridView1.Item(6, row).Value = GetLocalizedText("UninstalledVar", "Uninstalled") Or DataGridView1.Item(6, row).Value = Nothing Then
                Dim txtfinal As String = Nothing
                txtfinal += DataGridView1.Item(1, row).Value & "|"
                txtfinal += DataGridView1.Item(1, row).ToolTipText & "|"
                txtfinal += DataGridView1.Item(6, row).Value

                listofInstalled.Add(txtfinal)
            End If
        Next
        DataGridView1.Rows.Clear()

        For i As Integer = 0 To listofInstalled.Count - 1
            Dim spl() As String = listofInstalled(i).Split("|")
            DataGridView1.Rows.Add()
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = spl(0)
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = spl(1)
            DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = spl(2)
        Next
    End Sub

    ''' <summary>
    ''' Keeps only rows that have no status yet, for example files that were added but not
    ''' processed.
    ''' </summary>
    Private Sub ShowEmptyStatusRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepToolStripMenuItem2.Click
        Dim listofInstalled As List(Of String) = New List(Of String)
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(6, row).Value = Nothing Then
                Dim txtfinal As String = Nothing
                txtfinal += DataGridView1.Item(1, row).Value & "|"
                txtfinal += DataGridView1.Item(1, row).ToolTipText & "|"
                txtfinal += DataGridView1.Item(6, row).Value

                listofInstalled.Add(txtfinal)
            End If
        Next
        DataGridView1.Rows.Clear()

        For i As Integer = 0 To listofInstalled.Count - 1
            Dim spl() As String = listofInstalled(i).Split("|")
            DataGridView1.Rows.Add()
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = spl(0)
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = spl(1)
            DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = spl(2)
        Next
    End Sub

    ''' <summary>
    ''' Complement of ShowEmptyStatusRows: keeps every row that has any status text.
    ''' </summary>
    Private Sub ShowStatusSetRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem2.Click
        Dim listofInstalled As List(Of String) = New List(Of String)
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            If Not DataGridView1.Item(6, row).Value = Nothing Then
                Dim txtfinal As String = Nothing
                txtfinal += DataGridView1.Item(1, row).Value & "|"
                txtfinal += DataGridView1.Item(1, row).ToolTipText & "|"
                txtfinal += DataGridView1.Item(6, row).Value

                listofInstalled.Add(txtfinal)
            End If
        Next
        DataGridView1.Rows.Clear()

        For i As Integer = 0 To listofInstalled.Count - 1
            Dim spl() As String = listofInstalled(i).Split("|")
            DataGridView1.Rows.Add()
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = spl(0)
            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = spl(1)
            DataGridView1.Item(6, DataGridView1.Rows.Count - 1).Value = spl(2)
        Next
    End Sub

    Private Sub ClearRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem.Click
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' The text is cleared only while it is the gray placeholder, so a user's own text survives
    ''' refocusing even if it reads the same as the placeholder.
    ''' </summary>
    Private Sub ClearSearchPlaceholder(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripTextBox1.GotFocus
        If ToolStripTextBox1.Text = GetLocalizedText("SearchVar", "Search here") And ToolStripTextBox1.ForeColor = Color.Gray Then
            ToolStripTextBox1.ForeColor = Color.Black
            ToolStripTextBox1.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' On Enter, clears every highlight, then searches apkName values case-insensitively, starting
    ''' at the row index stored in the textbox Tag. The first match is painted yellow and scrolled
    ''' into view, and Tag moves past it, so the next Enter finds the next match.
    ''' </summary>
    Private Sub HighlightSearchMatches(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        ' Any runtime error in this handler is skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        If DataGridView1.Enabled = True Then
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press stops the Enter from reaching the textbox as input.
                e.SuppressKeyPress = True
                For row As Integer = 0 To DataGridView1.Rows.Count - 1
                    For col As Integer = 0 To DataGridView1.Rows(row).Cells.Count - 1
                        DataGridView1.Rows(row).Cells(col).Style.BackColor = Color.White
                    Next
                Next
                If Not ToolStripTextBox1.Text = "" Then
                    ' A stale start index, for example after a filter shrank the grid, wraps back
                    ' to the first row.
                    If ToolStripTextBox1.Tag >= DataGridView1.Rows.Count Then
                        ToolStripTextBox1.Tag = 0
                    End If
                    For row As Integer = Convert.ToInt32(ToolStripTextBox1.Tag) To DataGridView1.Rows.Count - 1
                        If DataGridView1.Item("apkName", row).Value.ToString.ToLower.Contains(ToolStripTextBox1.Text.ToLower) Then
                            For col As Integer = 0 To DataGridView1.Rows(row).Cells.Count - 1
                                DataGridView1.Rows(row).Cells(col).Style.BackColor = Color.Yellow
                            Next
                            DataGridView1.FirstDisplayedScrollingRowIndex = row
                            ToolStripTextBox1.Tag = row + 1
                            Exit For
                        ElseIf row = DataGridView1.Rows.Count - 1 Then
                            ToolStripTextBox1.Tag = 0
                        End If
                    Next
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty box gets the gray placeholder back; any other text is shown in black.
    ''' </summary>
    Private Sub RestoreSearchPlaceholder(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripTextBox1.LostFocus
        If ToolStripTextBox1.Text = Nothing Then
            ToolStripTextBox1.ForeColor = Color.Gray
            ToolStripTextBox1.Text = GetLocalizedText("SearchVar", "Search here")
        Else
            ToolStripTextBox1.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Only rows whose column 1 cell is selected and whose tooltip path still exists on disk are
    ''' copied into the rename form.
    ''' </summary>
    Private Sub OpenRenameForm2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(1, row).Selected Then
                If My.Computer.FileSystem.FileExists(DataGridView1.Item(1, row).ToolTipText.ToString) Then
                    RenameForm.DataGridView1.Rows.Add()
                    RenameForm.DataGridView1.Item(0, RenameForm.DataGridView1.Rows.Count - 1).Value = DataGridView1.Item(1, row).Value
                    RenameForm.DataGridView1.Item(0, RenameForm.DataGridView1.Rows.Count - 1).ToolTipText = DataGridView1.Item(1, row).ToolTipText
                End If
            End If
        Next
        ' The window's size and position, together with its maximized state, are saved before this
        ' form closes.
        RenameForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owner is set only while showing and then cleared, so the rename form can stay open when
        ' this form closes, since a WinForms owned form closes with its owner.
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Tag = " "
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each tick moves the message 5 pixels left. Once its right edge reaches 0 it restarts at the
    ''' form's right edge; for example, with width 200 and Left at -200, the sum is 0, so Left jumps
    ''' to Me.Width.
    ''' </summary>
    Private Sub ScrollDayMessage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTimer.Tick
        If (DayMessage.Left + DayMessage.Width) > 0 Then
            DayMessage.Left -= 5
        Else
            DayMessage.Left = Me.Width
        End If
    End Sub

    ''' <summary>
    ''' Stores the menu item's Checked state as it stands when Click runs and saves it at once, so
    ''' the option persists across sessions.
    ''' </summary>
    Private Sub SaveReinstallSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReinstallTheAppKeepingItsDataToolStripMenuItem.Click
        My.Settings.ReInstall = ReinstallTheAppKeepingItsDataToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Same pattern as SaveReinstallSetting, for the install-on-SD option.
    ''' </summary>
    Private Sub SaveInstallOnSdSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallOnSDCardToolStripMenuItem.Click
        My.Settings.InstallOnSD = InstallOnSDCardToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Unlike the rename handler, this one works on whole selected rows. Each existing file path
    ''' goes through RenameClass.Rename, which returns a pipe-separated string; field 0 becomes the
    ''' backup row's name and field 2 its tooltip.
    ''' </summary>
    Private Sub OpenBackupForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupRestoreToolStripMenuItem.Click
        For row As Integer = 0 To DataGridView1.SelectedRows.Count - 1

            If My.Computer.FileSystem.FileExists(DataGridView1.SelectedRows(row).Cells(1).ToolTipText.ToString) Then
                Dim ren As String = RenameClass.Rename(DataGridView1.SelectedRows(row).Cells(1).ToolTipText)
                ' An empty result or an empty third field means the row is not passed to the
                ' backup form.
                If Not ren = "" Then
                    Dim spl() As String = ren.Split("|")
                    If Not spl(2) = Nothing Then

                        BackupForm.DataGridView1.Rows.Add()
                        BackupForm.DataGridView1.Item(0, BackupForm.DataGridView1.Rows.Count - 1).Value = spl(0)
                        BackupForm.DataGridView1.Item(0, BackupForm.DataGridView1.Rows.Count - 1).ToolTipText = spl(2)
                    End If
                End If
            End If
        Next
        ' Tag tells the backup form that it was opened from the install form.
        BackupForm.Tag = "Install"
        BackupForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        BackupForm.Owner = Me
        BackupForm.Show()
        BackupForm.Owner = Nothing
        Me.Tag = " "
        Me.Close()

    End Sub

End Class
