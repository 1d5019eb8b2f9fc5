' Exports the APK files of the apps selected in DataGridView1 from an Android device. It does this
' on the FIleCreationBG worker, running adb commands through a hidden cmd.exe. For each selected
' row the worker asks `pm path` for the APK's device path, pulls it to `_backupTempFilePath`, and
' moves it into the folder held in ExportAPKToolStripMenuItem.Tag. DataGridView1.Tag carries the
' worker's outcome ("Finish", "MuchDevice" or "DeviceNotFound") to Backup_RunWorkerCompleted,
' which re-enables the menus, shows the matching message and clears the tag. The remaining
' handlers copy the selection into other forms, list the selected names, or save this form's size
' and location before switching to another form and closing this one.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports ExtensionMethods
Imports apkOrganize.DeviceClass
Imports apkOrganize.LocationSizeClass
Partial Public Class BackupForm
    Inherits Form


    ''' <summary>
    ''' The connect worker starts only when it, Backup and Restore are all idle; otherwise the click
    ''' changes nothing.
    ''' </summary>
    Private Sub OnAutoConnectClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoConnectToolStripMenuItem.Click
        If Not AutoConnect.IsBusy = True And Not Backup.IsBusy = True And Not Restore.IsBusy = True Then
            AutoConnectToolStripMenuItem.Image = Nothing
            AutoConnectToolStripMenuItem.Text = LangV("ConnectingVar", "Connecting...")
            AutoConnect.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Runs when ContextMenuStrip1 opens and has no effect.
    ''' </summary>
    Private Sub BackupFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub RunExportWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles FIleCreationBG.DoWork

        ' One Process object is reused for every adb step: each step closes it, starts a fresh
        ' cmd.exe, writes the command and then "exit" to stdin, and reads until cmd ends.
        Dim pToA As New Process
        pToA.StartInfo.CreateNoWindow = True
        pToA.StartInfo.FileName = Environ("Windir") + "\System32\cmd.exe"
        pToA.StartInfo.WorkingDirectory = My.Settings.ADBpath
        pToA.StartInfo.RedirectStandardInput = True
        pToA.StartInfo.RedirectStandardError = True
        pToA.StartInfo.RedirectStandardOutput = True
        pToA.StartInfo.StandardOutputEncoding = Encoding.UTF8
        pToA.StartInfo.UseShellExecute = False
        ' Both counters restart at zero for each run and grow once per selected row, including
        ' rows that fail.
        TotalCount = 0
        _processedCount = 0
        Dim SRs As IO.StreamReader
        Dim SWs As IO.StreamWriter
        Dim Line As String
        Dim Device As String
        ' Counts ready devices from the last "adb devices" check; it stays 0 when a serial was
        ' chosen and is read again at CheckDeviceCount.
        Dim NumberofDevices As Single = 0
        Dim skip As Boolean
        ' With no serial chosen, the one listed device is addressed without -s.
        Dim adbCMD As String = If(deviceSerial = "", "adb", "adb -s " + deviceSerial)
        ' With an empty grid nothing runs and DataGridView1.Tag is left as it was, so the
        ' completion handler shows no message.
        If DataGridView1.Rows.Count > 0 Then
            Invoke(_connectionUpdater, LangV("ConnectingVar", "Connecting..."), "Connecting...")
            If deviceSerial = "" Then
                'Start Check ADB
                pToA.Close()
                pToA.Start()
                SRs = pToA.StandardOutput
                SWs = pToA.StandardInput
                SWs.WriteLine("adb devices")
                SWs.WriteLine("exit")
                Device = "Not Found"
                ' A listed device in the ready state ends with "device"; the "List of devices
                ' attached" header and cmd's echoed "adb devices" command end otherwise. The
                ' echoed "exit" line marks the end of useful output.
                While SRs.EndOfStream = False
                    Line = SRs.ReadLine
                    If Line.EndsWith("device") Then
                        NumberofDevices += 1
                        Device = Line
                    End If
                    If Line.EndsWith("exit") Then Exit While
                End While
                pToA.WaitForExit()

                ' More than one ready device aborts before any row is touched; CheckDeviceCount
                ' then sets the "MuchDevice" tag.
                If NumberofDevices > 1 Then
                    GoTo CheckDeviceCount
                End If
                'End Check ADB
            Else
                ' With a chosen serial no listing is run; a line in the same shape as an "adb
                ' devices" entry lets the checks below pass.
                Device = deviceSerial + " device"
            End If

            If Device.EndsWith("device") Then
                ' A colon in the device line, as in "host:5555 device", is taken as a network
                ' (Wi-Fi) connection; anything else counts as USB.
                If (InStr((Device), ":", CompareMethod.Text) > 0) Then
                    Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
                End If

            End If
            For SN As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                Dim fileN As String = Nothing
                ' Only rows whose first cell is selected are exported; other rows only get the
                ' status cleanup below.
                If DataGridView1.Rows(SN).Cells(0).Selected = True Then
                    _processedCount += 1
                    TotalCount += 1
                    'Start Check ADB
                    If deviceSerial = "" Then
                        pToA.Close()
                        pToA.Start()
                        SRs = pToA.StandardOutput
                        SWs = pToA.StandardInput
                        NumberofDevices = 0
                        SWs.WriteLine("adb devices")
                        SWs.WriteLine("exit")
                        Device = "Not Found"
                        While SRs.EndOfStream = False
                            Dim line3 As String = SRs.ReadLine
                            If line3.EndsWith("device") Then
                                NumberofDevices += 1
                                Device = line3
                            End If
                            If line3.EndsWith("exit") Then Exit While
                        End While
                        pToA.WaitForExit()

                        If NumberofDevices > 1 Then
                            GoTo CheckDeviceCount
                        End If
                    Else
                        Device = deviceSerial + " device"
                    End If
                    'End Check ADB
                    If Device.EndsWith("device") Then
                        skip = False
                        Invoke(_statusUpdater, SN, LangV("ExtractStatusVar", "Exporting"))
                        Invoke(_dataGridUpdater, 2, SN, LangV("ExtractingVar", "Exporting..."))
                        ' A leftover temp file is removed before the pull; a failed delete is
                        ' ignored.
                        If My.Computer.FileSystem.FileExists(_backupTempFilePath) Then
                            Try
                                My.Computer.FileSystem.DeleteFile(_backupTempFilePath)
                            Catch ex As Exception

                            End Try
                        End If
                        Dim pullResult As String = Nothing
                        Dim subPath As String = Nothing
                        ' The tooltip holds the package name, which is placed unquoted into the
                        ' cmd line, so only letters, digits, dots and underscores are accepted.
                        If Not Regex.IsMatch(DataGridView1.Rows(SN).Cells(0).ToolTipText.ToString(), "^[A-Za-z0-9._]+$") Then
                            skip = True
                        End If
                        If Not skip = True Then
                            pToA.Close()
                            pToA.Start()
                            SRs = pToA.StandardOutput
                            SWs = pToA.StandardInput
                            SWs.WriteLine(adbCMD + " shell pm path " + DataGridView1.Rows(SN).Cells(0).ToolTipText.ToString())
                            SWs.WriteLine("exit")
                            ' Only the first "package:" line is used; when `pm path` prints
                            ' several, the rest are ignored.
                            While SRs.EndOfStream = False
                                Dim line0 As String = SRs.ReadLine
                                If line0.EndsWith("exit") Then Exit While
                                ' pm path prints "package:<path>". For example,
                                ' "package:/data/app/x/base.apk" gives subPath
                                ' "/data/app/x/base.apk".
                                If line0.StartsWith("package:") Then
                                    subPath = line0.Replace("package:", "")
                                    Exit While
                                End If
                            End While
                            pToA.WaitForExit()
                        Else
                            skip = True
                            GoTo 1
                        End If
                        ' No "package:" line means the package is not on the device, and the row
                        ' fails.
                        If subPath = Nothing Then
                            skip = True
                            GoTo 1
                        End If
                        ' The path is wrapped in double quotes on the cmd line, where a quote
                        ' would end the quoting and % triggers variable expansion, so such paths
                        ' are refused.
                        If subPath.IndexOfAny(New Char() {""""c, "%"c}) >= 0 Then
                            skip = True
                            GoTo 1
                        End If
                        ' Named after the package, as the backup folders are; on the phone every app's file is base.apk.
                        fileN = DataGridView1.Rows(SN).Cells(0).ToolTipText.ToString() & ".apk"
                        pToA.Close()
                        pToA.Start()
                        ' The pull's summary is read from standard error: a line containing "
                        ' bytes in " counts as success, while "does not exist" stops reading with
                        ' pullResult still Nothing.
                        SRs = pToA.StandardError
                        SWs = pToA.StandardInput
                        SWs.WriteLine(adbCMD + " pull """ + subPath + """ """ + _backupTempFilePath + """")
                        SWs.WriteLine("exit")
                        While SRs.EndOfStream = False

                            Dim line2 As String = SRs.ReadLine
                            If line2.EndsWith("exit") Then Exit While
                            If line2.EndsWith("does not exist") Then Exit While
                            If (InStr((line2), " bytes in ", CompareMethod.Text) > 0) Then
                                pullResult = "1"
                                Exit While
                            End If

                        End While
                        pToA.WaitForExit()
                        If pullResult = Nothing Then
                            skip = True
                            GoTo 1
                        End If
                        ' pullResult is only ever "1", which converts to a number above 0, so any
                        ' pull reported as successful reaches the move.
                        If pullResult > 0 Then
                            Try
                                ' The temp file replaces any file of the same name in the export
                                ' folder; for example, package com.example.app is saved as
                                ' com.example.app.apk.
                                My.Computer.FileSystem.MoveFile(_backupTempFilePath, ExportAPKToolStripMenuItem.Tag & "\" & fileN, True)
                            Catch ex As Exception
                                skip = True
                                GoTo 1
                            End Try
                        Else
                            skip = True
                            GoTo 1
                        End If

                        If Not skip = True Then
                            Invoke(_dataGridUpdater, 2, SN, LangV("SuccessVar", "Success"))
                        End If
1:
                        ' Every failure branch above jumps here with skip set to True, so each
                        ' failed row is marked Failure exactly once.
                        If skip = True Then
                            Invoke(_dataGridUpdater, 2, SN, LangV("FailureVar", "Failure"))
                        End If
                    Else
                        'Start Error

                        Invoke(_connectionUpdater, "disconnect", "disconnect")
                        ' The completion handler reads this tag; Exit Sub leaves later rows
                        ' unprocessed and never sets "Finish".
                        DataGridView1.Tag = "DeviceNotFound"
                        Invoke(_dataGridUpdater, 2, SN, LangV("FailureVar", "Failure!"))
                        Exit Sub
                        'End Error
                    End If
                End If
                ' A row still showing the exporting text has its status and progress cells
                ' blanked, so only rows with a final Success or Failure keep one.
                If DataGridView1.Rows(SN).Cells(2).Value = LangV("ExtractingVar", "Exporting...") Then
                    Invoke(_dataGridUpdater, 2, SN, "")
                    Invoke(_statusUpdater, SN, "")
                End If
            Next
            ' Reached only when the whole loop completes without a missing device.
            DataGridView1.Tag = "Finish"

        End If
CheckDeviceCount:
        ' Reached by the jumps above or by falling through; on the fall-through path the count is
        ' at most 1, so "Finish" is never overwritten.
        If NumberofDevices > 1 Then
            DataGridView1.Tag = "MuchDevice"
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after the export worker ends and turns DataGridView1.Tag into a
    ''' message.
    ''' </summary>
    Private Sub Backup_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles FIleCreationBG.RunWorkerCompleted

        ' When the form is hidden, nothing is re-enabled and the tag is not cleared.
        If Visible = True Then
            Label1.Text = Nothing

            ' Backup and restore stay disabled when the grid has no rows.
            If DataGridView1.Rows.Count > 0 Then
                backupBTN.Enabled = True
                restoreBTN.Enabled = True
            Else
                backupBTN.Enabled = False
                restoreBTN.Enabled = False
            End If
            PackagesToolStripMenuItem.Enabled = True
            BackupDirectoryToolStripMenuItem.Enabled = True
            ADBWirelessToolStripMenuItem.Enabled = True
            OptionsToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            ADBROOTToolStripMenuItem.Enabled = True
            DataGridView1.Enabled = True
            ADBToolStripMenuItem.Enabled = True
            If DataGridView1.Tag = "Finish" Then
                ShowMessage(Text, LangV("FinishMSG", "Finish"))
            ElseIf DataGridView1.Tag = "MuchDevice" Then
                ' For several devices, the tag is cleared first, and Me.Tag and the wireless
                ' item's tag are reset before the message is shown.
                DataGridView1.Tag = Nothing
                Invoke(_connectionUpdater, "moreDevice", "moreDevice")
                Me.Tag = Nothing
                ADBWirelessToolStripMenuItem.Tag = Nothing
                ShowMessage(Text, LangV("MuchDeviceVar", "More than one device connected !"))
            ElseIf DataGridView1.Tag = "DeviceNotFound" Then
                ShowMessage(Text, LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine & LangV("ConnectPhoneVar", "Please connect your device"))
            End If
            DataGridView1.Tag = Nothing
            DataGridView1.Refresh()
            ' Scrolls the grid so that the first selected row is the top visible row.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells(0).Selected = True Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles the Packages menu item's click and does nothing.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackagesToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Copies each selected row's name and tooltip (the package name) into a new row, column 1, of
    ''' InstallForm's grid. It marks the uninstaller item with "Backup", then shows InstallForm and
    ''' closes this form.
    ''' </summary>
    Private Sub OpenInstallWithSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UninstallToolStripMenuItem.Click
        For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
            InstallForm.DataGridView1.Rows.Add()
            InstallForm.DataGridView1.Item(1, InstallForm.DataGridView1.Rows.Count - 1).Value = DataGridView1.SelectedRows.Item(i).Cells(0).Value
            InstallForm.DataGridView1.Item(1, InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = DataGridView1.SelectedRows.Item(i).Cells(0).ToolTipText
        Next
        InstallForm.RightToLeft = Me.RightToLeft
        InstallForm.UninstallerToolStripMenuItem.Tag = "Backup"

        ' The saved size and location record whether the form was maximized.
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSizeLocation(Me, True)
        Else
            SaveSizeLocation(Me, False)
        End If
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        ' Tag is set to a single space before Close, the same step every form-switching handler
        ' here takes.
        Me.Tag = " "
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills LogForm with the selected apps' names, one per line, with version suffixes removed by
    ''' getName, and shows it modally.
    ''' </summary>
    Private Sub ShowSelectedAppsLog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportListToolStripMenuItem.Click
        LogForm.logText.Text = Nothing
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells(0).Selected = True Then
                With LogForm.logText
                    .Text += getName(DataGridView1.Rows(i).Cells(0).Value) & vbNewLine
                End With
            End If
        Next
        LogForm.Text = LangV("LogTitleApps", "List of Apps")

        ' Puts the caret at the start with no text selected before showing the log.
        LogForm.logText.SelectionStart = 0
        LogForm.logText.SelectionLength = 0
        LogForm.logText.Select()
        LogForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Cuts the name at the first " v&lt;digit&gt;" found. For example, "App v1.0" (length 8) is
    ''' checked at indexes 0 to 3, the space at 3 matches, and "App" is returned. The loop stops at
    ''' Length - 5, so the suffix needs at least two characters after the digit: "App v1" (length 6)
    ''' is returned whole.
    ''' </summary>
    Public Function getName(ByVal name As String) As Object
        For i As Integer = 0 To name.Length - 5
            If name.Chars(i) = " " Then
                If name.Chars(i + 1) = "v" And IsNumeric(name.Chars(i + 2)) Then
                    Return Mid(name, 1, i)
                End If
            End If

        Next
        Return name
    End Function

    ''' <summary>
    ''' Shows SelectBackupRestoreForm titled with the row's name and reads back its "do for all" tag
    ''' once the dialog closes.
    ''' </summary>
    Public Sub ShowFormD(ByVal ItemN As Integer)
        doForAll.Tag = 0
        SelectBackupRestoreForm.Close()
        SelectBackupRestoreForm.Text = DataGridView1.Item(0, ItemN).Value.ToString
        SelectBackupRestoreForm.ShowDialog(Me)
        doForAll.Tag = SelectBackupRestoreForm.doForAllCheck.Tag

        ' Parity decides the choice: for example, a tag of 2 (or 0) sets _applyToAll to True and 1
        ' sets it to False.
        If Val(doForAll.Tag) Mod 2 = 0 Then
            _applyToAll = True
        Else
            _applyToAll = False
        End If
    End Sub
    ''' <summary>
    ''' MessageForm is closed first so that each message opens as a new modal dialog over this form,
    ''' with its tag set to "0,Backup".
    ''' </summary>
    Private Sub ShowMessage(ByVal head As String, ByVal Messagebody As String)
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Backup"
        MessageForm.Text = head
        MessageForm.MessageBody.Text = Messagebody
        MessageForm.ShowDialog(Me)
    End Sub


#Region "Tool Strip ListView 2"

    ''' <summary>
    ''' Saves this form's size and location, then opens CompareForm and closes this form.
    ''' </summary>
    Private Sub OpenCompareForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompareToolStripMenuItem1.Click
        Me.Tag = " "
        CompareForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSizeLocation(Me, True)
        Else
            SaveSizeLocation(Me, False)
        End If
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Close()
    End Sub

#Region "Rename"

    ''' <summary>
    ''' Saves this form's size and location, then opens RenameForm and closes this form.
    ''' </summary>
    Private Sub OpenRenameForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem1.Click
        Me.Tag = " "
        RenameForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSizeLocation(Me, True)
        Else
            SaveSizeLocation(Me, False)
        End If
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Close()
    End Sub


#End Region


#Region "Search"
    ''' <summary>
    ''' Saves this form's size and location, then opens SearchForm and closes this form.
    ''' </summary>
    Private Sub OpenSearchForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Me.Tag = " "
        SearchForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSizeLocation(Me, True)
        Else
            SaveSizeLocation(Me, False)
        End If
        SearchForm.Owner = Me
        SearchForm.Show()
        SearchForm.Owner = Nothing
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Saves this form's size and location, then opens InstallForm without a preselection and
    ''' closes this form.
    ''' </summary>
    Private Sub OpenInstallForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallUninstallToolStripMenuItem.Click
        Me.Tag = " "
        InstallForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSizeLocation(Me, True)
        Else
            SaveSizeLocation(Me, False)
        End If
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Clicking the toolbar text box has no effect.
    ''' </summary>
    Private Sub NoOpHandler2(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click

    End Sub


    ''' <summary>
    ''' Calls RunDeviceSync first, then sorts the grid on column 5 from newest to oldest; any
    ''' exception from the sort is caught and ignored.
    ''' </summary>
    Private Sub SortByColumnDescending(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateDescendingToolStripMenuItem.Click
        RunDeviceSync(Nothing, Nothing)
        Try
            DataGridView1.Sort(DataGridView1.Columns(5), ComponentModel.ListSortDirection.Descending)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Calls RunDeviceSync first, then sorts the grid on column 5 from oldest to newest; any
    ''' exception from the sort is caught and ignored.
    ''' </summary>
    Private Sub SortByColumnAscending(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateAscendingToolStripMenuItem.Click
        RunDeviceSync(Nothing, Nothing)
        Try
            DataGridView1.Sort(DataGridView1.Columns(5), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try
    End Sub
End Class
