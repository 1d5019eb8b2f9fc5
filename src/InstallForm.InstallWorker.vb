Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the Installer background worker. It builds one adb install command from the menu
    ''' options and checks that a device is reachable. Then, for each row whose status cell is
    ''' selected, it copies or pulls the APK to a temp file and can check its permissions with aapt.
    ''' It installs the file and writes the result to column 6 and the output box. The outcome is
    ''' passed back through DataGridView1.Tag as "Finish", "DeviceNotFound" or "MuchDevice".
    ''' </summary>
    Private Sub RunInstallTask(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Installer.DoWork
        ' Both processes run cmd.exe in the adb folder with stdin and stdout redirected. Commands
        ' are typed into the shell, and a final "exit" makes the shell end so that reading stdout
        ' can reach the end of the stream. This process is used only for pulling a file from the
        ' phone.
        Dim adbCMD As New Process 'Dclear process
        adbCMD.StartInfo.CreateNoWindow = True
        adbCMD.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        adbCMD.StartInfo.WorkingDirectory = My.Settings.ADBpath
        adbCMD.StartInfo.RedirectStandardInput = True
        adbCMD.StartInfo.RedirectStandardOutput = True
        adbCMD.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8 'Output encoding
        adbCMD.StartInfo.UseShellExecute = False

        ' This process is reused for the device checks, the aapt badging read and the install.
        ' Each use calls Close and then Start, so every command gets a new shell.
        Dim adbTemPullCMD As New Process 'Dclear process
        adbTemPullCMD.StartInfo.CreateNoWindow = True
        adbTemPullCMD.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        adbTemPullCMD.StartInfo.WorkingDirectory = My.Settings.ADBpath
        adbTemPullCMD.StartInfo.RedirectStandardInput = True
        adbTemPullCMD.StartInfo.RedirectStandardOutput = True
        adbTemPullCMD.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8 'Output encoding
        adbTemPullCMD.StartInfo.UseShellExecute = False

        ' The file path is appended when installing. For example, serial "abc" with both options
        ' checked gives "adb -s abc install -r -s ". The first -s picks the device and the second
        ' is the install option. With no serial, adb itself picks the device.
        Dim installCMD As String = If(DeviceClass.deviceSerial = "", "adb install ", "adb -s " & DeviceClass.deviceSerial & " install ")
        If ReinstallTheAppKeepingItsDataToolStripMenuItem.Checked = True Then
            installCMD = installCMD & "-r "
        End If
        If InstallOnSDCardToolStripMenuItem.Checked = True Then
            installCMD = installCMD & "-s "
        End If

        ' With an empty grid nothing runs and DataGridView1.Tag is left unchanged.
        If DataGridView1.Rows.Count > 0 Then
            ' Me.Invoke runs the handler on the UI thread and waits for it, because this method
            ' runs on the worker thread.
            Me.Invoke(_updateConnectionHandler, "Connecting...", "Connecting...") 'Check connection
            Dim deviceTest As String = "Not Found"
            ' successT counts the device lines found. More than one means several devices are
            ' attached and none was chosen.
            Dim successT As Single = 0
            If DeviceClass.deviceSerial = "" Then
                adbTemPullCMD.Close()
                adbTemPullCMD.Start()
                Dim adbTemPullReader As System.IO.StreamReader = adbTemPullCMD.StandardOutput
                Dim adbTemPullWriter As System.IO.StreamWriter = adbTemPullCMD.StandardInput

                ' Both commands are written before reading. The shell echoes each command, and the
                ' echoed "adb devices" line ends in "devices", so it is not counted. A line such
                ' as "emulator-5554<tab>device" counts once. Lines ending in other states, such as
                ' "offline", are ignored.
                adbTemPullWriter.WriteLine("adb devices")
                adbTemPullWriter.WriteLine("exit")
                While Not adbTemPullReader.EndOfStream
                    Dim testP As String = adbTemPullReader.ReadLine()
                    If testP.EndsWith("device") Then
                        successT = successT + 1
                        deviceTest = testP
                    End If
                    ' The echoed "exit" line marks the end of the useful output.
                    If testP.EndsWith("exit") Then Exit While
                End While
                adbTemPullCMD.WaitForExit()
                If successT > 1 Then
                    GoTo manyDevices
                End If
            Else 'Device is selected
                ' With a chosen serial no check is run here, and the device is taken to be
                ' present.
                deviceTest = DeviceClass.deviceSerial & " device"
            End If
            If deviceTest.EndsWith("device") Then
                ' A colon in the device line, as in a host:port serial, is reported as Wi-Fi;
                ' anything else is reported as USB.
                If InStr(deviceTest, ":", CompareMethod.Text) > 0 Then
                    Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
                End If
                _outputTextBox.Text += GetLocalizedText("StartVar", "Started in") & " " & "[" & TimeString & "]" & vbNewLine
                'Count files
                _selectedCount = 0
                ' These counters start from zero on each run.
                _attemptCount = 0
                _elapsedSeconds = 0
                ' _stopRequested is checked once per row, so a stop takes effect between files,
                ' not during one.
                For rowIndex As Integer = 0 To DataGridView1.Rows.Count - 1
                    If _stopRequested = False Then
                        If DataGridView1.Item(6, rowIndex).Selected = True Then
                            _selectedCount = _selectedCount + 1
                            _attemptCount = _attemptCount + 1

                            'Check connection
                            If DeviceClass.deviceSerial = "" Then
                                ' The device is checked again before every file. If it is gone,
                                ' the jump to whoops marks "DeviceNotFound" and skips the
                                ' remaining rows and the summary.
                                adbTemPullCMD.Close()
                                adbTemPullCMD.Start()
                                Dim adbTemPullReader As System.IO.StreamReader = adbTemPullCMD.StandardOutput
                                Dim adbTemPullWriter As System.IO.StreamWriter = adbTemPullCMD.StandardInput
                                successT = 0
                                deviceTest = "Not Found"
                                adbTemPullWriter.WriteLine("adb devices")
                                adbTemPullWriter.WriteLine("exit")
                                While Not adbTemPullReader.EndOfStream
                                    Dim testP As String = adbTemPullReader.ReadLine()
                                    If testP.EndsWith("device") Then
                                        successT = successT + 1
                                        deviceTest = testP
                                    End If
                                    If testP.EndsWith("exit") Then Exit While
                                End While
                                adbTemPullCMD.WaitForExit()
                                If successT > 1 Then
                                    GoTo manyDevices
                                End If
                            Else 'Device is selected
                                deviceTest = DeviceClass.deviceSerial & " device"
                            End If
                            If deviceTest.EndsWith("device") Then

                                Me.Invoke(_statusUpdater, rowIndex, GetLocalizedText("InstallStatusTask", "Installing ")) 'Show action in Taskbar

                                Me.Invoke(_dataGridUpdater, 6, rowIndex, GetLocalizedText("InstallingVar", "Installing ...")) 'Show action in datagrid

                                ' This output line is left open. The result and the time are
                                ' appended to it further down.
                                _outputTextBox.Text += "[" & TimeString & "]" & " < " & GetLocalizedText("InstallStatusTask", "Installing") & " " & DataGridView1.Item(1, rowIndex).Value & " | " 'Show action in richtextbox

                                ' The first two characters of Windir give the system drive; for
                                ' example, "C:\Windows" gives "C:". Every file goes through this
                                ' one temp path, so it is cleared before and after each row.
                                Dim tempDir = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk"
                                If My.Computer.FileSystem.FileExists(tempDir) = True Then My.Computer.FileSystem.DeleteFile(tempDir) 'Delete previous temp file if exists

                                ' A tooltip of "Phone/..." means the APK is on the device. Mid
                                ' from position 6 keeps the slash, so "Phone/sdcard/a.apk" becomes
                                ' "/sdcard/a.apk". Quotes are stripped because the path is wrapped
                                ' in quotes.
                                If DataGridView1.Item(1, rowIndex).ToolTipText.StartsWith("Phone/") = True Then
                                    adbCMD.Close()
                                    adbCMD.Start()
                                    Dim outputReader As System.IO.StreamReader = adbCMD.StandardOutput
                                    Dim inputWriter As System.IO.StreamWriter = adbCMD.StandardInput
                                    inputWriter.WriteLine(If(DeviceClass.deviceSerial = "", "adb", "adb -s " & DeviceClass.deviceSerial) & " pull " & """" & Mid(DataGridView1.Item(1, rowIndex).ToolTipText, 6).Replace("""", "") & """ " & """" & tempDir & """")
                                    inputWriter.WriteLine("exit")
                                    ' The pull output is read only to let the shell finish.
                                    ' Whether the pull worked is judged by whether the temp file
                                    ' exists afterwards.
                                    While Not outputReader.EndOfStream
                                        outputReader.ReadLine()
                                    End While
                                    adbCMD.WaitForExit()
                                Else
                                    ' A local file is copied over the temp path. A missing file
                                    ' leaves no temp file, so the install step below is skipped
                                    ' for that row.
                                    If My.Computer.FileSystem.FileExists(DataGridView1.Item(1, rowIndex).ToolTipText) = True Then
                                        My.Computer.FileSystem.CopyFile(DataGridView1.Item(1, rowIndex).ToolTipText, tempDir, True)
                                    Else
                                        Me.Invoke(_dataGridUpdater, 6, rowIndex, GetLocalizedText("FileNotFoundVar", "File not found!")) 'File not found!' Or 'File does not exist!

                                        _outputTextBox.Text += GetLocalizedText("FileNotFoundVar", "Not found") & " > " & "[" & TimeString & "]" & vbNewLine
                                    End If
                                End If

                                Dim installConfirm As Boolean = False
                                If My.Computer.FileSystem.FileExists(tempDir) Then
                                    installConfirm = False 'Disable confirmation
                                    ' The default is to install. The permission check can turn
                                    ' this off only when SecurityCheck is on and a listed
                                    ' permission is found.
                                    Dim installConfirmBeforeIt As Boolean = True
                                    If My.Settings.SecurityCheck = True Then 'Enable confirmation

                                        Dim confirmApp() As String = Nothing
                                        If Not IsNothing(My.Settings.ConfirmPer) Then
                                            ' ConfirmPer holds comma-separated permission names. A
                                            ' match with any of them asks for confirmation.
                                            confirmApp = My.Settings.ConfirmPer.Split(",")
                                        End If

                                        ' _logEntries receives every permission of the current APK
                                        ' and is emptied for each file.
                                        _logEntries.Clear()

                                        Dim appName As String = Nothing
                                        Dim appIcon As String = Nothing
                                        Dim appVersion As String = Nothing
                                        Dim appLabel As String = Nothing
                                        Dim appPermission As String = Nothing

                                        adbTemPullCMD.Close()
                                        adbTemPullCMD.Start()
                                        Dim outputReader As System.IO.StreamReader = adbTemPullCMD.StandardOutput
                                        Dim inputWriter As System.IO.StreamWriter = adbTemPullCMD.StandardInput

                                        inputWriter.WriteLine("aapt d badging " & """" & tempDir & """") 'info to screen
                                        inputWriter.WriteLine("exit")

                                        ' Skips the first three lines the shell writes before the
                                        ' aapt output.
                                        outputReader.ReadLine()
                                        outputReader.ReadLine()
                                        outputReader.ReadLine()
                                        While Not outputReader.EndOfStream
                                            Dim outStr As String = outputReader.ReadLine()
                                            ' In VB, comparing a string with Nothing is also true
                                            ' for "", so the first empty line ends the parsing.
                                            If outStr = Nothing Then Exit While

                                            ' Only the first icon is kept: the text after "icon='"
                                            ' minus its last character. For example,
                                            ' "icon='res/a.png'" gives "res/a.png".
                                            If InStr(outStr, "icon='", CompareMethod.Binary) > 0 Then
                                                If appIcon = Nothing Then
                                                    appIcon = Mid(outStr, InStr(outStr, "icon='", CompareMethod.Binary) + 6)
                                                    appIcon = Mid(appIcon, 1, appIcon.Length - 1)
                                                End If
                                            End If
                                            ' For example, "package: name='com.x' versionCode='1'"
                                            ' becomes "com.x' versionCode='1'" after Replace, and
                                            ' then "com.x" after cutting at the first quote.
                                            If outStr.StartsWith("package: name='") Then
                                                appName = outStr.Replace("package: name='", "")
                                                appName = Mid(appName, 1, InStr(appName, "'", CompareMethod.Binary) - 1)

                                                ' WhiteList is comma-separated. A match leaves the
                                                ' parse loop at once, so any permissions not yet
                                                ' read are neither logged nor checked.
                                                If Not IsNothing(My.Settings.WhiteList) Then
                                                    Dim processList1() As String = My.Settings.WhiteList.Split(",")
                                                    For processListCounter = 0 To processList1.Length - 1
                                                        If appName = processList1(processListCounter).ToString Then GoTo InstallWhiteListed ' a white-listed package is installed without the permission check
                                                    Next
                                                End If
                                            End If
                                            ' The 13 is the length of "versionName='". For
                                            ' example, "versionName='2.1' x" gives "2.1' x" and
                                            ' then "2.1".
                                            If InStr(outStr, "versionName='", CompareMethod.Binary) > 0 Then
                                                appVersion = Mid(outStr, InStr(outStr, "versionName='", CompareMethod.Binary) + 13)
                                                appVersion = Mid(appVersion, 1, InStr(appVersion, "'", CompareMethod.Binary) - 1)
                                            End If
                                            If outStr.StartsWith("application-label:'") Then
                                                appLabel = outStr.Replace("application-label:'", "")
                                                appLabel = Mid(appLabel, 1, appLabel.Length - 1)
                                            End If

                                            ' The name is taken from between the first pair of
                                            ' quotes. Any line starting with "uses-permission",
                                            ' including variants with a suffix, is handled this
                                            ' way.
                                            If outStr.StartsWith("uses-permission") Then
                                                appPermission = Mid(outStr, InStr(outStr, "'", CompareMethod.Binary) + 1)
                                                appPermission = Mid(appPermission, 1, InStr(appPermission, "'", CompareMethod.Binary) - 1)
                                                _logEntries.Add(appPermission)
                                                If installConfirm = False AndAlso Not IsNothing(confirmApp) Then
                                                    For Each v In confirmApp
                                                        If appPermission = v Then installConfirm = True
                                                    Next
                                                End If
                                            End If
                                        End While
                                        ' Me.Invoke blocks the worker until the shower returns.
                                        ' The decision is then read from InstallBTN.Tag: "Confirm"
                                        ' installs, and any other value gives "Not Confirmed".
                                        If installConfirm = True Then
                                            Me.Invoke(_appInfoShower, appLabel, appName, appVersion)
                                            If InstallBTN.Tag = "Confirm" Then
                                                installConfirmBeforeIt = True
                                            Else
                                                installConfirmBeforeIt = False
                                            End If
                                        End If
                                    End If

                                    ' The whitelist jump enters at the label below, so a
                                    ' whitelisted APK installs whatever the confirmation state.
                                    If installConfirmBeforeIt = True Then
InstallWhiteListed:
                                        adbTemPullCMD.Close()
                                        adbTemPullCMD.Start()
                                        Dim outputReader As System.IO.StreamReader = adbTemPullCMD.StandardOutput
                                        Dim inputWriter As System.IO.StreamWriter = adbTemPullCMD.StandardInput
                                        inputWriter.WriteLine(installCMD & tempDir)
                                        inputWriter.WriteLine("exit")

                                        Dim fileStatus As String = Nothing
                                        ' The first matching line decides the status. The echoed
                                        ' "exit" before any result gives "Check your file!". A
                                        ' "Success" line gives the localized success text. A line
                                        ' with "error: " keeps the text from "error: " on. "rm
                                        ' failed " gives "Failure", and a "Failure [X]" line is
                                        ' shown as it is.
                                        While Not outputReader.EndOfStream
                                            Dim installResult As String = outputReader.ReadLine()
                                            If installResult.EndsWith("exit") Then
                                                fileStatus = CStr(GetLocalizedText("BadFileVar", "Check your file!"))
                                                _outputTextBox.Text += fileStatus
                                                Exit While
                                            End If
                                            If installResult.StartsWith("Success") Then
                                                fileStatus = CStr(GetLocalizedText("SuccessVar", "Success"))
                                                _outputTextBox.Text += fileStatus
                                                Exit While
                                            End If
                                            If InStr(installResult, "error: ", CompareMethod.Binary) > 0 Then
                                                fileStatus = Mid(installResult, InStr(installResult, "error: ", CompareMethod.Binary))
                                                _outputTextBox.Text += fileStatus
                                                Exit While
                                            End If
                                            If installResult.StartsWith("rm failed ") Then
                                                fileStatus = CStr(GetLocalizedText("FailureVar", "Failure"))
                                                _outputTextBox.Text += fileStatus
                                                Exit While
                                            End If
                                            If installResult.StartsWith("Failure") Then
                                                fileStatus = installResult
                                                _outputTextBox.Text += fileStatus
                                                Exit While
                                            End If
                                        End While
                                        adbTemPullCMD.WaitForExit()
                                        ' Any exception from the grid update is swallowed, so the
                                        ' loop goes on to the next row.
                                        Try
                                            Me.Invoke(_dataGridUpdater, 6, rowIndex, fileStatus) 'Show the result of installing (Success/Failed)
                                        Catch ex As Exception
                                        End Try

                                        _outputTextBox.Text += " > " & "[" & TimeString & "]" & vbNewLine
                                    Else
                                        Me.Invoke(_dataGridUpdater, 6, rowIndex, GetLocalizedText("NotConfirmed", "Not Confirmed")) 'Show the result of installing (Success/Failed)

                                        _outputTextBox.Text += GetLocalizedText("NotConfirmed", "Not Confirmed") 'Show the result of installing (Success/Failed)
                                        '"Not Confirmed" <<< The above text ⇧
                                        _outputTextBox.Text += " > " & "[" & TimeString & "]" & vbNewLine
                                    End If

                                    ' The temp file is deleted whether the APK was installed,
                                    ' refused or not confirmed.
                                    My.Computer.FileSystem.DeleteFile(tempDir) 'Delete temp file
                                End If
                            Else
                                ' A lost device ends the whole run here rather than skipping one
                                ' row.
                                GoTo whoops
                            End If
                        End If
                    End If
                Next

                _outputTextBox.Text += GetLocalizedText("FinishVar", "Finished in") & " " & "[" & TimeString & "]" & vbNewLine & vbNewLine 'Tell a boss that this is done

                'Count if success
                Dim successAll As Integer = 0
                Dim failedAll As Integer = 0
                Dim cCount As Integer = 0
                ' Counts over SelectedRows using the column 6 text. Rows with no status are
                ' counted neither as success nor as failure.
                While cCount <= DataGridView1.SelectedRows.Count - 1
                    If DataGridView1.SelectedRows(cCount).Cells(6).Value = GetLocalizedText("SuccessVar", "Success") Then
                        successAll = successAll + 1
                    ElseIf Not DataGridView1.SelectedRows(cCount).Cells(6).Value = GetLocalizedText("SuccessVar", "Success") And Not DataGridView1.SelectedRows(cCount).Cells(6).Value = Nothing Then
                        failedAll = failedAll + 1
                    End If
                    cCount = cCount + 1
                End While

                ' "Finish" is set unless the form Tag is "Install" and nothing failed. For
                ' example, Tag "Install" with failedAll 0 leaves DataGridView1.Tag as it was,
                ' while failedAll 1 sets "Finish".
                If Not Me.Tag = "Install" Then 'When starts install without startup (Folder)
nopeOnly2:
                    DataGridView1.Tag = "Finish"
                ElseIf Me.Tag = "Install" And failedAll > 0 Then 'Tell me when my job has completed?!
                    GoTo nopeOnly2
                End If
            Else
whoops:
                DataGridView1.Tag = "DeviceNotFound"
            End If
manyDevices:
            ' Normal runs also fall through to this label. The If keeps the Tag unless several
            ' devices were found, and successT is at most 1 in a normal run.
            If successT > 1 Then DataGridView1.Tag = "MuchDevice"
        End If
    End Sub

    ''' <summary>
    ''' Closing first lets the form be shown modally again with fresh text. ShowDialog blocks until
    ''' the help form is closed.
    ''' </summary>
    Private Sub ShowHelpForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        HelpForm.Close()
        HelpForm.RightToLeft = Me.RightToLeft
        HelpForm.HelpTXT.Text = CStr(GetLocalizedText("HelpTextVar", ""))
        HelpForm.Tag = "Install Help"
        HelpForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Progress events are received here, but nothing is done with them.
    ''' </summary>
    Private Sub HandleProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Installer.ProgressChanged

    End Sub
End Class
