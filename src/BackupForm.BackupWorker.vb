' Backs up the selected rows of DataGridView1 from an Android device through adb, on a background
' worker thread. Each row can get the app's APK, a tar of its data folder, or both, stored in
' BackupDirectory\<package>. Every adb step restarts one cmd.exe process, writes the adb command
' and "exit" to its input, and reads its output to the end. Grid and connection updates go through
' Me.Invoke with the delegate fields, the log builds up in _hiddenTextBox, and the result is left
' as a string in DataGridView1.Tag. Per row, the device is checked, the package path is looked up,
' files are pulled into the local staging paths and moved into place, and an APKOrganize.lib
' record is written.
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class BackupForm
    Inherits Form

#Region " Backup Thread "
    ''' <summary>
    ''' Runs as the DoWork handler, so it is off the UI thread; grid text and connection state
    ''' change through Me.Invoke. It returns nothing. Callers read DataGridView1.Tag instead, which
    ''' ends as "Directory", "RootFailed", "MuchDevice", "DevoiceNotFound" or "Finish", depending on
    ''' which exit path is taken.
    ''' </summary>
    Private Sub Backup_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Backup.DoWork ''''''''''''''''''''''''''''''''''''''''''''''''''Backup
        If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory) = True Then

            ' One Process object serves every adb call in this method. Each call repeats the same
            ' steps: Close, Start, write the command plus "exit", read the output to the end, then
            ' WaitForExit.
            Dim ADBp As New Process()
            ADBp.StartInfo.CreateNoWindow = True
            ADBp.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            ' cmd.exe checks its current directory before PATH, so a bare "adb" in the written
            ' commands resolves to the adb in ADBpath.
            ADBp.StartInfo.WorkingDirectory = My.Settings.ADBpath
            ' Standard input is redirected so commands can be typed into the shell. The output
            ' streams are redirected so this code can scan the shell's replies line by line.
            ADBp.StartInfo.RedirectStandardInput = True
            ADBp.StartInfo.RedirectStandardError = True
            ADBp.StartInfo.RedirectStandardOutput = True
            ADBp.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
            ADBp.StartInfo.UseShellExecute = False

            ' Both counters start at zero on each run and go up once per row that has app or data
            ' ticked.
            TotalCount = 0
            _processedCount = 0
            ' With no serial chosen, the one listed device is addressed without -s.
            Dim adbCMD As String = If(DeviceClass.deviceSerial = "", "adb", "adb -s " & DeviceClass.deviceSerial)

            _hiddenTextBox.Text += LangV("StartVar", "Started in") & " " _
            & "[" & TimeString & "]" & vbNewLine

            Me.Invoke(_connectionUpdater, {LangV("ConnectingVar", "Connecting..."), "Connecting..."})

            ' Counts lines of "adb devices" output that end in "device". The echoed "adb devices"
            ' command itself ends in "devices" and is not counted, so with one phone attached the
            ' count is 1.
            Dim NODEVICE As Single = 0 'counter
            ' Starts as a value that fails the EndsWith("device") test below, so an empty device
            ' list leaves the connection display unchanged.
            Dim deviceLine As String = "Not Found"
            If DeviceClass.deviceSerial = "" Then
                ADBp.Close()
                ADBp.Start()
                Dim Output As StreamReader = ADBp.StandardOutput
                Dim Input As StreamWriter = ADBp.StandardInput
                ' cmd echoes each typed command after its prompt. The loop below therefore stops
                ' on the line ending in "exit", which is the echo of the second command.
                Input.WriteLine("adb devices")
                Input.WriteLine("exit")

                Dim line As String 'result 
                While Not Output.EndOfStream ' connection test"
                    line = Output.ReadLine()
                    If line.EndsWith("device") Then
                        NODEVICE = NODEVICE + 1
                        deviceLine = line
                    End If
                    If line.EndsWith("exit") Then
                        Exit While
                    End If
                End While
                ADBp.WaitForExit()

                ' With no serial chosen and two or more devices listed, no adb command could pick
                ' one. Control jumps straight to CheckDeviceCount, which skips every row and sets
                ' Tag to "MuchDevice".
                If NODEVICE > 1 Then GoTo CheckDeviceCount
            Else
                ' A chosen serial is taken as present without listing devices. The line is built
                ' so it passes the same EndsWith("device") test as a real listing line.
                deviceLine = DeviceClass.deviceSerial & " device"
            End If

            If deviceLine.EndsWith("device") Then
                ' A colon in the listed serial, as in "host:5555 device", marks a network
                ' connection; a serial without one is shown as USB.
                If InStr(deviceLine, ":", CompareMethod.Text) > 0 Then
                    Me.Invoke(_connectionUpdater, {"connected", LangV("WifiConnectedVar", "Connected via Wi-Fi")})
                Else
                    Me.Invoke(_connectionUpdater, {"connected", LangV("USBConnectedVar", "Connected via USB")})
                End If
            End If

            ' A False result ends the run before any row is touched and leaves "RootFailed" in
            ' Tag.
            If IsRootGranted() = False Then
                DataGridView1.Tag = "RootFailed"
                Exit Sub
            End If

            Dim row As Integer
            For row = 0 To DataGridView1.Rows.Count - 1
                ' Leftovers in the staging folder and temp APK from a previous row are cleared
                ' first. Errors are ignored, because usually nothing is there to delete.
                Try
                    My.Computer.FileSystem.DeleteDirectory(extractStore, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    My.Computer.FileSystem.DeleteFile(_backupTempFilePath)
                Catch ex As Exception
                End Try
                Dim dataFailure As Boolean = False
                ' The cancel flag is checked per row, so a request stops the remaining rows while
                ' the loop still runs to its end and the finish log is written.
                If _cancelRequested = False Then
                    If DataGridView1.Item(0, row).Selected = True Then
' Target of the GoTo below, used after the app and data boxes have been ticked for a row that had
' neither.
again:
                        ' Columns 3 and 4 hold the strings "True" or not. Column 3 asks for the
                        ' APK pull and column 4 for the data tar.
                        If (DataGridView1.Item(3, row).Value = "True" Or DataGridView1.Item(4, row).Value = "True") Then
                            TotalCount = TotalCount + 1
                            _processedCount = _processedCount + 1
                            ' The device list is checked again for each row, so a device that
                            ' drops out mid-run stops the loop at the "Device not found" branch
                            ' instead of failing every pull.
                            If DeviceClass.deviceSerial = "" Then
                                ADBp.Close()
                                ADBp.Start()
                                Dim Output As StreamReader = ADBp.StandardOutput
                                Dim Input As StreamWriter = ADBp.StandardInput
                                NODEVICE = 0
                                Input.WriteLine("adb devices")
                                Input.WriteLine("exit")
                                deviceLine = "Not Found"

                                Dim line As String 'result 
                                While Not Output.EndOfStream ' connection test"
                                    line = Output.ReadLine()
                                    If line.EndsWith("device") Then
                                        NODEVICE = NODEVICE + 1
                                        deviceLine = line
                                    End If
                                    If line.EndsWith("exit") Then
                                        Exit While
                                    End If
                                End While
                                ADBp.WaitForExit()
                                If NODEVICE > 1 Then GoTo CheckDeviceCount
                            Else
                                deviceLine = DeviceClass.deviceSerial & " device"
                            End If
                            If deviceLine.EndsWith("device") Then

                                Me.Invoke(_statusUpdater, {row, LangV("BackingupStatusVar", "Backing up")})
                                Me.Invoke(_dataGridUpdater, {2, row, LangV("BackingupVar", "Backing up...")})
                                _hiddenTextBox.Text += "< " & vbNewLine & "[" & TimeString & "]" & " " & LangV("BackingupStatusVar", "Backing up") & " " & DataGridView1.Item(0, row).Value & vbNewLine

                                ' The elapsed-seconds counter restarts for each row, so it
                                ' measures one package rather than the whole run.
                                _elapsedSeconds = 0

                                Dim apkDirectory As String = Nothing
                                Dim founded As Boolean = False
                                ' The package name (from the tooltip) and the serial are typed
                                ' into a cmd line, so both must match a narrow character set. For
                                ' example, "com.example.app" passes, while a name with a space or
                                ' "&" fails. A failed match leaves founded False, and the row is
                                ' reported as "Package is not installed".
                                If Regex.IsMatch(DataGridView1.Item(0, row).ToolTipText.ToString, "^[A-Za-z0-9_.]+$") And Regex.IsMatch(If(DeviceClass.deviceSerial, ""), "^[A-Za-z0-9_.:-]*$") Then
                                    ADBp.Close()
                                    ADBp.Start()
                                    Dim Output As StreamReader = ADBp.StandardOutput
                                    Dim Input As StreamWriter = ADBp.StandardInput
                                    ' pm path prints one "package:<path>" line per APK file. Only
                                    ' the first such line is used.
                                    Input.WriteLine(adbCMD & " shell pm path " & DataGridView1.Item(0, row).ToolTipText.ToString)
                                    Input.WriteLine("exit")
                                    While Not Output.EndOfStream ' Get APK Directory
                                        Dim line As String = Output.ReadLine()
                                        If line.EndsWith("exit") Then Exit While
                                        If line.StartsWith("package:") Then
                                            ' Removing the prefix turns
                                            ' "package:/data/app/x/base.apk" into the device path
                                            ' that adb pull needs.
                                            apkDirectory = line.Replace("package:", "")
                                            founded = True
                                            Exit While
                                        End If
                                    End While
                                    ADBp.WaitForExit()
                                End If
                                If founded = True Then
                                    ' Both local staging locations must be empty before pulling,
                                    ' so a file left from another package cannot be mistaken for
                                    ' this one. A delete failure ends the row through BackupEnd.
                                    If My.Computer.FileSystem.DirectoryExists(extractStore) = True Then
                                        Try
                                            My.Computer.FileSystem.DeleteDirectory(extractStore, FileIO.DeleteDirectoryOption.DeleteAllContents)
                                        Catch ex As Exception
                                            dataFailure = True
                                            _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("cantdeletetempfolderVar", "Can not delete temp folder !")
                                            GoTo BackupEnd
                                        End Try
                                    End If
                                    If My.Computer.FileSystem.FileExists(_backupTempFilePath) = True Then
                                        Try
                                            My.Computer.FileSystem.DeleteFile(_backupTempFilePath)
                                        Catch ex As Exception
                                            dataFailure = True
                                            _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("cantdeletetempapkVar", "Can not delete temp apk !")
                                            GoTo BackupEnd
                                        End Try
                                    End If
                                    If DataGridView1.Item(3, row).Value = "True" Then
                                        ADBp.Close()
                                        ADBp.Start()
                                        ' The pull's status lines are read from the error stream.
                                        ' Reading stops at the "exit" echo, at a "does not exist"
                                        ' message, or at a line containing " files pulled.".
                                        Dim Output2 As StreamReader = ADBp.StandardError
                                        Dim Input2 As StreamWriter = ADBp.StandardInput
                                        Input2.WriteLine(adbCMD & " pull " & Chr(34) & apkDirectory & Chr(34) & " " & Chr(34) & _backupTempFilePath & Chr(34))
                                        Input2.WriteLine("exit")
                                        While Not Output2.EndOfStream
                                            Dim line As String = Output2.ReadLine()
                                            If line.EndsWith("exit") Then Exit While
                                            If line.EndsWith("does not exist") Then Exit While
                                            If InStr(line, " files pulled.", CompareMethod.Text) > 0 Then Exit While
                                        End While
                                        ADBp.WaitForExit()
                                        ' Whether the temp APK exists decides success, not the
                                        ' text adb printed.
                                        If My.Computer.FileSystem.FileExists(_backupTempFilePath) Then
                                            ' The target is
                                            ' BackupDirectory\<package>\<package>.apk. For
                                            ' com.example.app that is
                                            ' ...\com.example.app\com.example.app.apk. An older
                                            ' copy is deleted first, and if it cannot be deleted
                                            ' the row fails.
                                            If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".apk") Then
                                                Try
                                                    My.Computer.FileSystem.DeleteFile(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".apk")
                                                Catch ex As Exception
                                                    dataFailure = True
                                                    _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("cantdeleteVar", "Can not delete") & " " & My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".apk ! >" & vbNewLine
                                                    GoTo BackupEnd
                                                End Try
                                            End If
                                            Try
                                                My.Computer.FileSystem.MoveFile(_backupTempFilePath, My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".apk", True)
                                                _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("AppSuccessVar", "App : Success") & " " & vbNewLine
                                            Catch ex As Exception
                                                _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("AppFailureVar", "App : failure !") & " " & vbNewLine
                                                dataFailure = True
                                                GoTo BackupEnd
                                            End Try
                                        Else
                                            ' The pull left no file, so the app was not backed up.
                                            _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("AppFailureVar", "App : failure !") & " " & vbNewLine
                                            dataFailure = True
                                            GoTo BackupEnd
                                        End If
                                    End If
                                    Dim gotShFile As String = Nothing
                                    If DataGridView1.Item(4, row).Value = "True" Then
                                        ADBp.Close()
                                        ADBp.Start()
                                        Dim Output3 As StreamReader = ADBp.StandardOutput
                                        Dim Input3 As StreamWriter = ADBp.StandardInput
                                        ' Each level gets its own mkdir, because a plain mkdir
                                        ' does not create missing parents. An error for a level
                                        ' that already exists is ignored, since the output is
                                        ' never checked.
                                        Input3.WriteLine(adbCMD & " shell mkdir /sdcard/Android/")
                                        Input3.WriteLine(adbCMD & " shell mkdir /sdcard/Android/ARA/")
                                        Input3.WriteLine(adbCMD & " shell mkdir /sdcard/Android/ARA/apkOrganize/")

                                        ' "Only shared preferences" wins over the two skip
                                        ' options. Otherwise the lib and cache checkboxes choose
                                        ' one of four tar commands, each writing <package>.tar
                                        ' into the device staging folder from
                                        ' /data/data/<package>.
                                        If OnlySharedPreferencesToolStripMenuItem.Checked = True Then
                                            Input3.WriteLine(adbCMD & " shell busybox tar -cf /sdcard/Android/ARA/apkOrganize/" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar /data/data/" & DataGridView1.Item(0, row).ToolTipText.ToString & "/shared_prefs")
                                        ElseIf SkipLibFolderToolStripMenuItem.Checked = True And SkipCacheFolderToolStripMenuItem.Checked = True Then
                                            Input3.WriteLine(adbCMD & " shell busybox tar --exclude='lib' --exclude='cache' -cf /sdcard/Android/ARA/apkOrganize/" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar /data/data/" & DataGridView1.Item(0, row).ToolTipText.ToString)
                                        ElseIf SkipLibFolderToolStripMenuItem.Checked = True And SkipCacheFolderToolStripMenuItem.Checked = False Then
                                            Input3.WriteLine(adbCMD & " shell busybox tar --exclude='lib' -cf /sdcard/Android/ARA/apkOrganize/" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar /data/data/" & DataGridView1.Item(0, row).ToolTipText.ToString)
                                        ElseIf SkipLibFolderToolStripMenuItem.Checked = False And SkipCacheFolderToolStripMenuItem.Checked = True Then
                                            Input3.WriteLine(adbCMD & " shell busybox tar --exclude='cache' -cf /sdcard/Android/ARA/apkOrganize/" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar /data/data/" & DataGridView1.Item(0, row).ToolTipText.ToString)
                                        Else
                                            Input3.WriteLine(adbCMD & " shell busybox tar -cf /sdcard/Android/ARA/apkOrganize/" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar /data/data/" & DataGridView1.Item(0, row).ToolTipText.ToString)
                                        End If
                                        Input3.WriteLine("exit")
                                        ' The shell output is drained but not checked. Whether the
                                        ' tar was made shows up only when the pull below does or
                                        ' does not bring a file.
                                        While Not Output3.EndOfStream
                                            Dim line As String = Output3.ReadLine()
                                        End While
                                        ADBp.WaitForExit()
                                        ADBp.Close()
                                        ADBp.Start()
                                        Dim Output2 As StreamReader = ADBp.StandardError
                                        Dim Input2 As StreamWriter = ADBp.StandardInput
                                        ' The local staging folder is created here because the
                                        ' earlier cleanup may have deleted it, and the pull target
                                        ' lives inside it.
                                        My.Computer.FileSystem.CreateDirectory(extractStore)
                                        Input2.WriteLine(adbCMD & " pull " & Chr(34) & "/sdcard/Android/ARA/apkOrganize/" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar" & Chr(34) & " " & Chr(34) & extractStore & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar" & Chr(34))
                                        Input2.WriteLine("exit")
                                        While Not Output2.EndOfStream
                                            Dim line As String = Output2.ReadLine()
                                            If line.EndsWith("exit") Then Exit While
                                            If line.EndsWith("does not exist") Then Exit While
                                            If InStr(line, " files pulled.", CompareMethod.Text) > 0 Then
                                                gotShFile = Mid(line, 1, InStr(line, " files pulled.", CompareMethod.Text))
                                                Exit While
                                            End If
                                        End While
                                        ADBp.WaitForExit()
                                        ' Same pattern as the APK: the pulled tar must exist
                                        ' locally, any older
                                        ' BackupDirectory\<package>\<package>.tar is deleted, and
                                        ' the new one is moved in with overwrite on.
                                        If My.Computer.FileSystem.FileExists(extractStore & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar") Then
                                            If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar") Then
                                                Try
                                                    My.Computer.FileSystem.DeleteFile(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar")
                                                Catch ex As Exception
                                                    dataFailure = True
                                                    _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("cantdeleteVar", "Can not delete") & " " & My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar" & " ! >" & vbNewLine
                                                    GoTo BackupEnd
                                                End Try
                                            End If
                                            Try
                                                My.Computer.FileSystem.MoveFile(extractStore & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar", My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & ".tar", True)
                                                _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("DataSuccessVar", "Data : Success") & " " & vbNewLine
                                            Catch ex As Exception
                                                _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("DataFailureVar", "Data : failure ! : Read help : Check your app data") & " " & vbNewLine
                                                dataFailure = True
                                                GoTo BackupEnd
                                            End Try
                                        Else
                                            ' No archive came to the PC. The staging cleanup below
                                            ' still runs.
                                            _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("DataFailureVar", "Data : failure ! : Read help : Check your app data") & " " & vbNewLine
                                            dataFailure = True
                                        End If
                                    End If
                                    ' Removes the whole device staging folder. This also runs for
                                    ' app-only rows, where the folder may never have been made,
                                    ' and the rm output is read but not checked.
                                    ADBp.Close()
                                    ADBp.Start()
                                    Dim try5 As StreamReader = ADBp.StandardOutput
                                    Dim try55 As StreamWriter = ADBp.StandardInput
                                    try55.WriteLine(adbCMD & " shell rm -r " & Chr(34) & "/sdcard/Android/ARA/apkOrganize" & Chr(34))
                                    try55.WriteLine("exit")
                                    While Not try5.EndOfStream
                                        Dim Result As String = try5.ReadLine()
                                    End While
                                    ADBp.WaitForExit()
                                    ' The APKOrganize.lib record is written only when neither part
                                    ' failed.
                                    If dataFailure = False Then
                                        Me.Invoke(_dataGridUpdater, {2, row, LangV("SuccessVar", "Success")})
                                        ' The record holds two lines: the row's display name from
                                        ' column 0, then the date and time with unpadded parts
                                        ' joined by "/", " | " and ":". False overwrites any
                                        ' earlier record.
                                        Dim swrsults As New System.IO.StreamWriter(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\APKOrganize.lib", False)
                                        swrsults.WriteLine(DataGridView1.Item(0, row).Value.ToString)
                                        swrsults.WriteLine("" & Date.Today.Year.ToString & "/" & Date.Today.Month.ToString & "/" & Today.Day.ToString & " | " & Hour(TimeOfDay) & ":" & Minute(TimeOfDay) & ":" & Second(TimeOfDay))
                                        swrsults.Close()
                                    End If
' The delete, move and app pull failures above jump here. That skips the rest of the row, including the
' device staging cleanup and the .lib write.
BackupEnd:
                                    ' Reached both by falling through and by the GoTo jumps, so
                                    ' failure status is set here in one place.
                                    If dataFailure = True Then
                                        Me.Invoke(_dataGridUpdater, {2, row, LangV("FailureVar", "Failure !")})
                                    End If
                                    ' Column 1 first gets the backup folder's creation time. If
                                    ' the record has a second line, that line replaces it below.
                                    If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString) Then
                                        Me.Invoke(_dataGridUpdater, {1, row, My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString).CreationTime.ToString})
                                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\APKOrganize.lib") Then
                                            Dim libReader As New System.IO.StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, row).ToolTipText.ToString & "\APKOrganize.lib")
                                            Dim libLine As String = Nothing
                                            ' The first line (the name) is read and dropped, so
                                            ' the second line, the timestamp, is the one shown.
                                            libLine = libReader.ReadLine()
                                            libLine = Nothing
                                            libLine = libReader.ReadLine()
                                            ' In VB a String compared with Nothing is compared as
                                            ' "", so both a missing second line and an empty one
                                            ' leave columns 1 and 6 unchanged.
                                            If libLine <> Nothing Then
                                                Me.Invoke(_dataGridUpdater, {1, row, libLine})
                                                ' The separators go and each one-digit part is
                                                ' zero-padded for column 6, as Load builds DateSort:
                                                ' a time of 9:5:7 becomes 090507.
                                                If libLine.Contains("|") Then
                                                    libLine = DateSortKey(libLine)
                                                End If
                                                Me.Invoke(_dataGridUpdater, {6, row, libLine})
                                            End If
                                            libReader.Close()
                                        End If
                                    Else
                                        ' With no backup folder for the package, both the date
                                        ' column and its sort key are cleared.
                                        Me.Invoke(_dataGridUpdater, {1, row, ""})
                                        Me.Invoke(_dataGridUpdater, {6, row, ""})
                                    End If
                                Else
                                    ' A failed Invoke for this status is ignored. The log line
                                    ' below is still written.
                                    Try
                                        Me.Invoke(_dataGridUpdater, {2, row, LangV("PackageNotInstalledVar", "Package is not installed !")})
                                    Catch ex As Exception
                                    End Try
                                    _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("PackageNotInstalledVar", "Package is not installed !") & vbNewLine
                                End If
                                'Bakup end
                            Else
                                ' A missing device marks this row as failed and ends the row loop
                                ' with Exit For, so later rows are not attempted.
                                Me.Invoke(_connectionUpdater, {"disconnect", "disconnect"})
                                Me.Invoke(_dataGridUpdater, {2, row, LangV("FailureVar", "Failure!")})
                                _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine
                                _hiddenTextBox.Text = _hiddenTextBox.Text & ">" & vbNewLine
                                DataGridView1.Tag = "DevoiceNotFound"
                                Exit For
                            End If
                        Else
                            ' A selected row with neither app nor data ticked asks the user
                            ' through _formDisplayer. The prompt is skipped once _applyToAll is
                            ' set, and doForAll.Tag from the last answer is reused.
                            If _applyToAll = False Then
                                Me.Invoke(_formDisplayer, New Object() {row})
                            End If
                            'ByType
                            If doForAll.Tag = 1 Or doForAll.Tag = 2 Then
                                Me.Invoke(_checkBoxUpdater, New Object() {3, row, "True"})
                            ElseIf doForAll.Tag = 3 Or doForAll.Tag = 4 Then
                                Me.Invoke(_checkBoxUpdater, New Object() {4, row, "True"})
                            ElseIf doForAll.Tag = 5 Or doForAll.Tag = 6 Then
                                Me.Invoke(_checkBoxUpdater, New Object() {3, row, "True"})
                                Me.Invoke(_checkBoxUpdater, New Object() {4, row, "True"})
                            End If
                            ' The GoTo only repeats when a box is now ticked. A row still without
                            ' either one ends with "APP or DATA ?" instead of looping.
                            If DataGridView1.Item(3, row).Value = "True" Or DataGridView1.Item(4, row).Value = "True" Then
                                GoTo again 'startbackup process
                            Else
                                Me.Invoke(_dataGridUpdater, {2, row, LangV("AppOrDataVar", "APP or DATA ?")})
                                _hiddenTextBox.Text += "[" & TimeString & "]" & " " & LangV("NothingSelectedVar", "Nothing selected !") & vbNewLine
                            End If
                        End If
                        ' Each selected row handled in this pass gets a closing ">" in the log.
                        ' The device-not-found branch writes its own before leaving the loop.
                        _hiddenTextBox.Text += ">" & vbNewLine
                    End If 'Selected
                End If
            Next

            _hiddenTextBox.Text += LangV("FinishVar", "Finished in") & " " & "[" & TimeString & "]" & vbCrLf & vbCrLf

            ' Reached after the last row, or after Exit For. Tag becomes "Finish" here.
            backupRestoreTimer.Enabled = False
            DataGridView1.Tag = "Finish"

' Reached by falling through and by the two jumps. After a fall-through the device count is at
' most 1, so only the jumps leave "MuchDevice".
CheckDeviceCount:
            If NODEVICE > 1 Then DataGridView1.Tag = "MuchDevice"

        Else
            ' Without an existing backup directory nothing runs, and Tag is set to "Directory".
            DataGridView1.Tag = "Directory"
        End If

    End Sub
#End Region

End Class
