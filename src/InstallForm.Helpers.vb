' Manages the install form's APK grid, whose column 1 holds each package's display name in Value
' and its file path in ToolTipText. Names can be imported from a text file, progress and
' connection state are written to a label and a menu item, and sizes are formatted with localized
' units looked up in the LocalLanguage grid. Info loading works as a queue: row indices go into
' GetInfoList, PrepareInstallRun starts the InfoLoader worker, and RefreshTimer decides whether
' auto-loading may run or the queue is dropped. The switch handlers all save this form's size and
' location, show another form with Owner set and then cleared, and close this one.
Imports System.IO

Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects lines of the form "path,name", split at the first comma. For example, "C:\a.apk,My
    ''' App" renames the row whose column-1 tooltip is "C:\a.apk" to "My App". Lines without a comma
    ''' are skipped, and only the first matching line per row is used.
    ''' </summary>
    Private Sub ImportInfoFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceManualNameToolStripMenuItem.Click
        Dim OpenFile As New OpenFileDialog
        OpenFile.Filter = "TXT Files|*.txt"
        If OpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim lines As New List(Of String)
            ' The whole file is read into memory and closed before the grid is touched, so the
            ' file is no longer open while the nested row-by-line match runs.
            Dim reader As New StreamReader(OpenFile.FileName)
            While reader.EndOfStream = False
                lines.Add(reader.ReadLine)
            End While
            reader.Close()
            For i = 0 To DataGridView1.Rows.Count - 1
                For j = 0 To lines.Count - 1
                    If InStr(lines(j), ",") > 0 AndAlso DataGridView1.Item(1, i).ToolTipText = Mid(lines(j), 1, InStr(lines(j), ",") - 1) Then
                        DataGridView1.Item(1, i).Value = Mid(lines(j), InStr(lines(j), ",") + 1)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    Sub UpdateStatus(ByVal CurrentIndex As Integer, ByVal Task As String)
        ' The count shown comes from _selectedCount, not CurrentIndex. For example, Task
        ' "Installing", _selectedCount 2 and 5 selected rows give "Installing 2 of 5" followed by
        ' the current row's name on a second line.
        Label1.Text = Task & " " & _selectedCount & " " & GetLocalizedText("CurrentFromAll", "of") & " " & DataGridView1.SelectedRows.Count & vbNewLine & DataGridView1.Item(1, CurrentIndex).Value.ToString
        If My.Settings.AutoScroll = True Then
            ' DisplayedRowCount(False) counts only fully visible rows. With first row 10 and 8
            ' fully visible rows (10–17), the limit is 16, so reaching row 17 already scrolls the
            ' current row to the top.
            If CurrentIndex < DataGridView1.FirstDisplayedScrollingRowIndex Or CurrentIndex > DataGridView1.FirstDisplayedScrollingRowIndex + DataGridView1.DisplayedRowCount(False) - 2 Then
                DataGridView1.FirstDisplayedScrollingRowIndex = CurrentIndex
            End If
        End If
    End Sub

    Sub UpdateDataGrid(ByVal Colndex As Integer, ByVal RowIndex As Integer, ByVal Value As String)
        DataGridView1.Item(Colndex, RowIndex).Value = Value
    End Sub

    Sub UpdateConnection(ByVal Status As String, ByVal Text As String)
        ' Status is matched case-sensitively against fixed strings. Text is used only for
        ' "connected" and "Error", and any other status resets the item to the localized Connect
        ' caption with no image.
        If Status = "connected" Then
            AutoConnectToolStripMenuItem.Text = Text
            AutoConnectToolStripMenuItem.Image = ApkOrganize.AppResources.TickImage()
        ElseIf Status = "moreDevice" Then
            AutoConnectToolStripMenuItem.Text = GetLocalizedText("MuchDeviceVar", "More than one device connected")
            AutoConnectToolStripMenuItem.Image = ApkOrganize.AppResources.WarningIcon()
        ElseIf Status = "disconnect" Then
            AutoConnectToolStripMenuItem.Text = GetLocalizedText("NotConnectedVar", "Not Connected !")
            AutoConnectToolStripMenuItem.Image = ApkOrganize.AppResources.WarningIcon()
        ElseIf Status = "Connecting..." Then
            AutoConnectToolStripMenuItem.Text = GetLocalizedText("ConnectingVar", "Connecting...")
            AutoConnectToolStripMenuItem.Image = ApkOrganize.AppResources.ConnectingImage()
        ElseIf Status = "Error" Then
            AutoConnectToolStripMenuItem.Text = Text
            AutoConnectToolStripMenuItem.Image = ApkOrganize.AppResources.WarningIcon()
        Else
            AutoConnectToolStripMenuItem.Text = GetLocalizedText("ConnectVar", "&Connect")
            AutoConnectToolStripMenuItem.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Copies only rows whose column-1 cell is selected and whose tooltip path exists on disk into
    ''' CompareForm, passing the name and the file's folder as that row's tooltip. It then switches
    ''' forms like the other Open handlers.
    ''' </summary>
    Private Sub OnFormClosingOpenCompare(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompareToolStripMenuItem.Click
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(1, i).Selected = True Then
                If My.Computer.FileSystem.FileExists(DataGridView1.Item(1, i).ToolTipText.ToString) = True Then
                    CompareForm.DataGridView1.Rows.Add()
                    CompareForm.DataGridView1.Item(0, CompareForm.DataGridView1.Rows.Count - 1).Value = DataGridView1.Item(1, i).Value
                    CompareForm.DataGridView1.Item(0, CompareForm.DataGridView1.Rows.Count - 1).ToolTipText = Path.GetDirectoryName(DataGridView1.Item(1, i).ToolTipText)
                End If
            End If
        Next
        CompareForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        ' Owner is cleared again before Me.Close because WinForms closes owned forms along with
        ' their owner, so keeping it would close the form just shown.
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Tag = " "
        Me.Close()
    End Sub

    ''' <summary>
    ''' Linear search of LocalLanguage's column 0 for the key, returning column 1 of the first
    ''' match, or DefaultValue if none matches. There is no As clause, so the result is typed
    ''' Object.
    ''' </summary>
    Private Function GetLocalizedText(ByVal Name As String, ByVal DefaultValue As String)
        For i = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, i).Value = Name Then
                Return LocalLanguage.Item(1, i).Value
            End If
        Next
        Return DefaultValue
    End Function

    Private Sub OnNoOpEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles VarNames.SelectedIndexChanged

    End Sub
    Private Sub SaveSubFoldersSetting(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddFromSubFoldersToolStripMenuItem.Click
        ' Stores Checked as it stands when Click fires; unlike SaveAutoLoadInfoSetting, this
        ' handler does not toggle the item itself.
        My.Settings.InstallSub = AddFromSubFoldersToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Sub ButtonEnable(ByVal Value As Boolean)
        InstallBTN.Enabled = Value
        DetailsToolStripMenuItem.Enabled = Value
        UnistallToolStripMenuItem.Enabled = Value
        LaunchToolStripMenuItem.Enabled = Value
    End Sub
    Private Sub OnEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
    Private Sub SaveAutoLoadInfoSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoLoadInfoToolStripMenuItem.Click
        ' The check state is flipped by hand before being persisted, so each click alternates the
        ' saved AutoLoadInfo value.
        AutoLoadInfoToolStripMenuItem.Checked = Not AutoLoadInfoToolStripMenuItem.Checked
        My.Settings.AutoLoadInfo = AutoLoadInfoToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Makes the info columns visible and stops the timer even when the queue is empty, returning
    ''' before _isBusy is set in that case.
    ''' </summary>
    Private Sub PrepareInstallRun()
        DataGridView1.Columns(0).Visible = True
        DataGridView1.Columns(2).Visible = True
        DataGridView1.Columns(3).Visible = True
        DataGridView1.Columns(4).Visible = True
        DataGridView1.Columns(5).Visible = True
        RefreshTimer.Enabled = False
        If GetInfoList.Items.Count = 0 Then Exit Sub
        _isBusy = True
        Try
            ' Mid(…, 1, 2) keeps only the drive of the Windows folder, so "C:\Windows" yields
            ' "C:\ProgramData\…". A missing file or any other delete failure is ignored.
            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
        Catch ex As Exception

        End Try
        Try
            ' This clears column 0 of the first queued row.
            DataGridView1.Item(0, CInt(GetInfoList.Items.Item(0))).Value = Nothing
        Catch ex As Exception

        End Try
        ' BackgroundWorker throws if RunWorkerAsync is called while it is running, so an already
        ' busy worker is left alone; _isBusy is still set above.
        If InfoLoader.IsBusy = False Then
            InfoLoader.RunWorkerAsync()
        End If
    End Sub

    Private Sub ApplyAutoLoadState(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' On Error Resume Next makes any failing statement continue at the next one, including
        ' indexing row 0 of an empty grid.
        On Error Resume Next
        ' Loads only when the queue is within AutoLoadValue or the limit is zero. With a limit of
        ' 50, a queue of 30 starts loading, while a queue of 80 sets the menu tag to "Off" and
        ' empties the queue, leaving the timer running.
        If GetInfoList.Items.Count <= My.Settings.AutoLoadValue Or My.Settings.AutoLoadValue = 0 Or My.Settings.AutoLoadValue = Nothing Then
            ' When auto-load was turned off and the info columns are hidden, the tick returns with
            ' the timer still enabled.
            If LoadInfoToolStripMenuItem.Tag = "Off" And DataGridView1.Rows.Item(0).Cells(0).Visible = False Then
                Exit Sub
            Else
                ' The timer is disabled even when a run is already busy, so this branch fires at
                ' most once per enable.
                If _isBusy = False Then PrepareInstallRun()
                RefreshTimer.Enabled = False
            End If
        Else
            LoadInfoToolStripMenuItem.Tag = "Off"
            GetInfoList.Items.Clear()
        End If
    End Sub

    Private Sub ToggleLoadInfoColumns(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadInfoToolStripMenuItem.Click
        ' Clearing the "Off" tag re-enables auto-loading after the timer turned it off for an
        ' oversized queue.
        LoadInfoToolStripMenuItem.Tag = ""
        ' Hidden info columns force the item to checked, so a click while they are hidden always
        ' starts loading instead of hiding them.
        If DataGridView1.Columns(0).Visible = False Then
            If LoadInfoToolStripMenuItem.Checked = False Then
                LoadInfoToolStripMenuItem.Checked = True
            End If
        End If
        If LoadInfoToolStripMenuItem.Checked = True Then
            ' Every row index is queued, not only the selected rows.
            For i = 0 To DataGridView1.Rows.Count - 1
                GetInfoList.Items.Add(i)
            Next
            PrepareInstallRun()
        Else
            DataGridView1.Columns(0).Visible = False
            DataGridView1.Columns(2).Visible = False
            DataGridView1.Columns(3).Visible = False
            DataGridView1.Columns(4).Visible = False
            DataGridView1.Columns(5).Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Inside this class this private function takes the place of VB's FormatNumber. Strings with a
    ''' comma use "###.##", which drops trailing zeros; others use "###.00", which always shows two
    ''' decimals. In a culture with "." as decimal separator, "2.5" becomes "2.50" and "0.5" becomes
    ''' ".50", because "#" suppresses a leading zero.
    ''' </summary>
    Private Function FormatNumber(ByVal Strng As String) As String
        Dim Temp As String
        If Strng.Contains(",") Then
            Temp = CDbl(Strng).ToString("###.##")
        Else
            Temp = CDbl(Strng).ToString("###.00")
        End If
        Return Temp
    End Function

    ''' <summary>
    ''' Picks a band by powers of 1024 (c = KB, cc = MB, and so on) and divides by that band's base.
    ''' For example, 1536 bytes gives 1.5 → "1.50 KB". A result of 1000 or more in its band is shown
    ''' as "1,00" of the next unit, so 1,040,000 bytes (≈1015.6 KB) becomes "1,00 MB". Negative
    ''' values and values of 1024^5 or more match no band and are returned unchanged.
    ''' </summary>
    Private Function FormatFileSize(ByVal iBytes As String) As String
        Const i As Int32 = 1, c As Int32 = 1024, cc As Int32 = 1048576, ccc As Int32 = 1073741824, cccc As Int64 = 1099511627776, ccccc As Int64 = 1125899906842624

        Dim ii As Long = CLng(iBytes)
        If (ii >= 0 AndAlso (ii <= (c - 1))) Then
            ' FormatNumber returns a string, so this comparison converts it to a number at run
            ' time. In the byte band, 1000–1023 bytes therefore become "1,00 KB".
            If FormatNumber(CStr(CDec(iBytes) / i)) < 1000 Then
                iBytes = CStr(CInt(iBytes) / 1) & " " & GetLocalizedText("bytesVar", "B")
            Else
                iBytes = "1,00 " & GetLocalizedText("KBvar", "KB")
            End If
        ElseIf (ii >= c AndAlso (ii <= (cc - 1))) Then
            If FormatNumber(CStr(CDec(iBytes) / c)) < 1000 Then
                iBytes = FormatNumber(CStr(CDec(iBytes) / c)) & " " & GetLocalizedText("KBvar", "KB")
            Else
                iBytes = "1,00 " & GetLocalizedText("MBvar", "MB")
            End If
        ElseIf (ii >= cc AndAlso (ii <= (ccc - 1))) Then
            If FormatNumber(CStr(CDec(iBytes) / cc)) < 1000 Then
                iBytes = FormatNumber(CStr(CDec(iBytes) / cc)) & " " & GetLocalizedText("MBvar", "MB")
            Else
                iBytes = "1,00 " & GetLocalizedText("GBvar", "GB")
            End If
        ElseIf (ii >= ccc AndAlso (ii <= (cccc - 1))) Then
            ' From the GB band upward the unit labels are literal, not looked up through
            ' GetLocalizedText.
            If FormatNumber(CStr(CDec(iBytes) / ccc)) < 1000 Then
                iBytes = FormatNumber(CStr(CDec(iBytes) / ccc)) & " GB"
            Else
                iBytes = "1,00 TB"
            End If
        ElseIf (ii >= cccc AndAlso (ii <= (ccccc - 1))) Then
            If FormatNumber(CStr(CDec(iBytes) / cccc)) < 1000 Then
                iBytes = FormatNumber(CStr(CDec(iBytes) / cccc)) & " TB"
            Else
                iBytes = "1,00 PB"
            End If
        End If
        Return iBytes.Replace("/", ",")
    End Function

    Private Sub ShowMessageDialog(ByVal Title As String, ByVal Message As String)
        ' The open MessageForm instance is closed first so that ShowDialog works on a form that is
        ' not already shown, then it is reopened modally over this form.
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Install"
        MessageForm.Text = Title
        MessageForm.MessageBody.Text = Message
        MessageForm.ShowDialog(Me)
    End Sub

    Private Sub OnNoOpLoadEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowDetailsAtTheEndToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Same switch sequence as the compare handler above, but no rows are passed to CompareForm.
    ''' </summary>
    Private Sub OpenCompareForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompareToolStripMenuItem1.Click
        Me.Tag = " "
        CompareForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves size and location, shows SearchForm unowned, and closes this form, following the same
    ''' sequence as the other Open handlers.
    ''' </summary>
    Private Sub OpenSearchForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Me.Tag = " "
        SearchForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        SearchForm.Owner = Me
        SearchForm.Show()
        SearchForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub OpenBackupForm2(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackupRestoreToolStripMenuItem1.Click
        Me.Tag = " "
        BackupForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        BackupForm.Owner = Me
        BackupForm.Show()
        BackupForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub OpenRenameForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem1.Click
        Me.Tag = " "
        RenameForm.RightToLeft = Me.RightToLeft
        If WindowState = FormWindowState.Maximized Then
            LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub ShowDragInstallLabel(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver
        ' Centres the label horizontally on the form and places its top at the grid's vertical
        ' midpoint. The label's DragOver also calls this with Nothing arguments, so e must not be
        ' used here.
        DragInstallLBL.Left = Me.Width / 2 - DragInstallLBL.Width / 2
        DragInstallLBL.Top = DataGridView1.Top + DataGridView1.Height / 2
        DragInstallLBL.Visible = True
    End Sub

    Private Sub DataGridView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DragLeave
        DragInstallLBL.Visible = False
    End Sub

    Private Sub OnEmptyDragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DragInstallLBL.Click
    End Sub

    ''' <summary>
    ''' Drops arrive on the label, which sits over the grid's centre. Only .apk files, matched
    ''' case-insensitively, are added, with the path in the tooltip and the name without extension
    ''' as the value.
    ''' </summary>
    Private Sub HandleApkDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragInstallLBL.DragDrop
        DragInstallLBL.Visible = False
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        Dim Add As Boolean = False
        ' The old row count marks where new rows start, so only the dropped packages are selected
        ' before StartInstall runs. If no APK was dropped, the selection and the grid are left
        ' unchanged.
        Dim LastIndex As Integer = DataGridView1.Rows.Count
        For Each file In e.Data.GetData(DataFormats.FileDrop)
            If Path.GetExtension(file).ToLower = ".apk" Then
                DataGridView1.Rows.Add()
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = file.ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(file.ToString)
                UpdateInstallButtonText(Nothing, Nothing)
                Add = True
            End If
        Next
        If Add Then
            DataGridView1.ClearSelection()
            For i = LastIndex To DataGridView1.Rows.Count - 1
                DataGridView1.Item(0, i).Selected = True
            Next
            StartInstall(Nothing, Nothing)
        End If
    End Sub

    Private Sub AllowDragEffect(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragInstallLBL.DragEnter
        ' Any data is accepted on enter, and filtering to file drops and .apk files happens only
        ' in HandleApkDrop.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub OnDragLeaveHideLabel(ByVal sender As Object, ByVal e As System.EventArgs) Handles DragInstallLBL.DragLeave
        DataGridView1_DragLeave(Nothing, Nothing)
    End Sub

    Private Sub OnDragEnterShowLabel(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragInstallLBL.DragOver
        ' Moving from the grid onto the label raises the grid's DragLeave, which hides the label.
        ' Re-showing it here keeps the label visible while the cursor is over it.
        ShowDragInstallLabel(Nothing, Nothing)
    End Sub
End Class
