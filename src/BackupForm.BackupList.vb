' Manages the list of backup folders on the backup form and the work built on it. It reads each
' folder's marker file into grid rows with a sortable date key, deletes selected folders, and
' starts export, backup and restore runs on background workers. The grid is the shared state:
' column 0 shows a display name and keeps the real folder name in its tooltip, and deletion and
' the temp file written before a run both rely on that tooltip. Each run first checks that neither
' connection worker is busy and that a device is connected, then disables the other controls.
' Connection checks drive cmd.exe with adb commands on a worker thread and report back through
' invoked delegates.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class BackupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, deletes the folder of every selected row, then rebuilds the list. The
    ''' folder name comes from cell 0's tooltip, because RefreshBackupList may replace the cell's
    ''' value with a name read from the marker file.
    ''' </summary>
    Private Sub DeleteSelectedBackups(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        ' Closed before reuse because ShowDialog cannot show a form that is already visible.
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "1,Backup"
        MessageForm.Text = Me.Text
        MessageForm.MessageBody.Text = LangV("AreYouSureVar", "Are you sure ?") & vbCrLf &
           LangV("DeletebackupsVar", "Deleting") & " " & Me.DataGridView1.SelectedRows.Count.ToString & " " & LangV("FoldersVar", "Backup(s)")
        MessageForm.ShowDialog(Me)
        ' The answer is read from the grid's Tag; anything but "Yes", including Nothing, cancels
        ' without deleting.
        If DataGridView1.Tag = "Yes" Then
            For row As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.SelectedRows(row).Cells(0).ToolTipText.ToString) Then
                    Try
                        ' Each delete is caught on its own, so a folder that fails stays in place
                        ' and the loop moves on to the next row.
                        My.Computer.FileSystem.DeleteDirectory(My.Settings.BackupDirectory & "\" & DataGridView1.SelectedRows(row).Cells(0).ToolTipText.ToString, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Catch ex As Exception

                    End Try

                End If
            Next
            ShowMessage(Me.Text, LangV("FinishMSG", "Finish"))
            Me.DataGridView1.Rows.Clear()
            ' The list is rebuilt from disk, so folders that failed to delete show up again.
            RefreshBackupList(Nothing, Nothing)
        End If
        ' Cleared on every path so a "Yes" from this dialog cannot confirm a later one.
        DataGridView1.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the backup directory's subfolders, listing only those that hold the
    ''' marker file. Each row gets the folder name as value and tooltip, its creation time, .tar and
    ''' .apk flags, and, from the marker file, a display name, a date text and the DateSort key.
    ''' </summary>
    Private Sub RefreshBackupList(sender As Object, e As EventArgs) Handles FromDirectoryToolStripMenuItem.Click
        DataGridView1.Rows.Clear()
        ' With no backup directory the grid stays empty and no sort runs.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory) Then
            For Each folder As System.IO.DirectoryInfo In My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory).GetDirectories
                If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & folder.Name & "\APKOrganize.lib") = True Then
                    DataGridView1.Rows.Add()
                    Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).Value = folder.Name
                    Me.DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText = folder.Name
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = folder.CreationTime.ToString
                    ' Columns 4 and 3 get the text "True" or "False" for whether
                    ' <folder>\<folder>.tar and <folder>\<folder>.apk exist; folder "X" is checked
                    ' for X\X.tar.
                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\" & DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText.ToString & ".tar") Then
                        Me.DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = "True"
                    Else
                        Me.DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = "False"
                    End If
                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\" & DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText.ToString & ".apk") Then
                        Me.DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = "True"
                    Else
                        Me.DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = "False"
                    End If
                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\APKOrganize.lib") Then
                        ' The first line replaces the display name in column 0 and the second
                        ' replaces the creation time in column 1; the tooltip keeps the folder
                        ' name.
                        Dim File As New System.IO.StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, Me.DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\APKOrganize.lib")
                        Dim str As String = Nothing
                        str = File.ReadLine()
                        ' VB compares Nothing as the empty string, so an empty line or end of file
                        ' leaves the cell as it was.
                        If str <> Nothing Then
                            Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Cells(0).Value = str
                        End If
                        str = Nothing
                        str = File.ReadLine()
                        If str <> Nothing Then
                            Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Cells(1).Value = str
                            ' Only a date line with "|" is rebuilt into a key; otherwise the line
                            ' itself becomes the DateSort value.
                            If str.Contains("|") Then
                                str = str.Replace(" ", "")
                                Dim strN() As String = str.Split("|")
                                str = ""
                                ' One-character parts get a leading zero so keys line up by
                                ' position: "2025/2/3 | 9:5:1" gives "20250203" then "090501".
                                ' Only the first two "|" parts are used.
                                Dim sdata() As String = strN(0).Split("/")
                                For W As Integer = 0 To sdata.Length - 1
                                    If sdata(W).Length = 1 Then
                                        str = str & "0" & sdata(W)
                                    Else
                                        str = str & sdata(W)
                                    End If
                                Next
                                Dim mdata() As String = strN(1).Split(":")
                                For W As Integer = 0 To mdata.Length - 1
                                    If mdata(W).Length = 1 Then
                                        str = str & "0" & mdata(W)
                                    Else
                                        str = str & mdata(W)
                                    End If
                                Next
                            End If
                            ' A marker file with no second line leaves the row without a DateSort
                            ' value.
                            Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Cells("DateSort").Value = str
                        End If
                        File.Close()
                    End If
                End If
            Next
            ' Newest first by DateSort, as Load lists them (column 1's date text does not sort).
            Me.DataGridView1.Sort(ByDateSort(True))
        End If
    End Sub

    ''' <summary>
    ''' The DateSort key of a backup's date line: separators dropped and each one-digit part
    ''' zero-padded, so "2025/2/3 | 9:5:1" gives "20250203090501".
    ''' </summary>
    Private Shared Function DateSortKey(dateLine As String) As String
        ' For a line with one "|" this matches the loops in RefreshBackupList; an empty part
        ' between two separators adds nothing.
        Return String.Join("", dateLine.Replace(" ", "").Split("/"c, "|"c, ":"c).Select(Function(p) If(p.Length = 1, "0" & p, p)))
    End Function

    ''' <summary>
    ''' Orders rows by their DateSort keys compared as text (Mono's column sort takes these digit
    ''' keys for numbers and overflows).
    ''' </summary>
    Private Shared Function ByDateSort(newestFirst As Boolean) As IComparer
        ' DataGridView.Sort takes a non-generic IComparer, which Comparer.Create supplies by
        ' casting each row. A row with no key compares as Nothing, which CompareOrdinal ranks
        ' below any string, so with newestFirst it goes last. Same-length digit keys sort
        ' numerically, "20250203090501" after "20241231235959", and the -1 reverses that.
        Return Comparer(Of DataGridViewRow).Create(Function(a, b) If(newestFirst, -1, 1) * String.CompareOrdinal(a.Cells("DateSort").Value, b.Cells("DateSort").Value))
    End Function

    ''' <summary>
    ''' The chosen folder reaches the export worker through this item's Tag, since RunWorkerAsync
    ''' gets no argument; the Tag is cleared first so a cancelled dialog leaves no earlier path.
    ''' </summary>
    Private Sub ChooseExportFolder(sender As Object, e As EventArgs) Handles ExportAPKToolStripMenuItem.Click
        If AutoConnect.IsBusy = False And rootAutoWorker.IsBusy = False Then
            ExportAPKToolStripMenuItem.Tag = Nothing
            Dim FileDialog As New FolderBrowserDialog
            If FileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' If the connection check fails, nothing is disabled and the Tag stays Nothing.
                If EnsureDeviceConnected(True) = False Then Exit Sub
                Me.Label1.Text = LangV("WaitStatus", "Please wait...")
                ExportAPKToolStripMenuItem.Tag = FileDialog.SelectedPath
                backupBTN.Enabled = False
                restoreBTN.Enabled = False
                PackagesToolStripMenuItem.Enabled = False
                BackupDirectoryToolStripMenuItem.Enabled = False
                ADBWirelessToolStripMenuItem.Enabled = False
                GoToToolStripMenuItem.Enabled = False
                OptionsToolStripMenuItem.Enabled = False
                ADBROOTToolStripMenuItem.Enabled = False
                DataGridView1.Enabled = False
                ADBToolStripMenuItem.Enabled = False
                FIleCreationBG.RunWorkerAsync()
            End If
        Else
            ShowMessage(Me.Text, LangV("WaitConnect", "Please wait"))
        End If

    End Sub

    ''' <summary>
    ''' Strips cmd.exe's special characters (&amp; | &lt; &gt; ^ ( ) % ! and the double quote) plus
    ''' CR and LF, so a setting written after "adb connect" stays one command line; "a&amp;b"
    ''' becomes "ab". Nothing is returned unchanged.
    ''' </summary>
    Private Function CleanCmdArgument(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return Regex.Replace(value, "[&|<>^()%!""\r\n]", "")
    End Function

    ''' <summary>
    ''' Runs on the AutoConnect worker: lists devices, tries a network connect if none is ready,
    ''' lists again and reports. UI changes go through Invoke because a worker thread may not touch
    ''' controls directly.
    ''' </summary>
    Private Sub ConnectDeviceWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles AutoConnect.DoWork
        ' A failing statement is skipped, so the final listing and status report still run after
        ' an earlier error.
        On Error Resume Next
        Dim Connect As Boolean = False
        Invoke(_buttonEnabler, False)
        Invoke(_connectionUpdater, "Connecting...", "Connecting...")
        Dim ADBCMD As Process
        ADBCMD = New Process
        ADBCMD.StartInfo.CreateNoWindow = True
        ' Commands are typed into cmd's redirected input; the trailing "exit" ends cmd so the
        ' output stream reaches its end.
        ADBCMD.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        ADBCMD.StartInfo.WorkingDirectory = My.Settings.ADBpath
        ADBCMD.StartInfo.RedirectStandardInput = True
        ADBCMD.StartInfo.RedirectStandardOutput = True
        ADBCMD.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        ADBCMD.StartInfo.UseShellExecute = False
        ADBCMD.Close()
        'Start CMD
        ADBCMD.Start()
        Dim CMDo As System.IO.StreamReader
        Dim CMDi As System.IO.StreamWriter
        CMDo = ADBCMD.StandardOutput
        CMDi = ADBCMD.StandardInput
        'Get devices
        CMDi.WriteLine("adb devices")
        CMDi.WriteLine("exit")
        Dim Devices As String
        Devices = "Not Found"
        While CMDo.EndOfStream = False
            Dim CMDRead As String = CMDo.ReadLine()
            ' A ready device's line ends with "device"; the header and offline or unauthorized
            ' entries do not. The last match is kept.
            If CMDRead.EndsWith("device") Then
                Devices = CMDRead
            End If
            ' cmd echoes each typed command after its prompt, so a line ending in "exit" marks the
            ' end of adb's output.
            If CMDRead.EndsWith("exit") Then
                Exit While
            End If

        End While
        ADBCMD.WaitForExit()
        If Devices.EndsWith("device") Then
            ' Network devices are listed as host:port, so a ":" means Wi-Fi and none means USB.
            If InStr(Devices, ":", CompareMethod.Text) > 0 Then
                Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
            Else
                Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
            End If
        Else
            ' Mode 1 uses the saved host name; mode 2 with a MAC address resolves one through
            ' MacAddressClass.MacConnect; otherwise the adbWireless value is used, and if it is
            ' empty no connect is tried.
            If My.Settings.ConnectMode = 1 And My.Settings.HostName <> Nothing Then
                ADBCMD.Close()
                ' Restarting the same Process gives new streams, so the readers are fetched again
                ' after every Start.
                ADBCMD.Start()
                CMDo = ADBCMD.StandardOutput
                CMDi = ADBCMD.StandardInput
                CMDi.WriteLine("adb connect " & CleanCmdArgument(My.Settings.HostName))
                CMDi.WriteLine("exit")
                Dim Read As String = Nothing
                While CMDo.EndOfStream = False
                    Read = CMDo.ReadLine()
                    ' "already connected" and "connected to" count as success; "unable" or the
                    ' echoed exit counts as failure.
                    If Read.StartsWith("already") Or Read.StartsWith("connected") Then
                        Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                        Exit While
                    End If
                    If Read.StartsWith("unable") Or Read.EndsWith("exit") Then
                        Invoke(_connectionUpdater, "disconnect", "disconnect")
                        Exit While
                    End If
                End While
                ADBCMD.WaitForExit()
            Else
                If My.Settings.ConnectMode = 2 And My.Settings.MacAddress <> "" Then
                    Connect = True
                Else
                    If My.Settings.adbWireless = Nothing Then GoTo SkipConnect
                End If
                ADBCMD.Close()
                ADBCMD.Start()
                CMDo = ADBCMD.StandardOutput
                CMDi = ADBCMD.StandardInput
                Dim Connector As String = ""
                If Connect = False Then
                    Connector = My.Settings.adbWireless
                Else
                    Dim Address As String = MacAddressClass.MacConnect(My.Settings.MacAddress)
                    Connector = Address
                End If
                CMDi.WriteLine("adb connect " & CleanCmdArgument(Connector))
                CMDi.WriteLine("exit")
                Dim Read As String = Nothing
                While CMDo.EndOfStream = False
                    Read = CMDo.ReadLine()
                    If Read.StartsWith("already") Or Read.StartsWith("connected") Then
                        Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                        Exit While
                    End If
                    If Read.StartsWith("unable") Or Read.EndsWith("exit") Then
                        Invoke(_connectionUpdater, "disconnect", "disconnect")
                        Exit While
                    End If
                End While
                ADBCMD.WaitForExit()
SkipConnect:
            End If
        End If
        ' The pause gives a fresh connection time to appear in the next listing.
        System.Threading.Thread.Sleep(1000)
        'Check status again
        ADBCMD.Close()
        ADBCMD.Start()
        'Set CMD input output
        CMDo = ADBCMD.StandardOutput
        CMDi = ADBCMD.StandardInput
        'Get devices
        CMDi.WriteLine("adb devices")
        CMDi.WriteLine("exit")
        Devices = "Not Found"
        ' Ready devices are counted this time; more than one is reported as "moreDevice", and only
        ' a single device is told apart as Wi-Fi or USB.
        Dim devicesCount As Integer = 0
        While CMDo.EndOfStream = False
            Dim CMDRead As String = CMDo.ReadLine()
            If CMDRead.EndsWith("device") Then
                Devices = CMDRead
                devicesCount = devicesCount + 1
            End If
            If CMDRead.EndsWith("exit") Then
                Exit While
            End If

        End While
        ADBCMD.WaitForExit()
        If devicesCount > 1 Then
            Invoke(_connectionUpdater, "moreDevice", "moreDevice")
        Else
            If Devices.EndsWith("device") Then
                If InStr(Devices, ":", CompareMethod.Text) > 0 Then
                    Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
                End If
            Else
                Invoke(_connectionUpdater, "disconnect", "disconnect")
            End If
        End If
    End Sub

    Private Sub ConnectDeviceCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles AutoConnect.RunWorkerCompleted
        On Error Resume Next
        ' Nothing happens once the form is hidden.
        If Me.Visible Then
            If Me.DataGridView1.Rows.Count > 0 Then
                Invoke(_buttonEnabler, True)
            Else
                Invoke(_buttonEnabler, False)
            End If
            ' Connection state is judged from the menu item's localized text, so only the two
            ' connected messages match.
            If AutoConnectToolStripMenuItem.Text = LangV("WifiConnectedVar", "Connected via Wi-Fi") Or AutoConnectToolStripMenuItem.Text = LangV("USBConnectedVar", "Connected via USB") Then
                If My.Settings.ADBROOT Then
                    ' Tag "1" makes RefreshDeviceState run once; later completions skip it.
                    If Not RunToolStripMenuItem.Tag = "1" Then
                        RunToolStripMenuItem.Tag = "1"
                        RefreshDeviceState(Nothing, Nothing)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the message 5 pixels left per tick; once its right edge reaches the form's left edge
    ''' it restarts at the form's width. At width 200, Left -195 becomes -200, and the next tick
    ''' resets it.
    ''' </summary>
    Private Sub ScrollDayMessage(sender As Object, e As EventArgs) Handles dayScrollTimer.Tick
        If DayMessage.Left + DayMessage.Width > 0 Then
            DayMessage.Left -= 5
        Else
            DayMessage.Left = Me.Width
        End If
    End Sub

    ''' <summary>
    ''' The button doubles as Cancel while a run is active, and its text decides which action runs.
    ''' Starting writes every row, selected or not, to a temp file, clears column 2, then starts the
    ''' timer and the Restore worker.
    ''' </summary>
    Private Sub StartRestore(sender As Object, e As EventArgs) Handles restoreBTN.Click
        If DataGridView1.SelectedRows.Count <= 0 Then Exit Sub
        Try
            NotificationForm.Close()
        Catch ex As Exception

        End Try
        If restoreBTN.Text = LangV("CancelBTN", "&Cancel") Then
            _cancelRequested = True
            ' Cancel only sets _cancelRequested and calls KillAdbServer; nothing new starts.
            KillAdbServer(Nothing, Nothing)
            Exit Sub
        End If
        If AutoConnect.IsBusy = False And rootAutoWorker.IsBusy = False Then
            If EnsureDeviceConnected(True) = False Then Exit Sub
            _applyToAll = False
            'Change Text Of Button
            restoreBTN.Text = LangV("CancelBTN", "&Cancel")
            _cancelRequested = False
            ' Scrolls the first selected row to the top of the view.
            For Picked As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Item(0, Picked).Selected = True Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = Picked
                    Exit For
                End If
            Next
            Label1.Text = LangV("WaitStatus", "Please wait...")
            Dim FileFile As StreamWriter
            ' The drive is the first two characters of Windir, such as "C:"; the file is
            ' overwritten on each start.
            Dim rTempFile As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp"
            FileFile = New StreamWriter(rTempFile, False)
            For V As Integer = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(2, V).Value = Nothing
                ' Each line reads "folder,display name", from the tooltip and the value.
                FileFile.WriteLine(Me.DataGridView1.Item(0, V).ToolTipText & "," & Me.DataGridView1.Item(0, V).Value)
            Next
            FileFile.Close()
            backupRestoreTimer.Enabled = True
            backupBTN.Enabled = False
            DataGridView1.Enabled = False
            PackagesToolStripMenuItem.Enabled = False
            BackupDirectoryToolStripMenuItem.Enabled = False
            ADBWirelessToolStripMenuItem.Enabled = False
            OptionsToolStripMenuItem.Enabled = False
            GoToToolStripMenuItem.Enabled = False
            ADBROOTToolStripMenuItem.Enabled = False
            ADBToolStripMenuItem.Enabled = False
            Restore.RunWorkerAsync()
        Else
            ShowMessage(Me.Text, LangV("WaitConnect", "Please wait"))
        End If
    End Sub

    Private Sub ExitButtonClick(sender As Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mirrors StartRestore with the same Cancel toggle and temp file, but disables the restore
    ''' button and starts the Backup worker.
    ''' </summary>
    Private Sub StartBackup(sender As Object, e As EventArgs) Handles backupBTN.Click
        If DataGridView1.SelectedRows.Count <= 0 Then Exit Sub
        Try
            NotificationForm.Close()
        Catch ex As Exception

        End Try
        If backupBTN.Text = LangV("CancelBTN", "&Cancel") Then
            _cancelRequested = True
            KillAdbServer(Nothing, Nothing)
            Exit Sub
        End If
        If AutoConnect.IsBusy = False And rootAutoWorker.IsBusy = False Then
            If EnsureDeviceConnected(True) = False Then Exit Sub
            _applyToAll = False
            backupBTN.Text = LangV("CancelBTN", LangV("CancelBTN", "&Cancel"))
            _cancelRequested = False
            For Picked As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Item(0, Picked).Selected = True Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = Picked
                    Exit For
                End If
            Next
            Label1.Text = LangV("WaitStatus", "Please wait...")
            Dim FileFile As StreamWriter
            Dim rTempFile As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp"
            FileFile = New StreamWriter(rTempFile, False)
            For V As Integer = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(2, V).Value = Nothing
                FileFile.WriteLine(Me.DataGridView1.Item(0, V).ToolTipText & "," & Me.DataGridView1.Item(0, V).Value)
            Next
            FileFile.Close()
            backupRestoreTimer.Enabled = True
            restoreBTN.Enabled = False
            DataGridView1.Enabled = False
            PackagesToolStripMenuItem.Enabled = False
            BackupDirectoryToolStripMenuItem.Enabled = False
            GoToToolStripMenuItem.Enabled = False
            ADBWirelessToolStripMenuItem.Enabled = False
            OptionsToolStripMenuItem.Enabled = False
            ADBROOTToolStripMenuItem.Enabled = False
            ADBToolStripMenuItem.Enabled = False
            Backup.RunWorkerAsync()
        Else
            ShowMessage(Me.Text, LangV("WaitConnect", "Please wait"))
        End If
    End Sub
End Class
