' Restores chosen Android apps and their data from a local backup folder by typing adb commands
' into a hidden cmd.exe whose output is read back line by line. DoBackupWork, the DoWork handler
' of the Restore background worker, checks how many devices are attached, requires root, then
' walks the grid rows whose first cell is selected: it installs the package's .apk, and/or pushes
' and extracts its .tar and resets ownership and modes under /data/data. Each adb step restarts
' the same Process object, writes its commands followed by "exit", and reads until end of stream
' or until the echoed exit line. Results go to the log text in _hiddenTextBox, to grid cells
' through delegates called with Invoke, and to DataGridView1.Tag ("Directory", "RootFailed",
' "MuchDevice" or "Finish").
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Text.RegularExpressions

Partial Public Class BackupForm
    Inherits Form

    ''' <summary>
    ''' Runs on the worker thread, so grid cells and connection status are changed through Invoke
    ''' with the _connectionUpdater, _statusUpdater, _dataGridUpdater, _checkBoxUpdater and
    ''' _formDisplayer delegates. The outcome is left in DataGridView1.Tag rather than in e.Result.
    ''' </summary>
    Private Sub DoBackupWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Restore.DoWork
        Try
            ' Removes any packages.xml copy left at _backupTempPath so that, until the first pull
            ' of this run, the FileExists check after the pull cannot pass on an old file. The
            ' Catch swallows the error raised when there is nothing to delete.
            My.Computer.FileSystem.DeleteFile(_backupTempPath)
        Catch ex As Exception
        End Try

        ' Without the backup directory nothing is attempted and the Tag becomes "Directory".
        If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory) Then
            Dim ProcessADB As Process = New Process()
            ProcessADB.StartInfo.CreateNoWindow = True
            ' The working directory is the adb folder, so a bare "adb" typed into this cmd.exe
            ' resolves to the adb there.
            ProcessADB.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            ProcessADB.StartInfo.WorkingDirectory = My.Settings.ADBpath
            ' Redirecting the streams needs UseShellExecute False. Commands are typed on standard
            ' input, and the trailing "exit" ends cmd so that EndOfStream is eventually reached.
            ProcessADB.StartInfo.RedirectStandardInput = True
            ProcessADB.StartInfo.RedirectStandardError = True
            ProcessADB.StartInfo.RedirectStandardOutput = True
            ProcessADB.StartInfo.StandardOutputEncoding = Encoding.UTF8
            ProcessADB.StartInfo.UseShellExecute = False

            _hiddenTextBox.Text += LangV("StartVar", "Started in") & " " & "[" & TimeString & "]" & vbNewLine
            ' With no serial chosen, the one listed device is addressed without -s.
            Dim adbCMD As String = If(DeviceClass.deviceSerial = "", "adb", "adb -s " & DeviceClass.deviceSerial)
            ' Both counters are raised once per row that has app or data ticked.
            TotalCount = 0
            _processedCount = 0
            Invoke(_connectionUpdater, LangV("ConnectingVar", "Connecting..."), "Connecting...")

            ' "Not Found" stays when no line of adb devices ends in "device", and ione counts the
            ' lines that do.
            Dim strTemp As String = "Not Found"
            Dim ione As Single = 0
            If DeviceClass.deviceSerial = "" Then
                ProcessADB.Close()
                ProcessADB.Start()
                Dim Stream_work As StreamReader = ProcessADB.StandardOutput
                Dim Stream_workIN As StreamWriter = ProcessADB.StandardInput
                Stream_workIN.WriteLine("adb devices")
                Stream_workIN.WriteLine("exit")
                ' cmd echoes each typed command after its prompt. The echo of "adb devices" ends
                ' in "devices", not "device", so it is not counted, and only lines such as
                ' "serial<TAB>device" are. Offline or unauthorized devices end in other words and
                ' are skipped. The echoed "exit" line stops the loop.
                While Stream_work.EndOfStream = False
                    Dim line As String
                    line = Stream_work.ReadLine()
                    If line.EndsWith("device") Then
                        ione = ione + 1
                        strTemp = line
                    End If
                    If line.EndsWith("exit") Then
                        Exit While
                    End If
                End While
                ProcessADB.WaitForExit()
                ' Example: two lines ending in "device" give ione = 2. The jump passes over the
                ' row loop and the "Finish" tag, and the Tag becomes "MuchDevice".
                If ione > 1 Then GoTo TooManyDevices
            Else
                ' With a serial chosen, no query is made, and a line shaped like adb's output is
                ' built so that the EndsWith test below passes.
                strTemp = DeviceClass.deviceSerial & " device"
            End If

            ' When no device line was found, no connection status is sent, and the code still goes
            ' on to the root check.
            If strTemp.EndsWith("device") Then
                ' A colon shows a host:port serial, which is reported as Wi-Fi. Any other serial
                ' is reported as USB.
                If InStr(strTemp, ":", CompareMethod.Text) > 0 Then
                    Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
                End If
            End If
            ' When IsRootGranted returns False, the method returns with the Tag "RootFailed", and
            ' no finish time is logged.
            If IsRootGranted() = False Then
                DataGridView1.Tag = "RootFailed"
                Return
            End If

            Dim FailedApp As Boolean = False
            For x = 0 To DataGridView1.Rows.Count - 1
                ' FailedApp is cleared for each row and read at FailedToExit, which turns it into
                ' a "Failure" status and a closing ">" in the log.
                FailedApp = False
                ' The cancel flag is checked per row. Once it is set, the remaining rows are
                ' passed over, but the loop still ends with the "Finish" tag.
                If _cancelRequested = False Then
                    If DataGridView1(0, x).Selected = True Then
' Reached again from the jump near the end of this block, once the user's app/data choice has been
' written into columns 3 and 4.
CheckAppOrData:
                        ' Column 3 asks for the app (.apk) and column 4 for the data (.tar). Both
                        ' hold the string "True" when ticked.
                        If DataGridView1(3, x).Value = "True" Or DataGridView1(4, x).Value = "True" Then
                            ' A row that came back through CheckAppOrData failed this test the
                            ' first time, so it is still counted once.
                            TotalCount = TotalCount + 1
                            _processedCount = _processedCount + 1
                            ' The package name from the tooltip is pasted into shell commands and
                            ' file paths, so only letters, digits, dots and underscores are
                            ' allowed. For example, "com.example.app" passes, while a name with a
                            ' space or ";" fails and marks the row as failed.
                            If Regex.IsMatch(DataGridView1(0, x).ToolTipText.ToString, "^[A-Za-z0-9._]+$") = False Then
                                FailedApp = True
                                GoTo FailedToExit
                            End If
                            ' The backup for each package is expected in a folder named after it:
                            ' BackupDirectory\<package>\.
                            If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1(0, x).ToolTipText.ToString) = True Then
                                'Set Device
                                If DeviceClass.deviceSerial = "" Then
                                    ' The device count is checked again for every row. A device
                                    ' that is gone by now leaves strTemp as "Not Found" and leads
                                    ' to the branch that logs "Device not found" and leaves the
                                    ' loop.
                                    ProcessADB.Close()
                                    ProcessADB.Start()

                                    Dim Stream_work As StreamReader = ProcessADB.StandardOutput
                                    Dim Stream_workIN As StreamWriter = ProcessADB.StandardInput
                                    ione = 0
                                    Stream_workIN.WriteLine("adb devices")
                                    Stream_workIN.WriteLine("exit")
                                    strTemp = "Not Found"
                                    While Stream_work.EndOfStream = False
                                        Dim line As String = Stream_work.ReadLine()
                                        If line.EndsWith("device") Then
                                            ione = ione + 1
                                            strTemp = line
                                        End If
                                        If line.EndsWith("exit") Then
                                            Exit While
                                        End If
                                    End While
                                    ProcessADB.WaitForExit()
                                    If ione > 1 Then GoTo TooManyDevices
                                Else
                                    strTemp = DeviceClass.deviceSerial & " device"
                                End If

                                If strTemp.EndsWith("device") Then
                                    Invoke(_statusUpdater, x, LangV("RestoringStatusVar", "Restoring"))
                                    Invoke(_dataGridUpdater, 2, x, LangV("RestoringVar", "Restoring..."))
                                    ' Opens the row's "< " block in the log. A ">" closes it
                                    ' later, written by one of the device-missing, normal-end or
                                    ' FailedToExit paths.
                                    _hiddenTextBox.Text += "< " & vbNewLine & "[" + TimeString + "]" & " " & LangV("RestoringStatusVar", "Restoring") & " " & DataGridView1(0, x).Value & vbNewLine
                                    _elapsedSeconds = 0
                                    If DataGridView1(3, x).Value = "True" Then
                                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1(0, x).ToolTipText.ToString & "\" & DataGridView1(0, x).ToolTipText.ToString & ".apk") Then
                                            Try
                                                ' The .apk is copied, overwriting any earlier copy,
                                                ' to _backupTempFilePath, and the install reads it
                                                ' from there. A failed copy marks the row as failed.
                                                My.Computer.FileSystem.CopyFile(My.Settings.BackupDirectory & "\" & DataGridView1(0, x).ToolTipText.ToString & "\" & DataGridView1(0, x).ToolTipText.ToString & ".apk", _backupTempFilePath, True)
                                            Catch ex As Exception
                                                FailedApp = True
                                                _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("CanNotMoveTempFolderVar", "Can not move apk to temp folder") & vbNewLine
                                                GoTo FailedToExit
                                            End Try
                                        Else
                                            FailedApp = True
                                            GoTo FailedToExit
                                        End If

                                        ProcessADB.Close()
                                        ProcessADB.Start()
                                        Dim Stream_workappFailure As StreamReader = ProcessADB.StandardOutput
                                        Dim Stream_workINappFailure As StreamWriter = ProcessADB.StandardInput
                                        ' "install -r" replaces an existing install of the
                                        ' package, so an app that is already present can be
                                        ' restored over.
                                        Stream_workINappFailure.WriteLine(adbCMD & " install -r " & _backupTempFilePath)
                                        Stream_workINappFailure.WriteLine("exit")
                                        Dim fliestr As String = Nothing
                                        ' The loop stops at the first line starting with "Failure"
                                        ' or "Success", or at the echoed exit. fliestr stays
                                        ' Nothing when neither word appears, and that counts as a
                                        ' failed install.
                                        While Stream_workappFailure.EndOfStream = False
                                            Dim line As String = Stream_workappFailure.ReadLine()
                                            If line.EndsWith("exit") Then
                                                Exit While
                                            ElseIf line.StartsWith("Failure") Then
                                                fliestr = "Failure"
                                                Exit While
                                            ElseIf line.StartsWith("Success") Then
                                                fliestr = line
                                                Exit While
                                            End If
                                        End While
                                        ProcessADB.WaitForExit()
                                        If fliestr Is Nothing OrElse fliestr.StartsWith("Success") = False Then
                                            _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("RestoreAppFailureInstall", "App : Failure ! : Can not install apk") & vbNewLine
                                            FailedApp = True
                                            GoTo FailedToExit
                                        Else
                                            _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("RestoreAppSuccessInstall", "App : Success") & vbNewLine
                                            ' When data is also requested, the status stays at
                                            ' "Restoring..." until the data step sets its own
                                            ' result.
                                            If DataGridView1(4, x).Value <> "True" Then Invoke(_dataGridUpdater, 2, x, LangV("SuccessVar", "Success"))
                                        End If
                                    End If
                                    If DataGridView1(4, x).Value = "True" Then
                                        ' Data restore needs
                                        ' BackupDirectory\<package>\<package>.tar. If it is
                                        ' missing, the row fails.
                                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1(0, x).ToolTipText.ToString & "\" & DataGridView1(0, x).ToolTipText.ToString & ".tar") = False Then
                                            FailedApp = True
                                            GoTo FailedToExit
                                        End If

                                        Dim PackageIsInstalled As Boolean = False
                                        ProcessADB.Close()
                                        ProcessADB.Start()

                                        Dim Stream_Check As StreamReader = ProcessADB.StandardOutput
                                        Dim Stream_Checkin As StreamWriter = ProcessADB.StandardInput
                                        ' pm path prints "package:<apk path>" for an installed
                                        ' package and prints nothing for an unknown one, so a
                                        ' "package:" line alone decides PackageIsInstalled.
                                        Stream_Checkin.WriteLine(adbCMD & " shell pm path " & DataGridView1(0, x).ToolTipText.ToString)
                                        Stream_Checkin.WriteLine("exit")
                                        While Stream_Check.EndOfStream = False
                                            Dim line As String = Stream_Check.ReadLine()
                                            If line.EndsWith("exit") Then
                                                Exit While
                                            ElseIf line.StartsWith("package:") Then
                                                PackageIsInstalled = True
                                                Exit While
                                            End If
                                        End While
                                        ProcessADB.WaitForExit()

                                        If PackageIsInstalled = True Then
                                            ' "0" stays as the owner used by chown below if no
                                            ' package element in the pulled file matches this
                                            ' name.
                                            Dim UserID As String = "0"

                                            ProcessADB.Close()
                                            ProcessADB.Start()
                                            Dim Stream_work2 As StreamReader = ProcessADB.StandardOutput
                                            Dim Stream_workIN2 As StreamWriter = ProcessADB.StandardInput
                                            ' packages.xml is pulled after this row's install, so an
                                            ' app the restore has just installed is in it with its
                                            ' new uid.
                                            Stream_workIN2.WriteLine(adbCMD & " pull /data/system/packages.xml " & _backupTempPath)
                                            Stream_workIN2.WriteLine("exit")
                                            ' Reading all of the output blocks until the pull has
                                            ' finished, so the file exists before it is checked
                                            ' and loaded.
                                            Stream_work2.ReadToEnd()
                                            ProcessADB.WaitForExit()
                                            If My.Computer.FileSystem.FileExists(_backupTempPath) = False Then
                                                FailedApp = True
                                                GoTo FailedToExit
                                            End If

                                            Dim xml As New XmlDocument
                                            Try
                                                xml.Load(_backupTempPath)
                                                ' Item(1) is the document's second child node. With
                                                ' an XML declaration first, that is the root
                                                ' element, whose package elements are scanned.
                                                For Each NODE As XmlNode In xml.ChildNodes.Item(1)
                                                    If NODE.Name = "package" Then
                                                        If NODE.Attributes("name").Value = DataGridView1(0, x).ToolTipText.ToString Then
                                                            Try
                                                                ' If there is no userId attribute, Attributes
                                                                ' returns Nothing, and the NullReferenceException
                                                                ' sends the code to sharedUserId. If that is missing
                                                                ' too, the exception reaches the outer Catch and the
                                                                ' row fails.
                                                                UserID = NODE.Attributes("userId").Value
                                                            Catch ex As Exception
                                                                UserID = NODE.Attributes("sharedUserId").Value
                                                            End Try
                                                        End If
                                                    End If
                                                Next
                                            Catch ex As Exception
                                                FailedApp = True
                                                GoTo FailedToExit
                                            End Try

                                            ProcessADB.Close()
                                            ProcessADB.Start()

                                            Dim Stream_forcestop As StreamReader = ProcessADB.StandardError
                                            Dim Stream_forcestopOut As StreamReader = ProcessADB.StandardOutput
                                            Dim Stream_forcestopIN As StreamWriter = ProcessADB.StandardInput

                                            ' The package is force-stopped before its data is
                                            ' replaced. am's reply decides whether the ps/kill
                                            ' fallback below is needed.
                                            Stream_forcestopIN.WriteLine(adbCMD & " shell am force-stop " & DataGridView1(0, x).ToolTipText.ToString)
                                            Stream_forcestopIN.WriteLine("exit")
                                            ' Set True only when am answers "Error: Unknown
                                            ' command:", and in that case the kill fallback runs.
                                            Dim ForceStopSupported As Boolean = False
                                            While Stream_forcestopOut.EndOfStream = False
                                                If Stream_forcestopOut.ReadLine().StartsWith("Error: Unknown command:") = True Then
                                                    ForceStopSupported = True
                                                    Exit While
                                                End If
                                            End While
                                            ProcessADB.WaitForExit()
                                            If ForceStopSupported = True Then
                                                ProcessADB.Close()
                                                ProcessADB.Start()
                                                Dim Stream_forcestopOldAndroid As StreamReader = ProcessADB.StandardError
                                                Dim Stream_forcestopINOldAndroid As StreamWriter = ProcessADB.StandardInput
                                                ' The whole shell line is wrapped in double quotes
                                                ' so that cmd passes the pipes to the device shell
                                                ' instead of running them itself. Example: a ps row
                                                ' whose second column is 1234 gives "kill 1234".
                                                Stream_forcestopINOldAndroid.WriteLine(adbCMD & " shell " & """" & "kill $(ps | grep " & DataGridView1(0, x).ToolTipText.ToString & " | awk '{ print $2 }')" & """")
                                                Stream_forcestopINOldAndroid.WriteLine("exit")
                                                While Stream_forcestopOldAndroid.EndOfStream = False
                                                    Stream_forcestopOldAndroid.ReadLine()
                                                End While
                                                ProcessADB.WaitForExit()
                                            End If

                                            'Make Directory
                                            ProcessADB.Close()
                                            ProcessADB.Start()

                                            Dim Stream_MKDIR As StreamReader = ProcessADB.StandardError
                                            Dim Stream_MKDIRin As StreamWriter = ProcessADB.StandardInput
                                            ' Each level is created in turn. A "File exists" error
                                            ' for a level already present only goes to standard
                                            ' error, which is drained and ignored.
                                            Stream_MKDIRin.WriteLine(adbCMD & " shell mkdir /sdcard/Android/")
                                            Stream_MKDIRin.WriteLine(adbCMD & " shell mkdir /sdcard/Android/ARA/")
                                            Stream_MKDIRin.WriteLine(adbCMD & " shell mkdir /sdcard/Android/ARA/apkOrganize/")
                                            ' Both paths are quoted so that a BackupDirectory with
                                            ' spaces stays one argument. The archive lands at
                                            ' /sdcard/Android/ARA/apkOrganize/<package>.tar.
                                            Stream_MKDIRin.WriteLine(adbCMD & " push " & """" & My.Settings.BackupDirectory & "" & "\" & DataGridView1(0, x).ToolTipText.ToString & "\" & DataGridView1(0, x).ToolTipText.ToString & ".tar" & """" & " " & """" & "/sdcard/Android/ARA/apkOrganize/" & DataGridView1(0, x).ToolTipText.ToString & ".tar" & """")
                                            Stream_MKDIRin.WriteLine("exit")
                                            ' Becomes True only when the untar step below echoes
                                            ' an exit status of "0". Steps up to that point never
                                            ' set it.
                                            Dim SuccessReturnedValue As Boolean = False
                                            While Stream_MKDIR.EndOfStream = False
                                                Stream_MKDIR.ReadLine()
                                            End While
                                            ProcessADB.WaitForExit()

                                            'Untar
                                            ProcessADB.Close()
                                            ProcessADB.Start()

                                            Dim Stream_untar As StreamReader = ProcessADB.StandardOutput
                                            Dim Stream_untarIN As StreamWriter = ProcessADB.StandardInput
                                            ' The device shell runs tar, then echoes its exit
                                            ' status on a line of its own. Example: a clean
                                            ' extract prints "0" and sets SuccessReturnedValue,
                                            ' while a status such as "1" leaves it False.
                                            Stream_untarIN.WriteLine(adbCMD & " shell busybox tar -x -f /sdcard/Android/ARA/apkOrganize/" & DataGridView1(0, x).ToolTipText.ToString & ".tar ; exticode=$? ; echo $exticode")
                                            Stream_untarIN.WriteLine("exit")
                                            While Stream_untar.EndOfStream = False
                                                Dim line As String = Stream_untar.ReadLine
                                                If line = "0" Then
                                                    SuccessReturnedValue = True
                                                End If
                                            End While
                                            ProcessADB.WaitForExit()

                                            'Delete TarFile
                                            ProcessADB.Close()
                                            ProcessADB.Start()

                                            Dim Stream_deletetarfile As StreamReader = ProcessADB.StandardOutput
                                            Dim Stream_deletetarfileIN As StreamWriter = ProcessADB.StandardInput
                                            ' The whole staging folder is removed before the
                                            ' result is checked, so the pushed archive does not
                                            ' stay on the sdcard even when extraction failed.
                                            Stream_deletetarfileIN.WriteLine(adbCMD & " shell rm -r " & """" & "/sdcard/Android/ARA/apkOrganize" & """")
                                            Stream_deletetarfileIN.WriteLine("exit")
                                            While Stream_deletetarfile.EndOfStream = False
                                                Stream_deletetarfile.ReadLine()
                                            End While
                                            ProcessADB.WaitForExit()

                                            ' A failed extract logs "Data : Failure" and jumps to
                                            ' FailedToExit, so permissions are not touched.
                                            If SuccessReturnedValue = False Then
                                                _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("RestoreDataFilure", "Data : Failure !") & vbNewLine
                                                Invoke(_dataGridUpdater, 2, x, LangV("FailureVar", "Failure!"))
                                                FailedApp = True
                                                GoTo FailedToExit
                                            End If

                                            Invoke(_dataGridUpdater, 2, x, LangV("FixPermissions", "FixingPermissions"))
                                            ProcessADB.Close()
                                            ProcessADB.Start()
                                            Dim Stream_Voicermission As StreamReader = ProcessADB.StandardOutput
                                            Dim Stream_VoicermissionIN As StreamWriter = ProcessADB.StandardInput
                                            ' Owner and group are both set to the uid from
                                            ' packages.xml. For example, userId "10123" gives
                                            ' "chown 10123:10123". The $(find ...) is passed
                                            ' unexpanded by cmd and expanded by the device shell.
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chown " & UserID & ":" & UserID & " $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/ -type d)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chown " & UserID & ":" & UserID & " $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/ -type f)")
                                            ' Order matters here. The broad pass gives every
                                            ' directory 771 and every file 660. The lib,
                                            ' shared_prefs, databases and cache passes then
                                            ' override their own trees, for example cache files
                                            ' become 600. The final chmod sets the package folder
                                            ' itself to 751, replacing the 771 it received because
                                            ' find lists the start directory too.
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 771 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/ -type d)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 660 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/ -type f)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 755 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/lib/ -type d)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 755 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/lib/ -type f)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 771 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/shared_prefs/ -type d)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 660 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/shared_prefs/ -type f)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 771 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/databases/ -type d)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 660 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/databases/ -type f)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 771 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/cache/ -type d)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 600 $(find /data/data/" & DataGridView1(0, x).ToolTipText.ToString & "/cache/ -type f)")
                                            Stream_VoicermissionIN.WriteLine(adbCMD & " shell chmod 751 /data/data/" & DataGridView1(0, x).ToolTipText.ToString)
                                            Stream_VoicermissionIN.WriteLine("exit")
                                            ' Reading all of the output blocks until every queued
                                            ' chown and chmod has run and cmd has exited.
                                            Stream_Voicermission.ReadToEnd()
                                            ProcessADB.WaitForExit()
                                            ' Always True at this point, because a False value
                                            ' already jumped to FailedToExit.
                                            If SuccessReturnedValue = True Then
                                                Invoke(_dataGridUpdater, 2, x, LangV("SuccessVar", "Success"))
                                                _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("RestoreDataSuccess", "Data : Success") & " " & vbNewLine
                                            End If
                                        Else
                                            ' Data was requested but the package is not on the
                                            ' device. This is logged, but FailedApp stays False,
                                            ' so the row is not marked "Failure".
                                            Invoke(_dataGridUpdater, 2, x, LangV("PackageNotInstalledVar", "Package is not installed !"))
                                            _hiddenTextBox.Text += "[[" + TimeString + "]" + "]" & " " & LangV("RestoreAppFailure", "App : Failure !") & " : " & LangV("PackageNotInstalledVar", "Package is not installed !") & vbNewLine
                                        End If
                                    End If
                                Else
                                    ' No device was found for this row. The connection is shown as
                                    ' lost, the row fails, and Exit For continues at the finish
                                    ' steps after the loop.
                                    Invoke(_connectionUpdater, "disconnect", "disconnect")
                                    Invoke(_dataGridUpdater, 2, x, LangV("FailureVar", "Failure!"))
                                    _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine
                                    _hiddenTextBox.Text &= ">" & vbNewLine
                                    DataGridView1.Tag = "DeviceNotFound"
                                    Exit For
                                End If
                            Else
                                ' A missing backup folder is logged for the row but does not set
                                ' FailedApp.
                                Invoke(_dataGridUpdater, 2, x, LangV("BackupNotFound", "Backup not found !"))
                                _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("BackupNotFound", "Backup not found !") & vbNewLine
                            End If
                        Else
                            ' Neither app nor data is ticked. Unless _applyToAll is set, the user
                            ' is asked through _formDisplayer, and the answer in doForAll.Tag is
                            ' then applied: 1 or 2 ticks app, 3 or 4 ticks data, 5 or 6 ticks
                            ' both.
                            If _applyToAll = False Then
                                Invoke(_formDisplayer, x)
                            End If
                            If doForAll.Tag = 1 Or doForAll.Tag = 2 Then
                                Invoke(_checkBoxUpdater, 3, x, "True")
                            ElseIf doForAll.Tag = 3 Or doForAll.Tag = 4 Then
                                Invoke(_checkBoxUpdater, 4, x, "True")
                            ElseIf doForAll.Tag = 5 Or doForAll.Tag = 6 Then
                                Invoke(_checkBoxUpdater, 3, x, "True")
                                Invoke(_checkBoxUpdater, 4, x, "True")
                            End If
                            ' If the answer ticked a box, the row is processed again from
                            ' CheckAppOrData. Otherwise it is reported as "APP or DATA ?".
                            If DataGridView1(3, x).Value = "True" Or DataGridView1(4, x).Value = "True" Then
                                GoTo CheckAppOrData
                            Else
                                Invoke(_dataGridUpdater, 2, x, LangV("AppOrDataVar", "APP or DATA ?"))
                                _hiddenTextBox.Text += "[" + TimeString + "]" & " " & LangV("NothingSelectedVar", "Nothing selected !") & vbNewLine
                            End If
                        End If
                        ' Closes the log block for rows that ended without a jump to FailedToExit.
                        _hiddenTextBox.Text &= ">" & vbNewLine
                    End If
                End If
' Every row reaches this label, either by falling through or by a failure jump. Only rows with
' FailedApp set get the "Failure" status and a closing ">".
FailedToExit:
                If FailedApp = True Then
                    Invoke(_dataGridUpdater, 2, x, LangV("FailureVar", "Failure !"))
                    _hiddenTextBox.Text &= ">" & vbNewLine
                End If
            Next
            _hiddenTextBox.Text += LangV("FinishVar", "Finished in") & " " & "[" & TimeString & "]" & vbNewLine & vbNewLine
            ' Stops the timer and sets the "Finish" tag once the loop ends, whether it ran to the
            ' end, was cancelled, or was left by Exit For.
            backupRestoreTimer.Enabled = False
            DataGridView1.Tag = "Finish"
TooManyDevices:
            ' ione is above 1 only when a device check jumped here. After a normal end it is at
            ' most 1, so "Finish" stays.
            If ione > 1 Then
                DataGridView1.Tag = "MuchDevice"
            End If
        Else
            DataGridView1.Tag = "Directory"
        End If

    End Sub

End Class
