' The grid lists the packages installed on a connected Android device, along with the state of
' their local backups, and these handlers keep its checkbox columns, selection, sorting and
' buttons in step. RunDeviceSync fills the grid: it pushes an embedded helper APK with adb, starts
' it, polls for a Finish.txt marker the helper writes to shared storage, pulls the package list it
' produced, then uninstalls it. Each adb command runs in a fresh cmd.exe session started from the
' configured adb folder; the session is fed the command and "exit", drained, and waited on. Rows
' are then relabeled from an optional manual list and matched against folders under the backup
' directory. Those folders decide the date column and the APK and data checkboxes that the click
' handlers toggle.
Imports System.IO

Partial Public Class BackupForm
    Inherits Form

    ''' <summary>
    ''' Header clicks (RowIndex -1) act on a whole column, and data-cell clicks on columns 3 and 4
    ''' act on every selected row, so the clicked row flips only if it is part of the selection.
    ''' Checkbox values are kept as the strings "True" and "False"; a cell holding Nothing compares
    ''' unequal to "True" and so becomes "True".
    ''' </summary>
    Private Sub OnGridCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex = -1 And e.ColumnIndex = 3 Then 'Select/Deselect All APK's
            For k As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Each header flag records what the last header click on its column did: while it
                ' is False every row gets "True", and flipping it afterwards makes the next click
                ' clear them all. Columns 3 and 4 each have their own flag.
                If _adbSelectAllToggle = False Then
                    DataGridView1.Item(3, k).Value = "True"
                Else
                    DataGridView1.Item(3, k).Value = "False"
                End If
            Next k
            _adbSelectAllToggle = Not _adbSelectAllToggle

        ElseIf e.RowIndex = -1 And e.ColumnIndex = 4 Then 'Select/Deselect All Backup Data
            For k As Integer = 0 To DataGridView1.Rows.Count - 1
                If _apkSelectAllToggle = False Then
                    DataGridView1.Item(4, k).Value = "True"
                Else
                    DataGridView1.Item(4, k).Value = "False"
                End If
            Next k
            _apkSelectAllToggle = Not _apkSelectAllToggle

        ElseIf e.RowIndex = -1 And e.ColumnIndex = 1 Then
            ' The column 1 header alternates the value passed to ByDateSort: a click while
            ' _dateSortAscending is False passes False, and the next click passes True.
            If _dateSortAscending = False Then
                DataGridView1.Sort(ByDateSort(False))
            Else
                DataGridView1.Sort(ByDateSort(True))
            End If
            _dateSortAscending = Not _dateSortAscending
        End If

        ' This check only matches data rows, so a header click handled above never also toggles
        ' cells.
        If e.RowIndex >= 0 And e.ColumnIndex = 3 Then 'Check APK
            For k As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                If DataGridView1.SelectedRows(k).Cells(3).Value = "True" Then
                    DataGridView1.SelectedRows(k).Cells(3).Value = "False"
                Else
                    DataGridView1.SelectedRows(k).Cells(3).Value = "True"
                End If
            Next k
        ElseIf e.RowIndex >= 0 And e.ColumnIndex = 4 Then 'Check Backup Data
            For k As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                If DataGridView1.SelectedRows(k).Cells(4).Value = "True" Then
                    DataGridView1.SelectedRows(k).Cells(4).Value = "False"
                Else
                    DataGridView1.SelectedRows(k).Cells(4).Value = "True"
                End If
            Next k
        End If

    End Sub
    ''' <summary>
    ''' Both actions need at least one row and one selected row; otherwise mouse-down does nothing
    ''' here. The middle button toggles only the pressed row's selection, which lets rows join or
    ''' leave a multi-row selection; the header row (-1) is skipped.
    ''' </summary>
    Private Sub OnGridCellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If DataGridView1.Rows.Count > 0 And DataGridView1.SelectedRows.Count > 0 Then
            ' The menu copies the form's RightToLeft on every press, so it follows layout changes
            ' made after startup.
            ContextMenuStrip1.RightToLeft = Me.RightToLeft
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip1.Show(MousePosition)
            End If
            If e.Button = MouseButtons.Middle Then
                If e.RowIndex >= 0 Then
                    DataGridView1.Rows(e.RowIndex).Selected = Not DataGridView1.Rows(e.RowIndex).Selected
                End If
            End If
        End If
    End Sub
    Private Sub HandleEmptyMouseEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
    End Sub

    ''' <summary>
    ''' The buttons are enabled exactly when the grid has rows. The arguments are never read, which
    ''' is why OnRowsRemoved can call this with Nothing. _buttonEnabler is run through Invoke only
    ''' while the form is visible, and it receives the same row-count test.
    ''' </summary>
    Private Sub UpdateButtonsEnabled(ByVal e As System.Object, ByVal o As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        backupBTN.Enabled = DataGridView1.Rows.Count > 0
        restoreBTN.Enabled = backupBTN.Enabled
        If Me.Visible Then
            If DataGridView1.Rows.Count > 0 Then
                Me.Invoke(_buttonEnabler, True)

            Else

                Me.Invoke(_buttonEnabler, False)
            End If
        End If
    End Sub

    Private Sub OnRowsRemoved(ByVal e As System.Object, ByVal o As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        UpdateButtonsEnabled(Nothing, Nothing)
    End Sub

    Private Sub HandleEmptyEvent(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' The whole sync runs on the UI thread and blocks it for up to about forty seconds of polling,
    ''' plus the adb calls. Everything from exit1 on (temp cleanup and the backup scan) runs on
    ''' every path where AutoConnect is not busy. That includes the device-not-found branch, where
    ''' it refreshes the rows already in the grid.
    ''' </summary>
    Private Sub RunDeviceSync(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromDeviceLabelToolStripMenuItem.Click
        PackagesToolStripMenuItem.DropDown.Close()
        If AutoConnect.IsBusy = False Then
            Dim errflag As Boolean = False
            If EnsureDeviceConnected(True) = True Then
                Label1.Text = LangV("WaitStatus", "Please wait...")
                ' The sync runs on this thread, so the label is painted now, before the wait.
                Label1.Refresh()
                Try
                    ' The temp folder sits on the system drive: Mid keeps the first two characters
                    ' of Windir, so "C:\Windows" gives "C:\ProgramData\...". Files left from an
                    ' earlier run are removed first so that a stale Finish.txt cannot end the poll
                    ' below early.
                    File.Delete(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk")
                    File.Delete(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt")
                    File.Delete(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt")
                Catch em As Exception
                End Try
                Dim p As New Process()
                p.StartInfo.CreateNoWindow = True
                ' Commands are typed into cmd.exe rather than launched directly, with the working
                ' directory set to the adb folder so the bare "adb" command is found there.
                p.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
                p.StartInfo.WorkingDirectory = My.MySettings.Default.ADBpath
                p.StartInfo.RedirectStandardInput = True
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
                p.StartInfo.UseShellExecute = False
                Dim sr As StreamReader
                Dim sw As StreamWriter
                Dim reply As Object
                ' Every step reuses this Process object: Close releases the previous session and
                ' Start launches a new cmd.exe from the same StartInfo, after which both streams
                ' must be fetched again.
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                DataGridView1.Rows.Clear()
                ' An adb serial containing ":" is the host:port form used for network connections,
                ' so it is reported as Wi-Fi; any other serial is reported as USB.
                If InStr(DeviceClass.deviceSerial, ":", CompareMethod.Text) > 0 Then
                    Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
                End If
                Try
                    ' If writing the helper APK fails, nothing has touched the device yet, so the
                    ' run jumps straight to cleanup.
                    My.Computer.FileSystem.WriteAllBytes(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk", ApkOrganize.AppResources.ApkOrganizeBytes(), False)
                Catch
                    errflag = True
                    sw.Close()
                    GoTo exit1
                End Try
                ' Closing stdin ends the idle cmd session opened earlier before the next one
                ' starts.
                sw.Close()
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                ' Removing the helper's output folder on the device first means that any
                ' Finish.txt found later was written by this run.
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " shell rm -r ""/sdcard/Android/ARA/apkOrganize""")
                sw.WriteLine("exit")
                ' Output is read to end of stream before WaitForExit so the child cannot block on
                ' a full pipe; the same drain-then-wait order repeats for the later commands.
                While sr.EndOfStream = False
                    sr.ReadLine()
                End While
                p.WaitForExit()
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                ' "-r" reinstalls over an existing copy. Only a line starting with "Success"
                ' counts; on any other outcome reply stays Nothing and the run fails before
                ' launching anything.
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " install -r " + Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk")
                sw.WriteLine("exit")
                reply = Nothing
                While sr.EndOfStream = False
                    Dim line As String
                    line = sr.ReadLine()
                    If line.StartsWith("Success") = True Then reply = line : Exit While
                End While

                p.WaitForExit()
                If reply = Nothing Then
                    errflag = True
                    GoTo exit1
                End If
                Dim ver As String = ""
                ' The version menu item adds an intent action to the launch; either way, "-n"
                ' names the activity explicitly.
                If VersionToolStripMenuItem.Checked = True Then
                    ver = " -a com.ixleria.apkorganize.VERSION"
                End If
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " shell am start" + ver + " -n ""com.ixleria.apkorganize/com.ixleria.apkorganize.MainActivity""")
                sw.WriteLine("exit")
                While sr.EndOfStream = False
                    Dim line As String
                    line = sr.ReadLine()
                    line = line + line
                End While
                p.WaitForExit()
                Dim count1 As Integer = 0
                ' Each attempt sleeps one second, then tries to pull Finish.txt while reading
                ' adb's standard error. A " does not exist" line costs one attempt and skips
                ' straight to the next. Otherwise the attempt ends with a local existence check
                ' that either jumps to pulled1 or costs one attempt. After 40 failed attempts the
                ' loop ends and control falls through into fail1, so a timeout is handled like a
                ' copy failure.
                Do While count1 < 40
                    System.Threading.Thread.Sleep(1000)
                    p.Close()
                    p.Start()
                    sr = p.StandardError
                    sw = p.StandardInput
                    sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " pull ""/sdcard/Android/ARA/apkOrganize/Finish.txt"" """ + Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt""")
                    sw.WriteLine("exit")
                    While sr.EndOfStream = False
                        Dim line As String
                        line = sr.ReadLine()
                        If line.EndsWith("exit") = True Then
                            Exit While
                        ElseIf line.EndsWith(" does not exist") = True Then
                            count1 = count1 + 1
                            Continue Do
                        ElseIf InStr(line, " files pulled.", CompareMethod.Text) > 0 Then
                            Exit While

                        ElseIf line.StartsWith("failed to copy") = True Then
                            ' A "failed to copy" line abandons polling at once.
                            GoTo fail1
                        End If
                    End While

                    p.WaitForExit()
                    If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt") = True Then
                        GoTo pulled1
                    Else
                        count1 = count1 + 1
                    End If

                Loop
' On failure the helper is uninstalled here, because the uninstall that follows pulled1 is
' skipped.
fail1:
                errflag = True
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " uninstall ""com.ixleria.apkorganize""")
                sw.WriteLine("exit")
                While sr.EndOfStream = False
                    sr.ReadLine()
                End While
                p.WaitForExit()
                GoTo exit1
pulled1:
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " pull ""/sdcard/Android/ARA/apkOrganize/APKOrganize.txt"" """ + Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt""")
                sw.WriteLine("exit")
                While sr.EndOfStream = False
                    sr.ReadLine()
                End While
                p.WaitForExit()
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                ' The device folder is cleared again once the list has been pulled.
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " shell rm -r ""/sdcard/Android/ARA/apkOrganize""")
                sw.WriteLine("exit")
                While sr.EndOfStream = False
                    sr.ReadLine()
                End While
                p.WaitForExit()
                If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt") Then
                    Dim readstream As New StreamReader(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt", encoding:=System.Text.Encoding.UTF8)
                    Dim Fields As String()
                    ' Each line is read as at least three comma-separated fields. Field 0 goes to
                    ' column 5, and field 1, the package name, goes to column 0's tooltip, which
                    ' later code uses as the key for the manual list and the backup folders. Field
                    ' 2 becomes column 0's displayed text, and the helper's own package is left
                    ' out.
                    Do While readstream.EndOfStream = False
                        Fields = readstream.ReadLine().Split(",")
                        If Fields(1) <> "com.ixleria.apkorganize" Then
                            DataGridView1.Rows.Add()
                            DataGridView1.Item(5, DataGridView1.Rows.Count - 1).Value = Fields(0)
                            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = Fields(1)
                            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Fields(2)
                        End If
                    Loop
                    readstream.Close()
                    DataGridView1.Sort(DataGridView1.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
                End If
                p.Close()
                p.Start()
                sr = p.StandardOutput
                sw = p.StandardInput
                ' The helper is removed on the success path too, after its output has been read.
                sw.WriteLine("adb -s " + DeviceClass.deviceSerial + " uninstall ""com.ixleria.apkorganize""")
                sw.WriteLine("exit")
                While sr.EndOfStream = False
                    sr.ReadLine()
                End While
                p.WaitForExit()
                ' Manual list lines have the form "package,label", split at the first comma: a
                ' line "com.example.app,My App" shows "My App" for the row whose tooltip is
                ' "com.example.app". Lines without a comma are ignored, and the first matching
                ' line wins.
                If My.MySettings.Default.AutoManualB And My.Computer.FileSystem.FileExists(My.MySettings.Default.ManualList) Then
                    Dim manualLines As New List(Of String)
                    Dim manualStream As New StreamReader(My.MySettings.Default.ManualList)
                    While manualStream.EndOfStream = False
                        manualLines.Add(manualStream.ReadLine())
                    End While
                    manualStream.Close()
                    For k As Integer = 0 To DataGridView1.Rows.Count - 1
                        For m As Integer = 0 To manualLines.Count - 1
                            If InStr(manualLines(m), ",") > 0 AndAlso DataGridView1.Item(0, k).ToolTipText = Mid(manualLines(m), 1, InStr(manualLines(m), ",") - 1) Then
                                DataGridView1.Item(0, k).Value = Mid(manualLines(m), InStr(manualLines(m), ",") + 1)
                                Exit For
                            End If
                        Next m
                    Next k
                End If
                ' The grid is sorted again because relabeling may change the order.
                DataGridView1.Sort(DataGridView1.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
            Else
                ShowMessage(Text, LangV("DeviceNotFoundVar", "Device not found !") & vbCrLf & _
                              LangV("ConnectPhoneVar", "Please connect your device"))
            End If
exit1:

            ' On failure the user is told and the grid is left empty.
            If errflag = True Then
                ShowMessage(Text, LangV("FailureVar", "Failed !"))
                DataGridView1.Rows.Clear()
            End If
            ' The deletes are wrapped in Try so that a failing delete never stops the backup scan
            ' below.
            Try
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk")
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt")
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt")

            Catch

            End Try
            For k As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Each row's backup folder is BackupDirectory\<package>, and its creation time is
                ' the default date. The second line of APKOrganize.lib, when present and
                ' non-empty, replaces that date and also fills the DateSort column. Rows with no
                ' folder get an empty date, and their checkbox columns are left as they were.
                If My.Computer.FileSystem.DirectoryExists(My.MySettings.Default.BackupDirectory & "\" & DataGridView1.Rows(k).Cells(0).ToolTipText) = True Then
                    DataGridView1.Rows(k).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo(My.MySettings.Default.BackupDirectory & "\" & DataGridView1.Rows(k).Cells(0).ToolTipText).CreationTime.ToString
                    If My.Computer.FileSystem.FileExists(My.MySettings.Default.BackupDirectory & "\" & DataGridView1.Item(0, k).ToolTipText.ToString & "\APKOrganize.lib") Then
                        Dim backstream As New StreamReader(My.MySettings.Default.BackupDirectory & "\" & DataGridView1.Item(0, k).ToolTipText.ToString & "\APKOrganize.lib")
                        Dim bts As String = Nothing
                        ' The first line is read only to skip it.
                        bts = backstream.ReadLine()
                        bts = Nothing
                        bts = backstream.ReadLine()
                        ' ReadLine returns Nothing at end of file, and VB treats Nothing and "" as
                        ' equal here, so a one-line file or an empty second line keeps the folder
                        ' date.
                        If bts <> Nothing Then
                            DataGridView1.Rows(k).Cells(1).Value = bts
                            ' The sort key strips separators only from values containing "|" and
                            ' zero-pads one-digit parts: "2025/2/3 | 9:05" becomes "202502030905".
                            ' Other values are stored unchanged, and DateSort compares them as text.
                            If bts.Contains("|") = True Then
                                bts = DateSortKey(bts)
                            End If
                            DataGridView1.Rows(k).Cells("DateSort").Value = bts
                        End If
                        backstream.Close()
                    End If
                    ' Column 4 shows whether <package>.tar exists in the folder and column 3
                    ' whether <package>.apk does, matching the data and APK columns that the click
                    ' handler toggles.
                    If My.Computer.FileSystem.FileExists(My.MySettings.Default.BackupDirectory & "\" & DataGridView1.Item(0, k).ToolTipText.ToString & "\" & DataGridView1.Item(0, k).ToolTipText.ToString & ".tar") Then
                        DataGridView1.Item(4, k).Value = "True"
                    Else
                        DataGridView1.Item(4, k).Value = "False"
                    End If
                    If My.Computer.FileSystem.FileExists(My.MySettings.Default.BackupDirectory & "\" & DataGridView1.Item(0, k).ToolTipText.ToString & "\" & DataGridView1.Item(0, k).ToolTipText.ToString & ".apk") Then
                        DataGridView1.Item(3, k).Value = "True"
                    Else
                        DataGridView1.Item(3, k).Value = "False"
                    End If
                Else
                    DataGridView1.Rows(k).Cells(1).Value = Nothing
                End If

            Next k
        Else
            ' While auto-connect is busy the sync is refused, not queued.
            ShowMessage(Text, LangV("WaitConnect", "Please wait"))
        End If
        ' The label is cleared on every path, including the busy and failed ones.
        Label1.Text = Nothing
    End Sub


End Class
