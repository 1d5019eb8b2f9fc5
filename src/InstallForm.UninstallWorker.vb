' Uninstalls the Android packages selected in the grid, in a background worker, by sending adb
' commands to a hidden cmd.exe and reading back its output line by line. UninstallPackages runs on
' the worker thread, writes each row's status into column 6 through the _dataGridUpdater delegate,
' and reports how the run ended by setting DataGridView1.Tag to "Finish", "DeviceNotFound" or
' "MuchDevice". OnUninstallCompleted then reads that tag, re-enables the UI, shows the matching
' message or summary and clears the tag. ProgressTimer ticks feed _elapsedSeconds, which the
' summary turns into hours, minutes and seconds.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Partial Public Class InstallForm
    Inherits Form

    ''' <summary>
    ''' Sends commands to the console through redirected stdin. Each step writes "exit" last, so the
    ''' output stream reaches its end and the read loops finish.
    ''' </summary>
    Private Sub UninstallPackages(ByVal e As [Object], ByVal o As DoWorkEventArgs) Handles Uninstaller.DoWork
        Dim P1 As New Process()
        P1.StartInfo.CreateNoWindow = True
        P1.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        P1.StartInfo.WorkingDirectory = My.Settings.ADBpath
        P1.StartInfo.RedirectStandardInput = True
        P1.StartInfo.RedirectStandardOutput = True
        P1.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        P1.StartInfo.UseShellExecute = False
        P1.Start()

        Dim oStreamReader As StreamReader = P1.StandardOutput
        Dim oStreamWriter As StreamWriter = P1.StandardInput

        ' Builds the command prefix. With a serial, for example abc, a package com.x becomes "adb
        ' -s abc uninstall com.x". Without one, adb targets its only device.
        Dim data As String = If(DeviceClass.deviceSerial = "", "adb uninstall ", "adb -s " & DeviceClass.deviceSerial & " uninstall ")
        If DataGridView1.Rows.Count > 0 Then
            ' Clears the old status of the first selected row before the run starts.
            DataGridView1.SelectedRows(0).Cells(6).Value = Nothing
            Dim count As Single = 0
            Dim l As String = "Not Found"
            ' With no fixed serial, the connected devices are counted first. More than one device
            ' line jumps straight to the device-count check and ends the run.
            If DeviceClass.deviceSerial = "" Then
                oStreamWriter.WriteLine("adb devices")
                ' The extra marker line is echoed by the console, and the loop below stops at the
                ' first output line that ends with it. That keeps the scan from running past the
                ' device listing.
                oStreamWriter.WriteLine("ZENMEVEL")
                oStreamWriter.WriteLine("exit")

                While Not oStreamReader.EndOfStream
                    Dim m As String = oStreamReader.ReadLine()
                    ' adb lists each attached device as "serial<TAB>device". So a line ending in
                    ' "device" is counted, and the last one found is kept in l.
                    If m.EndsWith("device") Then
                        count += 1
                        l = m
                    End If
                    If m.EndsWith("ZENMEVEL") Then
                        Exit While
                    End If
                End While
                If count > 1 Then
                    GoTo CheckDeviceCount
                End If
            Else
                ' With a known serial, the device is assumed present and the line is made up in
                ' the same "serial device" form, so the next check passes.
                oStreamWriter.WriteLine("exit")
                l = DeviceClass.deviceSerial & " device"
            End If

            If l.EndsWith("device") Then
                ' A colon in the serial (host:port) is taken to mean a Wi-Fi connection. Any other
                ' serial is reported as USB.
                If InStr(l, ":", CompareMethod.Text) > 0 Then
                    Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
                End If
                _outputTextBox.Text += GetLocalizedText("StartVar", "Started in") & " " & "[" & TimeString & "]" & vbCrLf
                ' The counters and elapsed time are reset before the loop. ProgressTimer adds to
                ' _elapsedSeconds while the run lasts.
                _selectedCount = 0
                _attemptCount = 0
                _elapsedSeconds = 0

                For i = 0 To DataGridView1.Rows.Count - 1
                    ' _stopRequested is checked before each row. Once it is set, the loop ends,
                    ' but the run still counts as finished.
                    If Not _stopRequested Then
                        ' Only rows whose status cell (column 6) is selected are processed.
                        If DataGridView1.Item(6, i).Selected Then
                            _selectedCount += 1
                            _attemptCount += 1

                            ' Without a fixed serial, the console is restarted and the device list
                            ' is checked again for every package. A device that is unplugged
                            ' partway through then ends the run as not found, and a second device
                            ' ends it as too many.
                            If DeviceClass.deviceSerial.Length = 0 Then
                                P1.Close()
                                P1.Start()
                                oStreamReader = P1.StandardOutput
                                oStreamWriter = P1.StandardInput

                                count = 0
                                oStreamWriter.WriteLine("adb devices")
                                oStreamWriter.WriteLine("exit")
                                l = "Not Found"
                                While Not oStreamReader.EndOfStream
                                    Dim m As String = oStreamReader.ReadLine()
                                    If m.EndsWith("device") Then
                                        count += 1
                                        l = m
                                    End If
                                    ' This read stops at the echoed "exit" command line, or at the
                                    ' end of the stream.
                                    If m.EndsWith("exit") Then
                                        Exit While
                                    End If
                                End While
                                P1.WaitForExit()
                                If count > 1 Then
                                    GoTo CheckDeviceCount
                                End If
                            Else
                                l = DeviceClass.deviceSerial & " device"
                            End If

                            If Not l.EndsWith("device") Then
                                GoTo ADBDeviceNotFound
                            End If

                            Invoke(_statusUpdater, i, GetLocalizedText("UninstallStatusTask", "Uninstalling"))
                            Invoke(_dataGridUpdater, 6, i, GetLocalizedText("UninstallingVar", "Uninstalling..."))
                            Dim packageName As String = Nothing
                            If InstallToolStripMenuItem.Checked Then
                                ' With InstallToolStripMenuItem checked, the package name comes
                                ' from RenameClass.PackageName applied to the row's tooltip.
                                ' Otherwise the tooltip text is used as it stands.
                                packageName = RenameClass.PackageName(DataGridView1.Item(1, i).ToolTipText)
                            Else
                                packageName = DataGridView1.Item(1, i).ToolTipText
                            End If
                            ' Only names made of letters, digits, underscores and dots reach the
                            ' command line. Anything else is dropped, and the row is marked
                            ' Failure without running adb.
                            If Not packageName = Nothing AndAlso Not Regex.IsMatch(packageName, "^[A-Za-z0-9_.]+$") Then
                                packageName = Nothing
                            End If

                            If Not packageName = Nothing Then
                                ' Each package gets its own console run that carries just one
                                ' uninstall command and "exit".
                                P1.Start()

                                _outputTextBox.Text += "[" & TimeString & "]" & " < " & GetLocalizedText("UninstallStatusTask", "Uninstalling") & " " & DataGridView1.Item(1, i).Value & " | "

                                Dim oStreamReader2 As StreamReader = P1.StandardOutput
                                Dim oStreamWriter2 As StreamWriter = P1.StandardInput

                                oStreamWriter2.WriteLine(data & packageName)
                                oStreamWriter2.WriteLine("exit")
                                Dim s As String
                                ' The first output line that is exactly "Success", "Failure" or
                                ' the echoed "exit" decides the row's result. "exit" counts as
                                ' failure because adb printed neither verdict.
                                While Not oStreamReader2.EndOfStream
                                    s = oStreamReader2.ReadLine
                                    If s = "Success" Then
                                        Invoke(_dataGridUpdater, 6, i, GetLocalizedText("UninstalledVar", "Uninstalled"))
                                        _outputTextBox.Text += GetLocalizedText("SuccessVar", "Success")
                                        Exit While
                                    ElseIf s = "Failure" Then
                                        Invoke(_dataGridUpdater, 6, i, GetLocalizedText("FailureVar", "Failure"))
                                        _outputTextBox.Text += GetLocalizedText("FailureVar", "Failure")
                                        Exit While
                                    ElseIf s = "exit" Then
                                        Invoke(_dataGridUpdater, 6, i, GetLocalizedText("FailureVar", "Failure"))
                                        _outputTextBox.Text += GetLocalizedText("FailureVar", "Failure")
                                        Exit While
                                    End If
                                End While
                                P1.WaitForExit()
                                _outputTextBox.Text = _outputTextBox.Text & " > [" & TimeString & "]" & vbCrLf
                            Else
                                Invoke(_dataGridUpdater, 6, i, GetLocalizedText("FailureVar", "Failure"))
                            End If
                            ' If the stream ended without any of those lines, the cell still reads
                            ' "Uninstalling...". It is then blanked, so that row is counted as
                            ' neither success nor failure.
                            If DataGridView1.Item(6, i).Value = GetLocalizedText("UninstallingVar", "Uninstalling...") Then
                                Invoke(_dataGridUpdater, 6, i, "")
                            End If
                        End If
                    Else
                        Exit For
                    End If
                Next
                _outputTextBox.Text += GetLocalizedText("FinishVar", "Finished in") & " " & "[" & TimeString & "]" & vbCrLf & vbCrLf
                ' The tag is the only channel that tells the completion handler the outcome.
                DataGridView1.Tag = "Finish"
            Else
ADBDeviceNotFound:
                DataGridView1.Tag = "DeviceNotFound"
            End If
' This label is reached by a jump from either device check, and also by falling through after a
' normal run. The tag is overwritten only when more than one device was seen.
CheckDeviceCount:
            If count > 1 Then
                DataGridView1.Tag = "MuchDevice"
            End If
        Else
            ' An empty grid only closes the console, and no tag is set.
            oStreamWriter.WriteLine("exit")
        End If
        P1.Close()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread when the worker finishes. It does nothing if the form has been hidden.
    ''' </summary>
    Private Sub OnUninstallCompleted(ByVal e As Object, ByVal o As RunWorkerCompletedEventArgs) Handles Uninstaller.RunWorkerCompleted
        If Visible Then

            ' The drive is taken from the first two characters of the Windows directory, for
            ' example "C:". A failed delete is ignored.
            Dim file As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\UnInstall.temp"
            If My.Computer.FileSystem.FileExists(file) Then
                Try
                    My.Computer.FileSystem.DeleteFile(file)
                Catch ex As Exception

                End Try
            End If
            DataGridView1.Enabled = True
            ADBToolStripMenuItem.Enabled = True
            OptionsToolStripMenuItem.Enabled = True
            ModeToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            phoneBTN.Enabled = True
            FolderBTN.Enabled = True
            apkBTN.Enabled = True
            HistoryBTN.Enabled = True

            Label1.Text = Nothing
            ProgressTimer.Enabled = False
            UpdateInstallButtonText(Nothing, Nothing)

            ' Each tag branch clears the tag first, so a later run starts clean.
            If DataGridView1.Tag = "DeviceNotFound" Then
                DataGridView1.Tag = Nothing
                Invoke(_updateConnectionHandler, "disconnect", "disconnect")
                ShowMessageDialog(Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & vbCrLf & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
            ElseIf DataGridView1.Tag = "MuchDevice" Then
                DataGridView1.Tag = Nothing
                Invoke(_updateConnectionHandler, "moreDevice", "moreDevice")
                ' For several devices, the form's own tag and the wireless menu item's tag are
                ' also cleared.
                Tag = Nothing
                ADBWirelessToolStripMenuItem.Tag = Nothing
                ShowMessageDialog(Text, GetLocalizedText("MuchDeviceVar", "More than one device connected !"))
            ElseIf DataGridView1.Tag = "Finish" Then
                DataGridView1.Tag = Nothing
                Dim executeCount As Integer = 0
                Dim failureCount As Integer = 0
                ' Counts only the selected rows. "Uninstalled" counts as success, and any other
                ' non-empty status counts as failure.
                For i = 0 To DataGridView1.SelectedRows.Count - 1
                    If DataGridView1.SelectedRows(i).Cells(6).Value = GetLocalizedText("UninstalledVar", "Uninstalled") Then
                        executeCount += 1
                    ElseIf Not DataGridView1.SelectedRows(i).Cells(6).Value = GetLocalizedText("UninstalledVar", "Uninstalled") And Not DataGridView1.SelectedRows(i).Cells(6).Value = Nothing Then
                        failureCount += 1
                    End If
                Next
                ' Worked example: 3725 ticks gives hs = 1, remain = 125, ms = 5 (seconds) and ds =
                ' 2 (minutes), so the text reads "1 hour(s) and 2 minute(s) and 5 second(s)". Zero
                ' ticks gives "less than 1 second".
                Dim hs As Integer = _elapsedSeconds \ 3600
                Dim remain As Integer = _elapsedSeconds Mod 3600
                Dim ms As Integer = remain Mod 60
                Dim ds As Integer = remain \ 60
                Dim str As String = Nothing
                If hs > 0 Then
                    str += hs.ToString & " " & GetLocalizedText("HourVar", "hour(s) and") & " "
                End If
                If ds > 0 Then
                    str += ds.ToString & " " & GetLocalizedText("MinuteVar", "minute(s) and") & " "
                End If
                If ms > 0 Then
                    str += ms.ToString & " " & GetLocalizedText("SecondsVar", "second(s)") & " "
                End If
                If str = Nothing Then
                    str = " " & GetLocalizedText("LessThanSecondVar", "less than 1 second")
                End If
                ProgressTimer.Enabled = False

                Dim mess As String = executeCount + failureCount & " " & GetLocalizedText("PackageUninstalledVar", "Package(s) uninstalled in") & " " & str & vbCrLf & GetLocalizedText("SuccessUninstallVar", "Success uninstallations :") & " " & executeCount.ToString & vbCrLf & GetLocalizedText("FailureUninstallVar", "Failure uninstallations :") & " " & failureCount.ToString & vbCrLf & GetLocalizedText("ForMoreVar", "For more details please see log, Open it now ?")
                Dim forcus As Boolean = True
                ' When ShowFinishFocus is on and the form already has focus, no dialog or
                ' notification is shown. The label below is still updated.
                If My.Settings.ShowFinishFocus And ContainsFocus Then
                    forcus = False
                End If
                ' Mode 1 shows a modal message. Mode 2 shows a non-modal notification. Any other
                ' mode shows nothing.
                If My.Settings.ShowFinishMode = 1 And forcus Then
                    MessageForm.Close()
                    MessageForm.RightToLeft = RightToLeft
                    MessageForm.Text = Text
                    MessageForm.MessageBody.Text = mess
                    MessageForm.Tag = "1,Install"
                    MessageForm.ShowDialog(Me)

                    ' Checked after the modal dialog closes: the log opens only if the grid's tag
                    ' then reads "Yes".
                    If DataGridView1.Tag = "Yes" Then
                        ShowLogToolStripMenuItem_Click(Nothing, Nothing)
                    End If
                ElseIf My.Settings.ShowFinishMode = 2 And forcus Then
                    NotificationForm.Close()
                    NotificationForm.RightToLeft = RightToLeft
                    NotificationForm.NotifText.Text = mess
                    NotificationForm.SenderForm = Me
                    NotificationForm.Show()
                End If
                Label1.Text = GetLocalizedText("SuccessUninstallVar", "Success uninstallations :") & " " & executeCount.ToString & vbCrLf & GetLocalizedText("FailureUninstallVar", "Failure uninstallations :") & " " & failureCount.ToString
            End If

            ' Cleared again here whatever the outcome, including an unrecognised tag.
            DataGridView1.Tag = Nothing

            DataGridView1.Refresh()
            ' Scrolls the grid to the first row whose column 0 is selected.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Item(0, i).Selected Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the details dialog for the first selected row, passing its column 1 tooltip through
    ''' the dialog's Tag.
    ''' </summary>
    Private Sub OpenHandleForm(ByVal e As Object, ByVal o As EventArgs) Handles DetailsToolStripMenuItem.Click
        HandleForm.Close()
        HandleForm.Tag = DataGridView1.SelectedRows(0).Cells(1).ToolTipText
        HandleForm.LabelName.Tag = 1
        HandleForm.RightToLeft = RightToLeft
        HandleForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Lists the display names of the rows selected in column 1, one per line, in the log window.
    ''' The caret is placed at the start.
    ''' </summary>
    Private Sub ShowAppList(ByVal e As Object, ByVal o As EventArgs) Handles ExportListToolStripMenuItem.Click
        LogForm.logText.Text = Nothing
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item(1, i).Selected Then
                LogForm.logText.Text += getName(DataGridView1.Item(1, i).Value) & vbCrLf
            End If
        Next
        LogForm.Text = GetLocalizedText("LogTitleApps", "List of Apps")
        LogForm.logText.SelectionStart = 0
        LogForm.logText.SelectionLength = 0
        LogForm.logText.Select()
        LogForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Cuts a trailing version from a name: it returns the text before the first space that is
    ''' followed by "v" and a digit. For example, "My Tool v2.0" becomes "My Tool". The loop stops
    ''' five characters before the end, so "App v1" comes back unchanged, as does any name shorter
    ''' than five characters.
    ''' </summary>
    Public Function getName(ByVal name As String)
        For i = 0 To name.Length - 5
            If name(i) = " " Then
                If name(i + 1) = "v" And IsNumeric(name(i + 2)) Then
                    Return Mid(name, 1, i)
                End If
            End If
        Next
        Return name
    End Function

    Private Sub SelectAllRows(ByVal e As Object, ByVal o As EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Each ProgressTimer tick adds one to the elapsed count that the summary formats as seconds.
    ''' </summary>
    Private Sub OnElapsedTick(ByVal e As Object, ByVal o As EventArgs) Handles ProgressTimer.Tick
        _elapsedSeconds += 1
    End Sub

    Private Sub HandleNoOp(ByVal e As Object, ByVal o As EventArgs) Handles UninstallerToolStripMenuItem.Click

    End Sub
End Class
