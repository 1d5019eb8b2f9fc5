' Menu handlers for the rename window. They fill the manual-rename and compare grids from this
' form's selected rows and from a text list of comma-separated pairs, and write each option
' straight to My.Settings. They also turn monitoring and the per-user autostart entry on and off,
' and switch to other windows by closing this one. LoadToolStripMenuItem.Text is shared state: it
' holds the list path that LoadManualList sets and that PopulateManualRenameList and
' ShowManualRenameForm read. My.Settings.FileExist is kept at 0, 1 or 2 by the two mutually
' exclusive handlers ToggleCustomText and ToggleReplaceExisting.
Imports System.IO

Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form

    Private Sub PopulateManualRenameList(ByVal e As System.Object, ByVal o As System.EventArgs) Handles AddToManualRenameToolStripMenuItem.Click
        ' When the list file exists, its pairs fill the dialog grid first and the selected files
        ' are appended below them; otherwise the grid holds only the selected files.
        If My.Computer.FileSystem.FileExists(LoadToolStripMenuItem.Text) Then
            With ManualRenameForm
                .DataGridView1.Rows.Clear()
                Dim SR As New StreamReader(LoadToolStripMenuItem.Text)
                Dim SLine As String
                ' The Finally block closes the reader even if a grid row cannot be added, so the
                ' list file is not left open.
                Try
                    While SR.EndOfStream = False
                        SLine = SR.ReadLine
                        ' In VB a string compared with Nothing is treated as "", so blank lines and
                        ' lines without a comma add no row.
                        If SLine <> Nothing AndAlso InStr(SLine, ",") > 0 Then
                            .DataGridView1.Rows.Add()
                            ' Each line is split at its first comma, so "old,new" becomes
                            ' "old" and "new", and "a,b,c" becomes "a" and "b,c".
                            .DataGridView1(0, .DataGridView1.Rows.Count - 1).Value = Mid(SLine, 1, InStr(SLine, ",") - 1)
                            .DataGridView1(1, .DataGridView1.Rows.Count - 1).Value = Mid(SLine, InStr(SLine, ",") + 1)
                        End If

                    End While
                Finally
                    SR.Close()
                End Try
                ' Inside the With block, a bare DataGridView1 is this form's grid, while
                ' .DataGridView1 is the dialog's grid.
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1(0, i).Selected = True Then
                        .DataGridView1.Rows.Add()
                        ' The old-name and new-name columns both start as the file name without
                        ' extension, taken from the full path in the tooltip. The tooltip is
                        ' copied along with it, so the path travels with the row.
                        .DataGridView1(0, .DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(DataGridView1(0, i).ToolTipText.ToString)
                        .DataGridView1(0, .DataGridView1.Rows.Count - 1).ToolTipText = DataGridView1(0, i).ToolTipText
                        .DataGridView1(1, .DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(DataGridView1(0, i).ToolTipText.ToString)
                    End If
                Next
                ' The dialog's menu item receives the list path here and is set to Nothing in the
                ' other branch, where there is no list file.
                .NothingToolStripMenuItem.Text = LoadToolStripMenuItem.Text
            End With
        Else
            With ManualRenameForm
                .DataGridView1.Rows.Clear()
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1(0, i).Selected = True Then
                        .DataGridView1.Rows.Add()
                        ' With no list file, the cell value is copied as shown rather than
                        ' recomputed from the tooltip path.
                        .DataGridView1(0, .DataGridView1.Rows.Count - 1).Value = DataGridView1(0, i).Value
                        .DataGridView1(0, .DataGridView1.Rows.Count - 1).ToolTipText = DataGridView1(0, i).ToolTipText
                        .DataGridView1(1, .DataGridView1.Rows.Count - 1).Value = DataGridView1(0, i).Value
                    End If
                Next
                .NothingToolStripMenuItem.Text = Nothing
            End With
        End If
        ' ShowDialog is modal, so this handler does not return until the dialog closes.
        ManualRenameForm.Tag = "ADD"
        ManualRenameForm.RightToLeft = Me.RightToLeft
        ManualRenameForm.ShowDialog(Me)
    End Sub

    Private Sub CompareSelectedFiles(ByVal e As Object, ByVal o As EventArgs) Handles CompareToolStripMenuItem.Click
        ' With On Error Resume Next, a failing row or call moves on to the next statement, so the
        ' size is still saved and the form still closes.
        On Error Resume Next
        CompareForm.DataGridView1.Rows.Clear()
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1(0, i).Selected = True Then
                ' Only selected rows whose tooltip path points to an existing file are passed on.
                ' A path like C:\a\b.txt becomes tooltip C:\a and value b.
                If My.Computer.FileSystem.FileExists(DataGridView1(0, i).ToolTipText) Then
                    CompareForm.DataGridView1.Rows.Add()
                    CompareForm.DataGridView1(0, CompareForm.DataGridView1.Rows.Count - 1).ToolTipText = System.IO.Path.GetDirectoryName(DataGridView1(0, i).ToolTipText.ToString)
                    CompareForm.DataGridView1(0, CompareForm.DataGridView1.Rows.Count - 1).Value = System.IO.Path.GetFileNameWithoutExtension(DataGridView1(0, i).ToolTipText.ToString)
                End If
            End If
        Next
        CompareForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owned forms close when their owner closes, so Owner is cleared right after Show. Without
        ' that, the compare window would close along with this form.
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Tag = " "
        Me.Close()
    End Sub

    ''' <summary>
    ''' Scans the LocalLanguage grid for the first row whose column 0 equals the key and returns its
    ''' column 1. If no row matches, the default is returned, so a missing HelpTextManualVar gives
    ''' "".
    ''' </summary>
    Private Function GetLocalizedText(ByVal e As String, ByVal o As String) As Object
        For j As Integer = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, j).Value = e Then
                Return LocalLanguage.Item(1, j).Value
            End If
        Next
        Return o
    End Function

    Private Sub LoadManualList(ByVal e As System.Object, ByVal o As System.EventArgs) Handles LoadToolStripMenuItem.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.Filter = "TXT Files|*.txt"
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The path is kept both in the menu item's text, which the other handlers read, and in
            ' settings, so it persists across runs.
            LoadToolStripMenuItem.Text = OpenFileDialog1.FileName
            My.Settings.ManualList = OpenFileDialog1.FileName
            My.Settings.Save()
        End If
    End Sub

    Private Sub ShowManualRenameForm(ByVal e As System.Object, ByVal o As System.EventArgs) Handles PreferenceToolStripMenuItem.Click
        With ManualRenameForm
            .RightToLeft = Me.RightToLeft
            ' The list path is passed to the dialog only when the file still exists, so a stale
            ' path is not shown.
            If My.Computer.FileSystem.FileExists(LoadToolStripMenuItem.Text) Then
                .NothingToolStripMenuItem.Text = LoadToolStripMenuItem.Text
            End If
            .ShowDialog(Me)
        End With
    End Sub


    Private Sub ShowRenameHelp(ByVal e As System.Object, ByVal o As System.EventArgs) Handles HelpToolStripMenuItem2.Click
        ' A form that is already visible cannot be shown modally, so any open instance is closed
        ' before it is set up again.
        HelpForm.Close()
        With HelpForm
            .RightToLeft = Me.RightToLeft
            .HelpTXT.Text = GetLocalizedText("HelpTextManualVar", "")
            .Tag = "ManualRename Help"
            .ShowDialog(Me)
        End With
    End Sub

    Private Sub ToggleMonitoring(ByVal e As System.Object, ByVal o As System.EventArgs) Handles EnableToolStripMenuItem.Click
        ' With no pattern chosen, the check mark does not change. The block below still runs, so
        ' the current state is applied and saved again.
        If ToolStripComboBox1.Text.Length > 0 Then
            EnableToolStripMenuItem.Checked = Not EnableToolStripMenuItem.Checked
        Else
            ShowMessage(Me.Text, "Please choose your pattern")
        End If
        ' Checked shows MonitorForm and stores the pattern. Unchecked closes MonitorForm, and the
        ' stored pattern is left as it was.
        If EnableToolStripMenuItem.Checked = True Then
            My.Settings.Monitoring = True
            My.Settings.MonitorPattern = ToolStripComboBox1.Text
            With MonitorForm
                .Show()
            End With
        Else
            My.Settings.Monitoring = False
            With MonitorForm
                .Close()
            End With
        End If
        My.Settings.Save()
    End Sub

    Private Sub ChooseMonitoringDirectory(ByVal e As System.Object, ByVal o As System.EventArgs) Handles ChooseDirectoryToolStripMenuItem.Click
        Dim m_oMyPc As New FolderBrowserDialog
        If My.Computer.FileSystem.DirectoryExists(ChooseDirectoryToolStripMenuItem.Text) Then
            m_oMyPc.SelectedPath = ChooseDirectoryToolStripMenuItem.Text
        End If
        If m_oMyPc.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ChooseDirectoryToolStripMenuItem.Text = m_oMyPc.SelectedPath
            My.Settings.MonitoringDirectory = m_oMyPc.SelectedPath
            ' Monitoring can be enabled only once a directory has been chosen.
            EnableToolStripMenuItem.Enabled = True
            My.Settings.Save()
            ' When monitoring is on, calling the toggle twice turns it off and on again, closing
            ' and reshowing MonitorForm after the directory change. With an empty pattern, both
            ' calls only show the message.
            If EnableToolStripMenuItem.Checked = True Then
                ToggleMonitoring(Nothing, Nothing)
                ToggleMonitoring(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub SaveOverwriteOption(ByVal e As System.Object, ByVal o As System.EventArgs) Handles AskForOverwriteToolStripMenuItem.Click
        ' The item's checked state at click time is copied into the Overwrite setting.
        If AskForOverwriteToolStripMenuItem.Checked = True Then
            My.Settings.Overwrite = True
        Else
            My.Settings.Overwrite = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub ShowMonitorForm(ByVal e As System.Object, ByVal o As System.EventArgs) Handles LogsToolStripMenuItem.Click
        With MonitorForm
            .RightToLeft = Me.RightToLeft
            .Visible = True
            .Show()
            .BringToFront()
            .Opacity = 1
            .ShowInTaskbar = True
            .WindowState = FormWindowState.Normal
        End With
    End Sub

    Private Sub ToggleAutoStartRegistry(ByVal e As System.Object, ByVal o As System.EventArgs) Handles AutoStartToolStripMenuItem.Click
        Try
            If AutoStartToolStripMenuItem.Checked = True Then
                ' The executable path is quoted so that a path with spaces stays one argument, and
                ' -mn is appended after it.
                My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).SetValue(Application.ProductName, """" & Application.ExecutablePath & """" & " -mn")
            Else
                My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).DeleteValue(Application.ProductName)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowMonitorHelp(ByVal e As System.Object, ByVal o As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        ' Closed first for the same reason as the manual-rename help: ShowDialog needs a form that
        ' is not already visible.
        HelpForm.Close()
        With HelpForm
            .RightToLeft = Me.RightToLeft
            .HelpTXT.Text = GetLocalizedText("HelpMonitorTextVar", "")
            .Tag = "Monitor Help"
            .ShowDialog(Me)
        End With
    End Sub

    Private Sub SaveMonitorPattern(ByVal e As System.Object, ByVal o As System.EventArgs) Handles ToolStripComboBox1.DropDownClosed
        ' The setting is saved whenever the dropdown closes, so the pattern is stored even when
        ' monitoring is off.
        My.Settings.MonitorPattern = ToolStripComboBox1.Text
        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' FileExist is 0 for neither option, 1 for adding custom text and 2 for replacing. Choosing
    ''' either option clears the other's check mark.
    ''' </summary>
    Private Sub ToggleCustomText(ByVal e As System.Object, ByVal o As System.EventArgs) Handles AddCustomTextToolStripMenuItem.Click
        ReplaceToolStripMenuItem.Checked = False
        If AddCustomTextToolStripMenuItem.Checked = False Then
            ' Custom text cannot be enabled while the box is empty. The dropdown opens instead so
            ' the text can be typed, and the item stays unchecked.
            If CustomTextBox.Text <> Nothing Then
                My.Settings.FileExist = 1
                AddCustomTextToolStripMenuItem.Checked = True
                My.Settings.Save()
            Else
                AddCustomTextToolStripMenuItem.ShowDropDown()
            End If
        Else
            My.Settings.FileExist = 0
            AddCustomTextToolStripMenuItem.Checked = False
            My.Settings.Save()
        End If
    End Sub

    Private Sub ToggleReplaceExisting(ByVal e As System.Object, ByVal o As System.EventArgs) Handles ReplaceToolStripMenuItem.Click
        AddCustomTextToolStripMenuItem.Checked = False
        If ReplaceToolStripMenuItem.Checked = False Then
            My.Settings.FileExist = 2
            ReplaceToolStripMenuItem.Checked = True
        Else
            My.Settings.FileExist = 0
            ReplaceToolStripMenuItem.Checked = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub LoadMonitorPatterns(ByVal e As System.Object, ByVal o As System.EventArgs) Handles MonitoringToolStripMenuItem.DropDownOpened
        ' Rebuilt each time the Monitoring menu opens, so it mirrors ComboBox1's current patterns.
        ToolStripComboBox1.Items.Clear()
        For Each item As Object In ComboBox1.Items
            ToolStripComboBox1.Items.Add(item)
        Next
        ' The saved pattern is selected if it is still listed. Otherwise the first item is used,
        ' and with no items nothing is selected. For example, items {A, B} with saved C select A.
        For i As Integer = 0 To ToolStripComboBox1.Items.Count - 1
            If ToolStripComboBox1.Items(i) = My.Settings.MonitorPattern Then
                ToolStripComboBox1.SelectedIndex = i
                Exit For
            End If
        Next
        If ToolStripComboBox1.Items.Count > 0 And ToolStripComboBox1.SelectedIndex < 0 Then
            ToolStripComboBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub SanitizeCustomText(ByVal e As System.Object, ByVal o As System.EventArgs) Handles AddCustomTextToolStripMenuItem.DropDownClosed
        If CustomTextBox.Text <> Nothing Then
            ' Characters that Windows forbids in file names are stripped, and so is the
            ' apostrophe. For example, a:b?c'd becomes abcd.
            CustomTextBox.Text = CustomTextBox.Text.Replace("\", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("/", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("'", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace(":", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("*", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("?", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("|", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("""", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace("<", "")
            CustomTextBox.Text = CustomTextBox.Text.Replace(">", "")
            My.Settings.CustomText = CustomTextBox.Text
        End If
    End Sub

    Private Sub OnNoActionClick(ByVal e As System.Object, ByVal o As System.EventArgs) Handles CustomTextBox.Click

    End Sub

    Private Sub UncheckCustomTextWhenEmpty(ByVal e As System.Object, ByVal o As System.EventArgs) Handles CustomTextBox.TextChanged
        ' Only the check mark is cleared here. FileExist keeps its value until one of the two
        ' options is clicked again.
        If CustomTextBox.Text = Nothing Then
            AddCustomTextToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub SaveRenameSubFoldersOption(ByVal e As System.Object, ByVal o As System.EventArgs) Handles AddFromSubFoldersToolStripMenuItem.Click
        ' The item's checked state at click time is stored as RenameSub.
        My.Settings.RenameSub = AddFromSubFoldersToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub ShowPatternEditForm(ByVal e As System.Object, ByVal o As System.EventArgs) Handles EditPatternsToolStripMenuItem.Click
        ' Closed before ShowDialog so that an already visible instance does not block the modal
        ' call.
        PatternEditForm.Close()
        With PatternEditForm
            .RightToLeft = Me.RightToLeft
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>
    ''' The first argument becomes the message window's title and the second its body.
    ''' </summary>
    Private Sub ShowMessage(ByVal e As String, ByVal o As String)
        MessageForm.Close()
        With MessageForm
            .RightToLeft = Me.RightToLeft
            .Tag = "0,Rename"
            .Text = e
            .MessageBody.Text = o
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>
    ''' Unlike CompareSelectedFiles, this handler does not refill CompareForm's grid, so the grid
    ''' keeps its current rows.
    ''' </summary>
    Private Sub ShowCompareFormAndClose(ByVal e As System.Object, ByVal o As System.EventArgs) Handles CompareToolStripMenuItem1.Click
        Me.Tag = " "
        CompareForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owner is cleared after Show so that the new window does not close along with this form.
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub ShowSearchFormAndClose(ByVal e As System.Object, ByVal o As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Me.Tag = " "
        SearchForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' The same pattern as the compare handler: save the size and location, show the window
        ' with a temporary owner, then close this form.
        SearchForm.Owner = Me
        SearchForm.Show()
        SearchForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub ShowBackupFormAndClose(ByVal e As System.Object, ByVal o As System.EventArgs) Handles BackupRestoreToolStripMenuItem1.Click
        Me.Tag = " "

        BackupForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owner is set only for the Show call, so the backup window outlives this form.
        BackupForm.Owner = Me
        BackupForm.Show()
        BackupForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub ShowInstallFormAndClose(ByVal e As System.Object, ByVal o As System.EventArgs) Handles InstallUninstallToolStripMenuItem.Click
        Me.Tag = " "
        InstallForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owner is cleared before Close so that the install window stays open.
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub ShowDragRenameLabel(ByVal e As System.Object, ByVal o As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver
        ' Centres the label across the form and places its top edge at the grid's vertical middle.
        ' The division gives a Double that VB rounds to even: a width of 801 and a label of 200
        ' give 300.5, which becomes 300.
        DragRenamelLBL.Left = Me.Width / 2 - (DragRenamelLBL.Width) / 2
        DragRenamelLBL.Top = DataGridView1.Top + (DataGridView1.Height) / 2
        DragRenamelLBL.Visible = True
    End Sub

    Private Sub HideDragRenameLabel(ByVal e As System.Object, ByVal o As System.EventArgs) Handles DataGridView1.DragLeave
        ' Hidden once the drag leaves the grid, so the label shows only while something is dragged
        ' over it.
        DragRenamelLBL.Visible = False
    End Sub

End Class
