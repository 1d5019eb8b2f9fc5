' Handles the end of the Backup background worker and the closing of the form. On completion it
' deletes temporary backup files, re-enables the controls, and reports the outcome that the worker
' left as a status string in DataGridView1.Tag. For a finished run it counts results from the
' selected rows and formats _elapsedSeconds into a summary. On closing it flags cancellation,
' stops the adb server if any worker is busy, saves the window size, and may show MainForm again.
Imports System.ComponentModel
Partial Public Class BackupForm
    Inherits System.Windows.Forms.Form

    Private Sub OnBackupProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Backup.ProgressChanged
    End Sub
    Private Sub OnBackupCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles Backup.RunWorkerCompleted

        ' When the form is hidden the handler returns at once, so the controls stay disabled and
        ' the temporary files stay on disk.
        If Not Visible Then Exit Sub

        Dim Failed, Succeed As Integer
        ' The path starts with the first two characters of Windir, the drive part, so "C:\Windows"
        ' gives "C:". A failed delete is ignored.
        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp") Then
            Try
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp")
            Catch ex As Exception
            End Try
        End If
        backupBTN.Text = LangV("BackupVar", "&Backup")
        Label1.Text = Nothing
        ' Restore is enabled only when the grid has rows.
        restoreBTN.Enabled = DataGridView1.Rows.Count > 0
        DataGridView1.Enabled = True
        PackagesToolStripMenuItem.Enabled = True
        BackupDirectoryToolStripMenuItem.Enabled = True
        ADBWirelessToolStripMenuItem.Enabled = True
        OptionsToolStripMenuItem.Enabled = True
        GoToToolStripMenuItem.Enabled = True
        ADBROOTToolStripMenuItem.Enabled = True
        ADBToolStripMenuItem.Enabled = True


        ' Both deletes share one Try, so if deleting the directory throws, the file at
        ' _backupTempFilePath is not deleted.
        Try
            My.Computer.FileSystem.DeleteDirectory(extractStore, FileIO.DeleteDirectoryOption.DeleteAllContents)
            My.Computer.FileSystem.DeleteFile(_backupTempFilePath)
        Catch ex As Exception

        End Try


        ' Each branch handles one status string in the grid's Tag. Any other value, or an empty
        ' Tag, shows no message.
        If DataGridView1.Tag = "DevoiceNotFound" Then
            ShowMessage(Me.Text, LangV("DeviceNotFoundVar", "Device not found !") & vbCrLf & LangV("ConnectPhoneVar", "Please connect your device"))
        ElseIf DataGridView1.Tag = "RootFailed" Then
            ShowMessage(Me.Text, LangV("RootFailedVar", "Root access failed !"))
        ElseIf DataGridView1.Tag = "MuchDevice" Then
            DataGridView1.Tag = Nothing
            ' The _connectionUpdater delegate runs through Invoke with "moreDevice" for both
            ' arguments. The form's Tag and the wireless menu item's Tag are then cleared.
            Invoke(_connectionUpdater, "moreDevice", "moreDevice")
            Tag = Nothing
            ADBWirelessToolStripMenuItem.Tag = Nothing
            ShowMessage(Me.Text, LangV("MuchDeviceVar", "More than one device connected !"))
        ElseIf DataGridView1.Tag = "Directory" Then

            ShowMessage(Me.Text, LangV("ChooseBackupDirectoryVar", "Please choose Backup Directory"))

        ElseIf DataGridView1.Tag = "Finish" Then
            ' Only selected rows count. Column 2 holds the result text: a match with the localized
            ' "Success" counts as a success, an empty cell is skipped, and any other text counts
            ' as a failure.
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                If DataGridView1.SelectedRows(i).Cells(2).Value = LangV("SuccessVar", "Success") Then
                    Succeed += 1
                ElseIf Not DataGridView1.SelectedRows(i).Cells(2).Value = LangV("SuccessVar", "Success") And Not DataGridView1.SelectedRows(i).Cells(2).Value = Nothing Then
                    Failed += 1
                End If
            Next
            ' For example, 3725 seconds gives h=1, r=125, m=2 and d=5, so the text reads "1
            ' hour(s) and 2 minute(s) and 5 second(s)". Zero parts are left out, and 0 seconds
            ' gives "less than 1 second".
            Dim s As Integer = _elapsedSeconds
            Dim h As Integer = s \ 3600
            Dim m As Integer = 0
            Dim r As Integer = s Mod 3600
            Dim d As Integer = r Mod 60
            m = r \ 60
            Dim AllTime As String = Nothing
            If h > 0 Then AllTime += h.ToString & " " & LangV("HourVar", "hour(s) and") & " "
            If m > 0 Then AllTime += m.ToString & " " & LangV("MinutreVar", "minute(s) and") & " "
            If d > 0 Then AllTime += d.ToString & " " & LangV("SecondsVar", "second(s)") & " "
            If AllTime = Nothing Then AllTime = " " & LangV("LessThanSecondVar", "less than 1 second")

            Dim msg As String = (Succeed + Failed).ToString & " " & LangV("AppDataBackedupVar", "APK|Data Backed up in") & " " & AllTime & vbCrLf & LangV("SuccessBackupsVar", "Success Backups :") & " " & Succeed.ToString & vbCrLf & LangV("FailureBackupsVar", "Failure Backups :") & " " & Failed.ToString & vbCrLf & LangV("ForMoreVar", "For more details please see log, Open it now ?")
            Dim showFinishNow As Boolean = True
            ' When the ShowFinishFocus setting is on and this form has focus, no finish popup
            ' appears.
            If My.Settings.ShowFinishFocus = True And ContainsFocus = True Then
                showFinishNow = False
            End If
            ' Mode 1 shows a modal message form, and a grid Tag of "Yes" after it closes opens the
            ' log. Mode 2 shows a non-modal notification. Any other mode shows no popup, but
            ' Label1 is still updated.
            If My.Settings.ShowFinishMode = 1 And showFinishNow = True Then
                My.Forms.MessageForm.Close()
                My.Forms.MessageForm.RightToLeft = RightToLeft
                My.Forms.MessageForm.Text = Text
                My.Forms.MessageForm.MessageBody.Text = msg
                My.Forms.MessageForm.Tag = "1,Backup"
                My.Forms.MessageForm.ShowDialog(Me)
                If DataGridView1.Tag = "Yes" Then ShowLogToolStripMenuItem_Click(Nothing, Nothing)
            ElseIf My.Settings.ShowFinishMode = 2 And showFinishNow = True Then
                My.Forms.NotificationForm.Close()
                My.Forms.NotificationForm.RightToLeft = RightToLeft
                My.Forms.NotificationForm.NotifText.Text = msg
                My.Forms.NotificationForm.SenderForm = Me
                My.Forms.NotificationForm.Show()
            End If
            Label1.Text = LangV("SuccessBackupsVar", "Success Backups :") & " " & Succeed.ToString & vbCrLf & LangV("FailureBackupsVar", "Failure Backups :") & " " & Failed.ToString

        End If

        ' The Tag is cleared so the next run does not start with an old status.
        DataGridView1.Tag = Nothing

        DataGridView1.Refresh()
        ' The grid scrolls to the first row whose first cell is selected, and Exit Sub ends the
        ' handler there.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells(0).Selected = True Then
                DataGridView1.FirstDisplayedScrollingRowIndex = i
                Exit Sub
            End If
        Next


    End Sub
    Private Sub OnBackupFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The cancel flag is set before the adb server is killed.
        _cancelRequested = True
        If AutoConnect.IsBusy = True Or Backup.IsBusy = True Or Restore.IsBusy = True Or rootAutoWorker.IsBusy = True Or FIleCreationBG.IsBusy = True Then
            KillAdbServer(Nothing, Nothing)
        End If
        Try
            My.Forms.NotificationForm.Close()
        Catch ex As Exception

        End Try

        ' A maximized window is saved as "Max"; otherwise the size is saved as "WidthxHeight", for
        ' example "800x600".
        If WindowState = FormWindowState.Maximized Then
            My.Settings.FormSize = "Max"
        Else
            My.Settings.FormSize = Width & "x" & Height
        End If
        My.Settings.Save()

        ' A Tag of one space skips showing MainForm. Owner is set only for the Show call and then
        ' cleared.
        If Not Tag = " " Then
            My.Forms.MainForm.RightToLeft = RightToLeft
            My.Forms.MainForm.Owner = Me
            My.Forms.MainForm.Show()
            My.Forms.MainForm.Owner = Nothing
        End If


    End Sub

End Class
