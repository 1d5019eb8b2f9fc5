' Event handlers for the install form that switch the app grid between install and uninstall modes
' and fill it with packages read from a connected Android device. All device work runs adb through
' a hidden cmd.exe with redirected streams, and each batch of commands ends with "exit" so the
' output stream closes and the read loop can end. The label-name workflow pushes an embedded
' helper APK to the device, starts it, and polls until it reports completion. It then pulls the
' list the helper wrote and uninstalls the helper. The package-name workflow only parses "pm list
' packages -f". Both workflows set the InstallToolStripMenuItem/UninstallerToolStripMenuItem
' checks, and the button-caption and context-menu handlers read those checks to decide what to
' show.
Imports System.Text
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class InstallForm
    Inherits Form

    ''' <summary>
    ''' The caption names the current mode's action plus the number of rows it will act on: the
    ''' selected rows if there are any, otherwise every row. For example, install mode with 0 of 12
    ''' rows selected gives "&amp;Install 12". An empty grid gets no count.
    ''' </summary>
    Private Sub UpdateInstallButtonText(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If InstallToolStripMenuItem.Checked = True Then
            If DataGridView1.SelectedRows.Count > 0 Then
                InstallBTN.Text = GetLocalizedText("InstallVarBTN", "&Install") & " " & DataGridView1.SelectedRows.Count
            ElseIf DataGridView1.SelectedRows.Count = 0 And DataGridView1.Rows.Count > 0 Then
                InstallBTN.Text = GetLocalizedText("InstallVarBTN", "&Install") & " " & DataGridView1.Rows.Count
            Else
                InstallBTN.Text = GetLocalizedText("InstallVarBTN", "&Install")
            End If
        Else
            If DataGridView1.SelectedRows.Count > 0 Then
                InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall") & " " & DataGridView1.SelectedRows.Count
            ElseIf DataGridView1.SelectedRows.Count = 0 And DataGridView1.Rows.Count > 0 Then
                InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall") & " " & DataGridView1.Rows.Count
            Else
                InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall")
            End If
        End If
    End Sub
    ''' <summary>
    ''' The handler runs each time the Options menu is clicked, so this item is enabled only while
    ''' install mode is active at that moment.
    ''' </summary>
    Private Sub SyncLoadInfosMenuEnabled(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        LoadInfosToolStripMenuItem.Enabled = InstallToolStripMenuItem.Checked
    End Sub
    Private Sub AutoConnectToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AutoConnectToolStripMenuItem.Click
        ' A connection attempt starts only when none of the three background workers is running,
        ' so a click during any of them is ignored. The caption shows progress until the worker
        ' finishes.
        If AutoConnect.IsBusy = False And Installer.IsBusy = False And Uninstaller.IsBusy = False Then
            AutoConnectToolStripMenuItem.Image = Nothing
            AutoConnectToolStripMenuItem.Text = GetLocalizedText("ConnectingVar", "Connecting...")
            AutoConnect.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Launch is offered only for a single selected row in install mode. Uninstall mode hides both
    ''' Launch and Details.
    ''' </summary>
    Private Sub UpdateContextMenuVisibility(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If InstallToolStripMenuItem.Checked = True Then
            LaunchToolStripMenuItem.Visible = (DataGridView1.SelectedRows.Count = 1)
            DetailsToolStripMenuItem.Visible = True
        Else
            LaunchToolStripMenuItem.Visible = False
            DetailsToolStripMenuItem.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The tick selects every row, runs the install with all rows as its target, and then disables
    ''' the timer, so each enabling of the timer gives a single pass.
    ''' </summary>
    Private Sub SelectAllRowsAndDisableDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PollTimer.Tick
        DataGridView1.SelectAll()
        StartInstall(Nothing, Nothing)
        PollTimer.Enabled = False
    End Sub
    ''' <summary>
    ''' Builds the uninstall list with readable app labels. It connects, installs and launches the
    ''' helper APK, waits up to about 40 seconds for its Finish.txt, and pulls APKOrganize.txt. It
    ''' then fills the grid, removes the helper, and applies the manual name list. Control jumps to
    ''' ERRORHERE on any failure, which clears the grid and returns the form to install mode.
    ''' </summary>
    Private Sub RunInstallOrUninstallWorkflow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WithLabelNameToolStripMenuItem.Click
        ' The dropdown is closed first because everything below runs synchronously on the UI
        ' thread and would otherwise leave the menu open.
        ModeToolStripMenuItem.DropDown.Close()
        Dim isthereanerror As Boolean = False
        If AutoConnect.IsBusy = False Then
            If ConnectDevice(True) = True Then
                Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
                Try
                    ' Mid(Environ("Windir"), 1, 2) keeps only the drive, so "C:\Windows" gives
                    ' "C:". Stale files are removed up front so a Finish.txt from an earlier run
                    ' cannot satisfy the FileExists poll below. Delete errors, such as a missing
                    ' file, are ignored.
                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk")
                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt")
                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt")
                Catch ex As Exception
                End Try
                ' These settings switch the form into uninstall mode. Columns 0, 2, 3 and 4 are
                ' hidden, and column 1 carries the label and package tooltip filled below.
                InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall")
                phoneBTN.Enabled = False
                apkBTN.Enabled = False
                FolderBTN.Enabled = False
                HistoryBTN.Enabled = False
                BackupRestoreToolStripMenuItem.Enabled = False
                RenameToolStripMenuItem.Enabled = False
                DataGridView1.AllowDrop = False
                DetailsToolStripMenuItem.Enabled = False
                UninstallerToolStripMenuItem.Checked = True
                InstallToolStripMenuItem.Checked = False
                CompareToolStripMenuItem.Enabled = False
                DataGridView1.Columns(0).Visible = False
                DataGridView1.Columns(2).Visible = False
                DataGridView1.Columns(3).Visible = False
                DataGridView1.Columns(4).Visible = False
                ' This single Process object is reused for every adb step. Each step closes it and
                ' starts a fresh cmd.exe with the same StartInfo.
                Dim worker As New Process

                worker.StartInfo.CreateNoWindow = True
                worker.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
                worker.StartInfo.WorkingDirectory = My.Settings.ADBpath
                worker.StartInfo.RedirectStandardInput = True
                worker.StartInfo.RedirectStandardOutput = True
                worker.StartInfo.RedirectStandardError = True
                worker.StartInfo.StandardOutputEncoding = Encoding.UTF8
                worker.StartInfo.UseShellExecute = False
                Dim read As StreamReader
                Dim write As StreamWriter
                Dim start As String
                Dim line As String
                DataGridView1.Rows.Clear()
                ' A serial containing ":" is in host:port form, so the connection is reported as
                ' Wi-Fi. Any other serial is reported as USB.
                If InStr(DeviceClass.deviceSerial, ":", CompareMethod.Text) > 0 Then
                    Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
                End If
                Try
                    ' The embedded APK bytes are written with append False, which overwrites any
                    ' existing copy. If the write fails, the workflow goes straight to the error
                    ' path without touching the device.
                    My.Computer.FileSystem.WriteAllBytes(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk", ApkOrganize.AppResources.ApkOrganizeBytes(), False)
                Catch ex As Exception
                    isthereanerror = True
                    GoTo ERRORHERE
                End Try
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                ' The helper's output folder on the device is deleted before install so old
                ' results cannot be pulled as if they were new.
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell rm -r " & Chr(34) & "/sdcard/Android/ARA/apkOrganize" & Chr(34))
                write.WriteLine("exit")
                ' Output is read to the end before WaitForExit. The end arrives once "exit" closes
                ' cmd, and draining it keeps the child from stalling on a full pipe.
                While read.EndOfStream = False
                    read.ReadLine()
                End While
                worker.WaitForExit()
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                ' "install -r" replaces an existing copy of the helper instead of failing because
                ' it is already installed.
                start = "adb -s " & DeviceClass.deviceSerial & " install -r " & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk"
                write.WriteLine(start)
                write.WriteLine("exit")
                ' The result stays Nothing unless some output line begins with "Success". Every
                ' other outcome, including no output at all, is treated as a failed install.
                Dim installresult As Object = Nothing
                While read.EndOfStream = False
                    Dim lineres As String = read.ReadLine
                    If lineres.StartsWith("Success") = True Then
                        installresult = lineres
                        Exit While
                    End If
                End While
                worker.WaitForExit()
                If installresult = Nothing Then
                    isthereanerror = True
                    GoTo ERRORHERE
                End If
                Dim A As String = ""
                ' When the Version option is checked, an intent action is added to the "am start"
                ' command. Otherwise only the component is named.
                If VersionToolStripMenuItem.Checked = True Then A = " -a com.ixleria.apkorganize.VERSION"
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell am start" & A & " -n " & Chr(34) & "com.ixleria.apkorganize/com.ixleria.apkorganize.MainActivity" & Chr(34))
                write.WriteLine("exit")
                While read.EndOfStream = False
                    line = read.ReadLine
                    line = line & line
                End While
                worker.WaitForExit()
                ' The loop makes up to 40 attempts, one second apart, to pull Finish.txt.
                ' Error-stream lines are matched as follows: "does not exist" skips to the next
                ' attempt, "files pulled." or a line ending in "exit" stops reading, and "failed
                ' to copy" abandons the workflow.
                For i = 0 To 39
                    Threading.Thread.Sleep(1000)
                    worker.Close()
                    worker.Start()
                    read = worker.StandardError
                    write = worker.StandardInput
                    write.WriteLine("adb -s " & DeviceClass.deviceSerial & " pull " & Chr(34) & "/sdcard/Android/ARA/apkOrganize/Finish.txt" & Chr(34) & " " & Chr(34) & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt" & Chr(34))
                    write.WriteLine("exit")
                    Dim result As String
                    While read.EndOfStream = False
                        result = read.ReadLine
                        If result.EndsWith("exit") = True Then
                            Exit While
                        ElseIf result.EndsWith(" does not exist") = True Then
                            Continue For
                        ElseIf InStr(result, " files pulled.", CompareMethod.Text) > 0 Then
                            Exit While
                        ElseIf result.StartsWith("failed to copy") = True Then
                            GoTo PULLFAILED
                        End If

                    End While
                    worker.WaitForExit()
                    ' Completion is judged by whether the local copy of Finish.txt exists, not by
                    ' the adb messages. If all 40 attempts pass without it, control falls through
                    ' into PULLFAILED.
                    If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt") = True Then
                        GoTo PULLDONE
                    End If
                Next
' On failure the helper is uninstalled from the device before the shared error message is shown.
PULLFAILED:
                isthereanerror = True
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " uninstall " & Chr(34) & "com.ixleria.apkorganize" & Chr(34))
                write.WriteLine("exit")
                While read.EndOfStream = False
                    read.ReadLine()
                End While
                worker.WaitForExit()
                GoTo ERRORHERE
' Once the helper has finished, its list is pulled and the device folder is deleted before the
' list is parsed.
PULLDONE:
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " pull " & Chr(34) & "/sdcard/Android/ARA/apkOrganize/APKOrganize.txt" & Chr(34) & " " & Chr(34) & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt" & Chr(34))
                write.WriteLine("exit")
                While read.EndOfStream = False
                    read.ReadLine()
                End While
                worker.WaitForExit()
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell rm -r " & Chr(34) & "/sdcard/Android/ARA/apkOrganize" & Chr(34))
                write.WriteLine("exit")
                While read.EndOfStream = False
                    read.ReadLine()
                End While
                worker.WaitForExit()
                If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt") = True Then
                    Dim filerd As New StreamReader(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt", Encoding.UTF8)
                    Dim linen As String
                    Dim strn() As String
                    ' Each line is split on commas. Field 0 goes to column 7, field 1 (the
                    ' package) becomes column 1's tooltip, and field 2 becomes column 1's value.
                    ' For example, "p,com.example.cam,Camera" yields "p", a tooltip of
                    ' "com.example.cam", and the label "Camera". The helper's own entry is
                    ' skipped.
                    While filerd.EndOfStream = False
                        linen = filerd.ReadLine
                        strn = linen.Split(",")
                        If strn(1) <> "com.ixleria.apkorganize" Then
                            DataGridView1.Rows.Add()
                            DataGridView1.Item(7, DataGridView1.Rows.Count - 1).Value = strn(0)
                            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = strn(1)
                            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = strn(2)
                        End If
                    End While
                    filerd.Close()
                    DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                End If
                worker.Close()
                worker.Start()
                read = worker.StandardOutput
                write = worker.StandardInput
                ' The helper is uninstalled after its list has been read, so it does not stay on
                ' the device.
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " uninstall " & Chr(34) & "com.ixleria.apkorganize" & Chr(34))
                write.WriteLine("exit")
                While read.EndOfStream = False
                    read.ReadLine()
                End While
                worker.WaitForExit()
                ReplaceManualNameToolStripMenuItem.Enabled = True
                ' This step runs only when automatic manual naming is on and the list file exists.
                ' Each line has the form "package,name". The first line whose text before its
                ' first comma equals a row's tooltip package replaces that row's label with
                ' everything after the comma. For example, "com.example.cam,My Camera" sets the
                ' label to "My Camera". Lines without a comma are ignored.
                If My.Settings.AutoManualU = True And My.Computer.FileSystem.FileExists(My.Settings.ManualList) = True Then
                    Dim Listes As New List(Of String)
                    Dim FStream As New StreamReader(My.Settings.ManualList)
                    While FStream.EndOfStream = False
                        Listes.Add(FStream.ReadLine)
                    End While
                    FStream.Close()
                    For i = 0 To DataGridView1.Rows.Count - 1
                        For c = 0 To Listes.Count - 1
                            If InStr(Listes(c), ",") > 0 AndAlso DataGridView1.Item(1, i).ToolTipText = Mid(Listes(c), 1, InStr(Listes(c), ",") - 1) Then
                                DataGridView1.Item(1, i).Value = Mid(Listes(c), InStr(Listes(c), ",") + 1)
                                Exit For
                            End If
                        Next
                    Next
                End If
                ' The grid is sorted again because manual names may have changed the alphabetical
                ' order.
                DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            Else
NoConnectedDevice:
                ' The connection failed, so the user is told to connect a device and the form is
                ' returned to install mode.
                ShowMessageDialog(Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & Chr(13) & Chr(10) & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
                ResetToInstallMode(Nothing, Nothing)
            End If
' This point is reached both by the normal flow and by the jumps above. Only when an error was
' flagged does it show the failure, empty the grid and reset the mode. The temporary files are
' then deleted on every path through here.
ERRORHERE:
            If isthereanerror = True Then
                ShowMessageDialog(Text, GetLocalizedText("FailureVar", "Failed !"))
                DataGridView1.Rows.Clear()
                ResetToInstallMode(Nothing, Nothing)
            End If
            Try
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\apkOrganize.apk")
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\APKOrganize.txt")
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Finish.txt")
            Catch ex As Exception
            End Try
        Else
            ' A connection attempt is still running, so the user is asked to wait instead of
            ' starting a second adb session.
            ShowMessageDialog(Text, GetLocalizedText("WaitConnect", "Please wait"))
        End If
        ' The status label is cleared on every exit from the handler.
        Label1.Text = Nothing
    End Sub
    ''' <summary>
    ''' Builds the uninstall list with package names only; no helper app is installed. The UI is
    ''' switched to uninstall mode before connecting, and ResetToInstallMode reverts it if no device
    ''' is found.
    ''' </summary>
    Private Sub LoadInstalledPackages(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackageNameToolStripMenuItem.Click
        If AutoConnect.IsBusy = False Then
            Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
            InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall")
            phoneBTN.Enabled = False
            apkBTN.Enabled = False
            FolderBTN.Enabled = False
            HistoryBTN.Enabled = False
            BackupRestoreToolStripMenuItem.Enabled = False
            RenameToolStripMenuItem.Enabled = False
            DataGridView1.AllowDrop = False
            DetailsToolStripMenuItem.Enabled = False
            UninstallerToolStripMenuItem.Checked = True
            InstallToolStripMenuItem.Checked = False
            CompareToolStripMenuItem.Enabled = False
            DataGridView1.Columns(0).Visible = False
            DataGridView1.Columns(2).Visible = False
            DataGridView1.Columns(3).Visible = False
            DataGridView1.Columns(4).Visible = False
            Dim worker As New Process
            worker.StartInfo.CreateNoWindow = True
            worker.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            worker.StartInfo.WorkingDirectory = My.Settings.ADBpath
            worker.StartInfo.RedirectStandardInput = True
            worker.StartInfo.RedirectStandardOutput = True
            ' Unlike the label workflow, standard error is not redirected here, so only standard
            ' output is parsed.
            worker.StartInfo.StandardOutputEncoding = Encoding.UTF8
            worker.StartInfo.UseShellExecute = False
            If ConnectDevice(True) = True Then
                DataGridView1.Rows.Clear()
                If InStr(DeviceClass.deviceSerial, ":", CompareMethod.Text) > 0 Then
                    Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
                End If
                worker.Close()
                worker.Start()
                Dim read As StreamReader = worker.StandardOutput
                Dim write As StreamWriter = worker.StandardInput
                ' "pm list packages -f" prints lines like
                ' "package:/data/app/com.example-1.apk=com.example". Only lines whose path starts
                ' with /data/app/ or /mnt/asec/ are kept.
                write.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell pm list packages -f")
                write.WriteLine("exit")
                While read.EndOfStream = False
                    Dim line As String = Nothing
                    line = read.ReadLine
                    If line <> Nothing And line.StartsWith("package:/data/app/") = True Or line.StartsWith("package:/mnt/asec/") = True Then
                        If InStr(line, ".apk=", CompareMethod.Text) > 0 Then
                            ' The package name is the text after ".apk=", so the example line
                            ' above yields "com.example". The same text is used as both value and
                            ' tooltip, which lets manual renames match on the tooltip as in the
                            ' label workflow.
                            Dim packagename As String = Mid(line, InStr(line, ".apk=", CompareMethod.Text) + 5)
                            DataGridView1.Rows.Add()
                            DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = packagename
                            DataGridView1.Item(1, DataGridView1.RowCount - 1).ToolTipText = packagename
                        End If
                    End If
                End While
                worker.WaitForExit()
                ' Manual renaming becomes available once the grid holds package names.
                ReplaceManualNameToolStripMenuItem.Enabled = True
            Else
NoConnectedDevice:
                ShowMessageDialog(Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & Chr(13) & Chr(10) & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
                ResetToInstallMode(Nothing, Nothing)
            End If
        Else
            ShowMessageDialog(Text, GetLocalizedText("WaitConnect", "Please wait"))
        End If
        Label1.Text = Nothing
    End Sub
    ''' <summary>
    ''' Errors in this handler are ignored. While the form is visible, it re-enables the buttons
    ''' through the delegate. It restarts AutoConnect when the setting is on, so connection attempts
    ''' repeat for as long as the setting stays on and the form is shown.
    ''' </summary>
    Private Sub OnAutoConnectCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error Resume Next
        If Visible = True Then
            Invoke(_buttonEnableDelegate, True)
            If My.Settings.AutoConnect = True And AutoConnect.IsBusy = False Then AutoConnect.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' The combo box is placed over TableLayoutPanel2 with the same position and width. It is sent
    ''' behind other controls and then shown with its list dropped down.
    ''' </summary>
    Private Sub InitFavoriteComboBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryBTN.Click
        ComboBox1.Top = TableLayoutPanel2.Top
        ComboBox1.Left = TableLayoutPanel2.Left
        ComboBox1.Width = TableLayoutPanel2.Width
        ComboBox1.SendToBack()
        ' With no favorites loaded, a single gray hint entry is added that points to where
        ' favorites are configured.
        If ComboBox1.Items.Count = 0 Then
            Try
                ComboBox1.Items.Add(GetLocalizedText("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings"))
                ComboBox1.ForeColor = Color.Gray
            Catch ex As Exception
            End Try
        End If
        ' The selection is cleared so no entry appears chosen when the list opens.
        ComboBox1.SelectedIndex = -1
        ComboBox1.Visible = True
        ComboBox1.DroppedDown = True
    End Sub
End Class
