' Runs when the background installer finishes, and also starts an uninstall run. The completion
' handler clears a temp marker file and re-enables the form's controls. It then branches on the
' status string the worker left in DataGridView1.Tag: "DeviceNotFound", "MuchDevice" or "Finish".
' On "Finish" it tallies results from column 6 of the selected rows, formats the elapsed seconds
' and reports a summary in a way chosen by user settings. The form's own Tag ("Install" or
' "InstallTimer") decides whether StartForm is closed. The uninstall handler writes each row's
' tooltip path to a temp list, starts the Uninstaller worker and disables the same controls that
' completion re-enables.
Imports System.IO

Imports Ionic.Zip

Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing here runs while the form is hidden, including the tag resets at the end, so stale
    ''' tags survive until a visible completion.
    ''' </summary>
    Private Sub OnInstallCompleted(ByVal e As Object, ByVal o As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Installer.RunWorkerCompleted
        If Visible Then
            ' The first two characters of Windir give the system drive, for example "C:" from
            ' "C:\Windows", so the marker lives under that drive's ProgramData folder.
            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Install.temp") Then
                Try
                    ' A failed delete is swallowed so the controls below are still restored.
                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Install.temp")
                Catch ex As Exception
                End Try
            End If
            ' These are the controls that OnUninstallRequested disables when a run starts.
            DataGridView1.Enabled = True
            OptionsToolStripMenuItem.Enabled = True
            ModeToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            phoneBTN.Enabled = True
            FolderBTN.Enabled = True
            apkBTN.Enabled = True
            HistoryBTN.Enabled = True
            Label1.Text = Nothing
            ProgressTimer.Enabled = False
            ADBToolStripMenuItem.Enabled = True
            UpdateInstallButtonText(Nothing, Nothing)

            ' DataGridView1.Tag carries the worker's outcome, and each branch clears it with the
            ' form Tag and the ADB wireless item Tag.
            If DataGridView1.Tag = "DeviceNotFound" Then
                Invoke(_updateConnectionHandler, "disconnect", "disconnect")
                ShowMessageDialog(Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & vbNewLine & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
                ' A run started with the Install or InstallTimer tag also closes StartForm on this
                ' error path.
                If Tag = "Install" Or Tag = "InstallTimer" Then StartForm.Close()
                DataGridView1.Tag = Nothing
                Tag = Nothing
                ADBWirelessToolStripMenuItem.Tag = Nothing
            ElseIf DataGridView1.Tag = "MuchDevice" Then
                Invoke(_updateConnectionHandler, "moreDevice", "moreDevice")
                DeviceSelectForm.Show()
                If Tag = "Install" Or Tag = "InstallTimer" Then StartForm.Close()
                DataGridView1.Tag = Nothing
                Tag = Nothing
                ADBWirelessToolStripMenuItem.Tag = Nothing
            ElseIf DataGridView1.Tag = "Finish" Then
                ' Cleared before the summary dialog, so a "Yes" checked later can only come from
                ' that dialog.
                DataGridView1.Tag = Nothing

                Dim InstallCount As Integer = 0
                Dim UnInstallError As Integer = 0

                ' Only selected rows count. A cell equal to the localized success text adds a
                ' success, any other non-empty value adds a failure, and an empty cell adds
                ' neither. For example, rows holding "Success", an error text and nothing give 1
                ' and 1.
                For i = 0 To DataGridView1.SelectedRows.Count - 1
                    If DataGridView1.SelectedRows(i).Cells(6).Value = GetLocalizedText("SuccessVar", "Success") Then
                        InstallCount = InstallCount + 1
                    ElseIf Not DataGridView1.SelectedRows(i).Cells(6).Value = GetLocalizedText("SuccessVar", "Success") And Not DataGridView1.SelectedRows(i).Cells(6).Value = Nothing Then
                        UnInstallError = UnInstallError + 1
                    End If
                Next

                ' With failures and an Install tag, the log opens instead and StartForm stays
                ' open.
                If UnInstallError = 0 Then
                    If Tag = "Install" Or Tag = "InstallTimer" Then StartForm.Close()
                ElseIf Tag = "Install" Or Tag = "InstallTimer" Then
                    ShowLogToolStripMenuItem_Click(Nothing, Nothing)
                End If
                ' Traced for 3725 seconds: h = 1, m = 3725 Mod 3600 = 125, seconds = 125 Mod 60 =
                ' 5, then m = 2, giving "1 hour(s) and 2 minute(s) and 5 second(s) ".
                Dim s As Integer = _elapsedSeconds
                Dim h As Integer = s \ 3600
                Dim m As Integer = s Mod 3600
                Dim seconds As Integer = m Mod 60
                m = m \ 60
                Dim TotalTime As String = Nothing
                If h > 0 Then TotalTime = TotalTime + h.ToString & " " & GetLocalizedText("HourVar", "hour(s) and") & " "
                If m > 0 Then TotalTime = TotalTime + m.ToString & " " & GetLocalizedText("MinuteVar", "minute(s) and") & " "
                If seconds > 0 Then TotalTime = TotalTime + seconds.ToString & " " & GetLocalizedText("SecondsVar", "second(s)") & " "
                ' Zero elapsed seconds leaves every part unset, so the less-than-a-second phrase
                ' is used instead.
                If TotalTime = Nothing Then TotalTime = " " & GetLocalizedText("LessThanSecondVar", "less than 1 second")
                ProgressTimer.Enabled = False
                ' The total only covers rows that received a result, because it is successes plus
                ' failures.
                Dim notifText As String = (InstallCount + UnInstallError).ToString & " " & GetLocalizedText("InstalledInVar", "APK(s) installed in") & " " & TotalTime & vbNewLine & GetLocalizedText("SuccesInstallationsVar", "Success installations :") & " " & InstallCount.ToString & vbNewLine & GetLocalizedText("FailureInstallationsVar", "Failure installations :") & " " & UnInstallError.ToString & vbNewLine & GetLocalizedText("ForMoreVar", "For more details please see log, Open it now ?")

                Dim notifOK As Boolean = True
                ' With ShowFinishFocus set, no popup appears while this form holds focus. Label1
                ' and FastPush are still updated.
                If My.Settings.ShowFinishFocus And ContainsFocus Then notifOK = False
                If My.Settings.ShowFinishMode = 1 And notifOK = True Then
                    MessageForm.Close()
                    MessageForm.RightToLeft = RightToLeft
                    MessageForm.Text = Text
                    MessageForm.MessageBody.Text = notifText
                    ' The modal dialog blocks until it is closed, and only then is the grid Tag
                    ' checked for "Yes".
                    MessageForm.Tag = "1,Install"
                    MessageForm.ShowDialog(Me)
                    If DataGridView1.Tag = "Yes" Then ShowLogToolStripMenuItem_Click(Nothing, Nothing)
                ElseIf My.Settings.ShowFinishMode = 2 And notifOK = True Then
                    NotificationForm.Close()
                    NotificationForm.RightToLeft = RightToLeft
                    NotificationForm.NotifText.Text = notifText
                    NotificationForm.SenderForm = Me
                    NotificationForm.Show()
                End If
                Label1.Text = GetLocalizedText("SuccesInstallationsVar", "Success installations :") & " " & InstallCount.ToString & vbNewLine & GetLocalizedText("FailureInstallationsVar", "Failure installations :") & " " & UnInstallError.ToString
                If My.Settings.FastPushNotif Then
                    Dim ver As String = ""
                    Dim FastPushPath As String = ""
                    ' If the key is missing, FastPushPath stays empty, FileExists returns false,
                    ' and the install message is shown instead.
                    Using FastPushKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\ZENMEVEL\FastPush\", True)
                        If FastPushKey IsNot Nothing Then
                            FastPushPath = FastPushKey.GetValue("Path").ToString
                            ver = FastPushKey.GetValue("Version").ToString
                        End If
                    End Using
                    If My.Computer.FileSystem.FileExists(FastPushPath) Then
                        ' All fields go as one quoted argument separated by pipes: an identifier,
                        ' a title, the processed count and the full summary text.
                        Process.Start(FastPushPath, """APKOrganizeNotif|APK Organize|" & (InstallCount + UnInstallError).ToString & "|" & notifText & """")
                    Else
                        MsgBox(GetLocalizedText("FastPushNotInstalled", "Make sure FastPush 1.4.2 or above is installed on your system"))
                    End If
                End If
            ElseIf Tag = "Install" Or Tag = "InstallTimer" Then
                StartForm.Close()
            End If
            DataGridView1.Tag = Nothing
            Tag = Nothing
            ADBWirelessToolStripMenuItem.Tag = Nothing
            DataGridView1.Refresh()
            ' Scrolls the grid to the first row whose column 0 cell is selected.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1(0, i).Selected Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub OnUninstallRequested(ByVal e As Object, ByVal o As System.EventArgs) Handles UnistallToolStripMenuItem.Click
        Try
            ' Closing a leftover notification may fail, and any error is ignored so the uninstall
            ' can proceed.
            NotificationForm.Close()
        Catch ex As Exception
        End Try
        ' Starts only when the AutoConnect worker is idle. A failed ConnectDevice(True) exits
        ' before any state or file is touched.
        If Not AutoConnect.IsBusy Then
            If ConnectDevice(True) = False Then Exit Sub
            ' Clears any stop request left over from an earlier run.
            _stopRequested = False
            Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
            ' The list file is overwritten, not appended, with one line per grid row, taken from
            ' the apkName cell tooltip. Every row is written, whether selected or not.
            Dim lineCount As New StreamWriter(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\UnInstall.temp", False)
            For i = 0 To DataGridView1.Rows.Count - 1
                ' Clearing column 6 makes the completion tally reflect only this run's results.
                DataGridView1(6, i).Value = Nothing
                lineCount.WriteLine(DataGridView1.Rows(i).Cells("apkName").ToolTipText.ToString)
            Next
            lineCount.Close()
            Uninstaller.RunWorkerAsync()
            DataGridView1.Enabled = False
            OptionsToolStripMenuItem.Enabled = False
            ModeToolStripMenuItem.Enabled = False
            GoToToolStripMenuItem.Enabled = False
            phoneBTN.Enabled = False
            FolderBTN.Enabled = False
            apkBTN.Enabled = False
            HistoryBTN.Enabled = False
            ADBToolStripMenuItem.Enabled = False
            ' While the worker runs, the install button reads Cancel.
            InstallBTN.Text = GetLocalizedText("CancelBTN", "&Cancel")
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1(1, i).Selected Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit For
                End If
            Next
            ' ProgressTimer runs for the length of the job, and the completion handler disables it
            ' again.
            ProgressTimer.Enabled = True
        Else
            ShowMessageDialog(Text, GetLocalizedText("WaitConnect", "Please wait"))
        End If
    End Sub
End Class
