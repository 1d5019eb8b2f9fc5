' Handles the end of a restore run and the package list and search tools of the backup form. The
' restore worker's outcome arrives as a status word in DataGridView1.Tag, which the completion
' handler turns into a message, a finish popup and success/failure counts before clearing it.
' LoadPackageList asks the device for installed packages through adb in a hidden cmd process, then
' fills each grid row from that package's folder under the backup directory. The search box keeps
' its resume row in ToolStripTextBox1.Tag, so repeated Enter presses step through matches.
Imports System.IO
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Partial Public Class BackupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Whole seconds the run took; it is only read here, to build the finish message.
    ''' </summary>
    Dim _elapsedSeconds%

    Private Sub BackupWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles Restore.RunWorkerCompleted
        ' Nothing is cleaned up or reported while the form is hidden.
        If Visible Then
            ' Mid(…, 1, 2) keeps the drive of the Windows folder, e.g. "C:" from "C:\Windows". A
            ' failed delete is ignored.
            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp") Then
                Try
                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp")
                Catch ex As Exception

                End Try
            End If
            restoreBTN.Text = LangV("RestoreVar", "&Restore")
            Label1.Text = Nothing
            ' Backup stays disabled when the grid has no rows, since there is nothing to back up.
            backupBTN.Enabled = DataGridView1.Rows.Count > 0
            DataGridView1.Enabled = True
            PackagesToolStripMenuItem.Enabled = True
            BackupDirectoryToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            ADBWirelessToolStripMenuItem.Enabled = True
            OptionsToolStripMenuItem.Enabled = True
            ADBROOTToolStripMenuItem.Enabled = True
            ADBToolStripMenuItem.Enabled = True
            ' Any error is swallowed here; the same file is checked and deleted again at the end
            ' of the handler.
            Try
                My.Computer.FileSystem.DeleteFile(_backupTempPath)
            Catch ex As Exception

            End Try
            ' The Tag acts as a result code; anything other than the words tested below produces
            ' no message.
            If DataGridView1.Tag = "DeviceNotFound" Then
                ShowMessage(Text, LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine & LangV("ConnectPhoneVar", "Please connect your device"))
            ElseIf DataGridView1.Tag = "RootFailed" Then
                ShowMessage(Text, LangV("RootFailedVar", "Root access failed !"))
            ElseIf DataGridView1.Tag = "MuchDevice" Then
                ' The Tag is cleared before the connection display is reset to the several-devices
                ' state, together with the form and wireless-item tags.
                DataGridView1.Tag = Nothing
                Invoke(_connectionUpdater, "moreDevice", "moreDevice")
                Me.Tag = Nothing
                ADBWirelessToolStripMenuItem.Tag = Nothing
                ShowMessage(Text, LangV("MuchDeviceVar", "More than one device connected !"))
            ElseIf DataGridView1.Tag = "Directory" Then
                ShowMessage(Text, LangV("ChooseBackupDirectoryVar", "Please choose Backup Directory"))
            ElseIf DataGridView1.Tag = "Finish" Then
                ' Only selected rows are counted. Column 2 matching the Success text counts as
                ' success, any other non-empty value as failure, and empty cells count as neither.
                Dim sucs% = 0, fai% = 0

                For i = 0 To DataGridView1.SelectedRows.Count - 1
                    If DataGridView1.SelectedRows(i).Cells(2).Value = LangV("SuccessVar", "Success") Then
                        sucs += 1
                    ElseIf Not DataGridView1.SelectedRows(i).Cells(2).Value = LangV("SuccessVar", "Success") And Not DataGridView1.SelectedRows(i).Cells(2).Value = Nothing Then
                        fai += 1
                    End If
                Next

                Dim timenum% = _elapsedSeconds
                ' Integer division splits the seconds, e.g. 3725 gives hour 1, reminder 125, min
                ' 2, sec 5, so "1 hour(s) and 2 minute(s) and 5 second(s) ".
                Dim hour% = timenum \ 3600, reminder% = timenum Mod 3600, min% = reminder \ 60, sec% = reminder Mod 60, timstr$ = Nothing

                If hour > 0 Then
                    timstr += hour.ToString & " " & LangV("HourVar", "hour(s) and") & " "
                End If

                If min > 0 Then
                    timstr += min.ToString & " " & LangV("MinutreVar", "minute(s) and") & " "
                End If

                If sec > 0 Then
                    timstr += sec.ToString & " " & LangV("SecondsVar", "second(s)") & " "
                End If

                ' All three parts were zero, so no unit text was added.
                If timstr = Nothing Then
                    timstr = " " & LangV("LessThanSecondVar", "less than 1 second")
                End If

                ' In Visual Basic, + is evaluated before &, so the total comes first: 3 successes
                ' and 1 failure start the message with "4".
                Dim finishstr$ = sucs + fai & " " & LangV("AppDataRestoreVar", "APK|Data Restored in") & " " & timstr & vbNewLine & LangV("SuccessRestoresVar", "Success Restores :") & " " & sucs.ToString & vbNewLine & LangV("FailureRestoresVar", "Failure Restores : ") & " " & fai.ToString & vbNewLine & LangV("ForMoreVar", "For more details please see log, Open it now ?")
                Dim showfinishaccept As Boolean = True

                ' With ShowFinishFocus on, no popup is shown when the form already has focus; the
                ' label below is still updated.
                If My.Settings.ShowFinishFocus And Me.ContainsFocus = True Then
                    showfinishaccept = False
                End If

                ' Mode 1 shows a modal dialog. The grid Tag is read again after the dialog returns
                ' and before it is cleared below, so "Yes" there opens the log view.
                If My.Settings.ShowFinishMode = 1 And showfinishaccept = True Then
                    MessageForm.Close()
                    MessageForm.RightToLeft = Me.RightToLeft
                    MessageForm.Text = Text
                    MessageForm.MessageBody.Text = finishstr$
                    MessageForm.Tag = "1,Backup"
                    MessageForm.ShowDialog(Me)
                    If DataGridView1.Tag = "Yes" Then
                        ShowLogToolStripMenuItem_Click(Nothing, Nothing)
                    End If
                ElseIf My.Settings.ShowFinishMode = 2 And showfinishaccept = True Then
                    ' Mode 2 shows a non-modal notification that keeps a reference back to this
                    ' form; other mode values show nothing.
                    NotificationForm.Close()
                    NotificationForm.RightToLeft = Me.RightToLeft
                    NotificationForm.NotifText.Text = finishstr$
                    NotificationForm.SenderForm = Me
                    NotificationForm.Show()
                End If

                Label1.Text = LangV("SuccessRestoresVar", "Success Restores :") & " " & sucs.ToString & vbNewLine & LangV("FailureRestoresVar", "Failure Restores : ") & " " & fai.ToString

            End If
            ' Clearing the Tag lets the next run start with no leftover status.
            DataGridView1.Tag = Nothing
            DataGridView1.Refresh()
            ' Scrolls so the first row whose first cell is selected is shown at the top.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells(0).Selected = True Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit For
                End If
            Next
            If My.Computer.FileSystem.FileExists(_backupTempPath) Then
                Try
                    My.Computer.FileSystem.DeleteFile(_backupTempPath)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub LoadPackageList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetPackagesToolStripMenuItem.Click
        ' Listing is refused while AutoConnect is running.
        If AutoConnect.IsBusy = False Then
            Label1.Text = LangV("WaitStatus", "Please wait...")
            ' The cmd process starts in the adb folder with input and output redirected, so adb
            ' commands are written to it and their output is read back.
            Dim app As New Process
            app.StartInfo.CreateNoWindow = True
            app.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            app.StartInfo.WorkingDirectory = My.Settings.ADBpath
            app.StartInfo.RedirectStandardInput = True
            app.StartInfo.RedirectStandardOutput = True
            app.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
            app.StartInfo.UseShellExecute = False
            app.Start()
            Dim srr As StreamReader = app.StandardOutput
            Dim sw As StreamWriter = app.StandardInput
            If EnsureDeviceConnected(True) = True Then
                ' A serial containing ":" is a host:port address, hence the Wi-Fi label.
                If InStr(DeviceClass.deviceSerial, ":", CompareMethod.Text) > 0 Then
                    Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
                End If
                DataGridView1.Rows.Clear()

                ' The process is closed and started again, and the streams are taken afresh, so
                ' the output read below belongs only to the listing command.
                app.Close()
                app.Start()
                srr = app.StandardOutput
                sw = app.StandardInput
                ' The serial goes into the command line only when it holds word characters, dots,
                ' colons or dashes. Otherwise only "exit" is written and no packages are listed.
                If DeviceClass.deviceSerial = Nothing OrElse Regex.IsMatch(DeviceClass.deviceSerial, "^[\w.:\-]+$") Then
                    sw.WriteLine(If(DeviceClass.deviceSerial = Nothing, "adb", "adb -s " & DeviceClass.deviceSerial) & " shell pm list packages -f")
                End If
                ' "exit" ends cmd, which lets EndOfStream become true and the read loop finish.
                sw.WriteLine("exit")
                While srr.EndOfStream = False
                    Dim linepkg$ = Nothing
                    linepkg = srr.ReadLine
                    ' Only packages under /data/app/ or /mnt/asec/ are taken.
                    If Not linepkg = Nothing And linepkg.StartsWith("package:/data/app/") Or linepkg.StartsWith("package:/mnt/asec/") Then

                        If InStr(linepkg, ".apk=", CompareMethod.Text) > 0 Then
                            ' The name is the text after ".apk=", e.g.
                            ' "package:/data/app/com.x-1.apk=com.x" gives "com.x". The tooltip
                            ' keeps this name as the folder key, because the cell value may be
                            ' replaced by a label below.
                            Dim xpkgname$ = Mid(linepkg, InStr(linepkg, ".apk=", CompareMethod.Text) + 5)
                            DataGridView1.Rows.Add()
                            DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = xpkgname
                            DataGridView1.Item(0, DataGridView1.RowCount - 1).ToolTipText = xpkgname
                        End If
                    End If
                End While

            Else
                ShowMessage(Text, LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine & LangV("ConnectPhoneVar", "Please connect your device"))
            End If

            ' Runs in both branches, over whatever rows the grid holds. Each backup folder is
            ' named after the package.
            For i = 0 To DataGridView1.Rows.Count - 1
                If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText) Then
                    ' Folder creation time is the default date, replaced below by the second line
                    ' of APKOrganize.lib when that line is present.
                    DataGridView1.Rows(i).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText).CreationTime.ToString
                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib") Then
                        Dim strmxapk As New StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib")
                        Dim ar$ = Nothing
                        ' The first line of APKOrganize.lib, if not empty, becomes the shown name.
                        ar = strmxapk.ReadLine
                        If Not ar = Nothing Then
                            DataGridView1.Rows(i).Cells(0).Value = ar
                        End If

                        ar = Nothing
                        ar = strmxapk.ReadLine
                        If Not ar = Nothing Then
                            DataGridView1.Rows(i).Cells(1).Value = ar
                            ' A value with "|" loses its separators and each one-digit part is
                            ' zero-padded, as Load builds DateSort. Other values are stored unchanged.
                            If ar.Contains("|") Then
                                ar = DateSortKey(ar)
                            End If
                            DataGridView1.Rows(i).Cells("DateSort").Value = ar
                        End If
                        strmxapk.Close()
                    End If

                    ' Column 4 marks whether a data archive named after the package exists, and
                    ' column 3 whether its APK does.
                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & ".tar") Then
                        DataGridView1.Item(4, i).Value = "True"
                    Else
                        DataGridView1.Item(4, i).Value = "False"
                    End If

                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & ".apk") Then
                        DataGridView1.Item(3, i).Value = "True"
                    Else
                        DataGridView1.Item(3, i).Value = "False"
                    End If
                Else
                    ' With no backup folder, the date cell is cleared.
                    DataGridView1.Rows(i).Cells(1).Value = Nothing
                End If

            Next
        Else
            ' The grid is left as it was while auto-connect is busy.
            ShowMessage(Text, LangV("WaitConnect", "Please wait"))

        End If
        Label1.Text = Nothing
    End Sub

    Private Sub SearchBoxEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.GotFocus
        ' The grey colour check keeps a real search that happens to equal the placeholder text
        ' from being wiped.
        If ToolStripTextBox1.Text = LangV("SearchVar", "Search here") And ToolStripTextBox1.ForeColor = Color.Gray Then
            ToolStripTextBox1.ForeColor = Color.Black
            ToolStripTextBox1.Text = Nothing
        End If
    End Sub

    Private Sub SearchKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        ' Any error in this handler is skipped silently, and execution continues with the next
        ' statement.
        On Error Resume Next
        If DataGridView1.Enabled Then
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press stops Enter from reaching the text box.
                e.SuppressKeyPress = True

                ' Every earlier highlight is reset to white before a new search.
                For i = 0 To DataGridView1.Rows.Count - 1
                    For xi = 0 To DataGridView1.Rows(i).Cells.Count - 1
                        DataGridView1.Rows(i).Cells(xi).Style.BackColor = Color.White
                    Next
                Next

                If ToolStripTextBox1.Text <> "" Then

                    ' The Tag is the row to resume from and wraps to 0 past the last row.
                    If ToolStripTextBox1.Tag >= DataGridView1.Rows.Count Then
                        ToolStripTextBox1.Tag = 0
                    End If
                    For i = ToolStripTextBox1.Tag To DataGridView1.Rows.Count - 1
                        ' Matching is case-insensitive on the pckgName column. For matches at rows
                        ' 2 and 7 of 10, Enter goes to row 2 (Tag 3), then row 7 (Tag 8), then
                        ' finds nothing (Tag 0), then row 2 again.
                        If DataGridView1.Item("pckgName", i).Value.ToString.ToLower.Contains(ToolStripTextBox1.Text.ToLower) Then
                            For xi = 0 To DataGridView1.Rows(i).Cells.Count - 1
                                DataGridView1.Rows(i).Cells(xi).Style.BackColor = Color.Yellow
                            Next
                            DataGridView1.FirstDisplayedScrollingRowIndex = i
                            ToolStripTextBox1.Tag = i + 1
                            Exit For
                        Else
                            ' Reaching the last row without a match sends the next Enter back to
                            ' the top.
                            If i = DataGridView1.Rows.Count - 1 Then
                                ToolStripTextBox1.Tag = 0
                            End If
                        End If
                    Next

                End If
            End If
        End If
    End Sub

    Private Sub SearchBoxLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.LostFocus
        ' An empty box gets the grey placeholder back. Typed text stays in black so SearchBoxEnter
        ' leaves it alone.
        If ToolStripTextBox1.Text = Nothing Then
            ToolStripTextBox1.ForeColor = Color.Gray
            ToolStripTextBox1.Text = LangV("SearchVar", "Search here")
        Else
            ToolStripTextBox1.ForeColor = Color.Black
        End If
    End Sub

    Private Sub OnBackupButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupToolStripMenuItem.Click
        ' The menu item does nothing while the button is disabled, so the menu follows the
        ' button's state.
        If backupBTN.Enabled Then
            StartBackup(Nothing, Nothing)
        End If
    End Sub

    Private Sub OnRestoreButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreToolStripMenuItem.Click
        ' As with backup, restore starts from the menu only when the restore button is enabled.
        If restoreBTN.Enabled Then
            StartRestore(Nothing, Nothing)
        End If
    End Sub

    Private Sub OpenSelectedBackupFolders(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ' Selected rows without a backup folder are skipped, and errors from the shell when
        ' opening a folder are ignored.
        For i = 0 To DataGridView1.SelectedRows.Count - 1
            If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.SelectedRows(i).Cells(0).ToolTipText.ToString) Then
                Try
                    Process.Start(My.Settings.BackupDirectory & "\" & DataGridView1.SelectedRows(i).Cells(0).ToolTipText.ToString)
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub
End Class
