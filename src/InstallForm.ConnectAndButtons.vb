' Connects to an Android device through adb and loads, queues and starts installs of APK files in
' the install form's grid. ConnectDevice runs on the AutoConnect worker and reports status to the
' UI through delegates. When it finishes, OnConnectCompleted may start a pending install or the
' poll timer, depending on the Tag of the wireless menu item. Folder, file-picker and drag-drop
' handlers each add grid rows that show the file name and keep the full path in the cell's
' tooltip. StartInstall later reads those tooltips back into a temp list that the Installer worker
' uses.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading

Partial Public Class InstallForm
    Inherits Form

    ''' <summary>
    ''' Runs on a worker thread, so every UI change goes through Me.Invoke. The status handler is
    ''' given a state key ("Connecting...", "connected", "disconnect", "moreDevice") and a display
    ''' text. Under On Error Resume Next, a failing step is skipped. For example, if adb cannot
    ''' start, no output is read, result stays "Not Found" and the flow falls to the disconnect
    ''' branches.
    ''' </summary>
    Private Sub ConnectDevice(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles AutoConnect.DoWork
        On Error Resume Next
        Dim Threading
        Dim DoMac As Boolean = False
        Me.Invoke(_buttonEnableDelegate, False)
        Me.Invoke(_updateConnectionHandler, "Connecting...", "Connecting...")
        Dim adbCMD As Process = New Process
        ' Commands are typed into a hidden cmd.exe over redirected stdin, running in the
        ' configured adb folder, rather than running adb directly.
        adbCMD.StartInfo = New ProcessStartInfo(Environ("Windir") & "\System32\cmd.exe")
        With adbCMD.StartInfo
            .CreateNoWindow = True
            .WorkingDirectory = My.Settings.ADBpath
            .RedirectStandardInput = True
            .RedirectStandardOutput = True
            .StandardOutputEncoding = System.Text.Encoding.UTF8
            .UseShellExecute = False
        End With
        ' Close releases the previous run so the same Process object, with its StartInfo, can be
        ' started again; the same Close/Start pair is repeated before each later batch of
        ' commands.
        adbCMD.Close()
        adbCMD.Start()
        Dim CMDout As System.IO.StreamReader = adbCMD.StandardOutput
        Dim CMDin As System.IO.StreamWriter = adbCMD.StandardInput
        CMDin.WriteLine("adb devices")
        ' Writing exit makes cmd end, so the output stream reaches its end and WaitForExit
        ' returns.
        CMDin.WriteLine("exit")
        Dim result As String = "Not Found"
        Do While CMDout.EndOfStream = False
            Dim value As String = CMDout.ReadLine
            ' Device lines in the listing end in "device", e.g. "emulator-5554<TAB>device", while
            ' the header line does not. Only the last matching line is kept.
            If value.EndsWith("device") Then result = value
            ' A line ending in "exit" is the echo of the exit command, so nothing after it belongs
            ' to the adb listing.
            If value.EndsWith("exit") Then Exit Do
        Loop
        adbCMD.WaitForExit()
        If result.EndsWith("device") Then
            If InStr(result, ":", CompareMethod.Text) > 0 Then
                Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
            Else
                Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
            End If
        Else
            ' With no device found and mode 1 plus a host name, adb connect is tried to that host.
            ' Double quotes are stripped so the host stays one quoted argument.
            If My.Settings.ConnectMode = 1 And My.Settings.HostName <> Nothing Then
                adbCMD.Close()
                adbCMD.Start()
                CMDout = adbCMD.StandardOutput
                CMDin = adbCMD.StandardInput
                CMDin.WriteLine("adb connect """ & Replace(My.Settings.HostName, """", "") & """")
                CMDin.WriteLine("exit")
                Dim resulte As String = Nothing
                Do While CMDout.EndOfStream = False
                    resulte = CMDout.ReadLine
                    ' adb answers "connected to …" or "already connected to …" on success and
                    ' "unable to connect …" on failure. The echoed exit line ends the read when
                    ' neither appears.
                    If resulte.StartsWith("already") Or resulte.StartsWith("connected") Then
                        Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
                        Exit Do
                    ElseIf resulte.StartsWith("unable") Or resulte.EndsWith("exit") Then
                        Me.Invoke(_updateConnectionHandler, "disconnect", "disconnect")
                        Exit Do
                    End If
                Loop
                adbCMD.WaitForExit()
            Else
                ' Mode 2 with a MAC address takes the host from MacAddressClass.MacConnect.
                ' Otherwise the stored adbWireless host is used. With neither set, the connect
                ' step is skipped entirely and control falls through to the final device check.
                If (My.Settings.ConnectMode = 2 And My.Settings.MacAddress <> "") Then
                    DoMac = True
                Else
                    If My.Settings.adbWireless <> Nothing Then
                        DoMac = False
                    Else
                        GoTo connectRoutineTCP
                    End If
                End If
                adbCMD.Close()
                adbCMD.Start()
                CMDout = adbCMD.StandardOutput
                CMDin = adbCMD.StandardInput
                Dim host As String = ""
                If DoMac = False Then
                    host = My.Settings.adbWireless
                Else
                    Threading = MacAddressClass.MacConnect(My.Settings.MacAddress)
                    host = Threading
                End If
                CMDin.WriteLine("adb connect """ & Replace(host, """", "") & """")
                CMDin.WriteLine("exit")
                Dim resulte As String = Nothing
                Do While CMDout.EndOfStream = False
                    resulte = CMDout.ReadLine
                    If resulte.StartsWith("already") Or resulte.StartsWith("connected") Then
                        Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
                        Exit Do
                    ElseIf resulte.StartsWith("unable") Or resulte.EndsWith("exit") Then
                        Me.Invoke(_updateConnectionHandler, "disconnect", "disconnect")
                        Exit Do
                    End If
                Loop
                adbCMD.WaitForExit()
connectRoutineTCP:
            End If
        End If
        ' Whatever the branch above reported, after a one-second pause the device list is read
        ' again, and this final check sets the status that remains.
        Thread.Sleep(1000)
        adbCMD.Close()
        adbCMD.Start()
        CMDout = adbCMD.StandardOutput
        CMDin = adbCMD.StandardInput
        CMDin.WriteLine("adb devices")
        CMDin.WriteLine("exit")
        Dim resultd As String = "Not Found"
        Dim DeviceCount As Integer = 0
        Do While CMDout.EndOfStream = False
            Dim value As String = CMDout.ReadLine
            ' Each device line is counted. A USB phone plus a Wi-Fi phone gives DeviceCount 2,
            ' which reports "moreDevice" and returns without a connected state.
            If value.EndsWith("device") Then resultd = value : DeviceCount += 1
            If value.EndsWith("exit") Then Exit Do
        Loop
        adbCMD.WaitForExit()
        If DeviceCount > 1 Then
            Me.Invoke(_updateConnectionHandler, "moreDevice", "moreDevice")
            Exit Sub
        End If
        If resultd.EndsWith("device") Then
            If InStr(resultd, ":", CompareMethod.Text) > 0 Then
                Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))
            Else
                Me.Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
            End If
        Else
            Me.Invoke(_updateConnectionHandler, "disconnect", "disconnect")
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after ConnectDevice ends. If the form is hidden, nothing is done and
    ''' the buttons stay disabled. The wireless menu item's Tag holds a pending action, which is
    ''' carried out only when the connect menu shows one of the two connected labels. The Tag is
    ''' cleared first so the action runs once.
    ''' </summary>
    Private Sub OnConnectCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles AutoConnect.RunWorkerCompleted
        On Error Resume Next
        If Me.Visible = False Then Exit Sub
        Me.Invoke(_buttonEnableDelegate, True)
        If AutoConnectToolStripMenuItem.Text = GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi") Or AutoConnectToolStripMenuItem.Text = GetLocalizedText("USBConnectedVar", "Connected via USB") Then
            If ADBWirelessToolStripMenuItem.Tag = "InstallTimer" Then
                ADBWirelessToolStripMenuItem.Tag = Nothing
                PollTimer.Enabled = True
            ElseIf ADBWirelessToolStripMenuItem.Tag = "Install" Then
                ADBWirelessToolStripMenuItem.Tag = Nothing
                StartInstall(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called when the favourite-folder dropdown closes. The selected item is a folder path, and
    ''' the help placeholder entry is ignored. Errors are skipped, and the combo box is hidden in
    ''' every case.
    ''' </summary>
    Private Sub LoadApksFromFolder(sender As Object, e As System.EventArgs) Handles ComboBox1.DropDownClosed
        On Error Resume Next
        Dim FolderPath As String = ComboBox1.Items(ComboBox1.SelectedIndex).ToString
        If My.Computer.FileSystem.DirectoryExists(FolderPath) = True Then
            If ComboBox1.SelectedIndex >= 0 And FolderPath <> Nothing And FolderPath <> GetLocalizedText("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings") Then
                ' InstallSub chooses between a recursive search and a search of only the top
                ' folder. The two branches otherwise add rows the same way.
                If My.Settings.InstallSub = True Then
                    Dim Search As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FolderPath)
                    Dim GetFiles() As System.IO.FileInfo = Search.GetFiles("*.apk", System.IO.SearchOption.AllDirectories)
                    For Each sFile As System.IO.FileInfo In GetFiles
                        If UninstallerToolStripMenuItem.Checked Then
                            ' In uninstaller mode, each APK goes through RenameClass.Rename, which
                            ' returns a "|"-separated string. A row is added only when the result
                            ' is non-empty and its third field (index 2) is non-empty, and that
                            ' field becomes the tooltip instead of the file path.
                            Dim ReturnValue As String = RenameClass.Rename(sFile.DirectoryName & "\" & sFile.Name)
                            If ReturnValue <> "" Then
                                Dim ValueNumbers = ReturnValue.Split("|")
                                If ValueNumbers(2) <> "" Then
                                    Me.DataGridView1.Rows.Add()
                                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = ValueNumbers(2)
                                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
                                End If
                            End If
                        Else
                            Me.DataGridView1.Rows.Add()
                            ' The tooltip carries the full path that StartInstall writes to the
                            ' install list, while the visible value is only the bare name, e.g.
                            ' "D:\Apps\game.apk" shows as "game".
                            Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = sFile.DirectoryName & "\" & sFile.Name
                            Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
                        End If
                    Next
                Else
                    Dim Search As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FolderPath)
                    Dim GetFiles() As System.IO.FileInfo = Search.GetFiles("*.apk", System.IO.SearchOption.TopDirectoryOnly)
                    For Each sFile As System.IO.FileInfo In GetFiles
                        If UninstallerToolStripMenuItem.Checked Then
                            Dim ReturnValue As String = RenameClass.Rename(sFile.DirectoryName & "\" & sFile.Name)
                            If ReturnValue <> "" Then
                                Dim ValueNumbers = ReturnValue.Split("|")
                                If ValueNumbers(2) <> "" Then
                                    Me.DataGridView1.Rows.Add()
                                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = ValueNumbers(2)
                                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
                                End If
                            End If
                        Else
                            Me.DataGridView1.Rows.Add()
                            Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = FolderPath & "\" & sFile.Name
                            Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
                        End If
                    Next
                End If
                ' Sorting happens once, after all rows are added, by the name column in ascending
                ' order.
                Me.DataGridView1.Sort(Me.DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            End If
        End If
        ComboBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Same folder scan as the favourite list, but from a folder picker and without the uninstaller
    ''' filtering. There is no error handler here.
    ''' </summary>
    Private Sub AddApksFromFolder(sender As System.Object, e As System.EventArgs) Handles FolderBTN.Click
        Dim SelectFolder As New FolderBrowserDialog()
        If SelectFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If My.Settings.InstallSub = True Then
                Dim Search As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(SelectFolder.SelectedPath)
                Dim GetFiles() As System.IO.FileInfo = Search.GetFiles("*.apk", System.IO.SearchOption.AllDirectories)
                For Each sFile As System.IO.FileInfo In GetFiles
                    Me.DataGridView1.Rows.Add()
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = sFile.DirectoryName & "\" & sFile.Name
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
                Next
            Else
                Dim Search As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(SelectFolder.SelectedPath)
                Dim GetFiles() As System.IO.FileInfo = Search.GetFiles("*.apk", System.IO.SearchOption.TopDirectoryOnly)
                For Each sFile As System.IO.FileInfo In GetFiles
                    Me.DataGridView1.Rows.Add()
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = SelectFolder.SelectedPath & "\" & sFile.Name
                    Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
                Next
            End If

            Me.DataGridView1.Sort(Me.DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

        End If
    End Sub

    ''' <summary>
    ''' Each chosen file becomes one row, and the rows are not re-sorted.
    ''' </summary>
    Private Sub AddApkFiles(sender As System.Object, e As System.EventArgs) Handles apkBTN.Click
        Dim selectapk As New OpenFileDialog()
        selectapk.Multiselect = True
        selectapk.Filter = "apk Files|*.apk"
        If selectapk.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For Each sFile As String In selectapk.FileNames
                Me.DataGridView1.Rows.Add()
                Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).ToolTipText = sFile.ToString
                Me.DataGridView1.Item(1, Me.DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(sFile.ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The phone browser opens only when no connection attempt is running. Its Tag "Install" is set
    ''' before the modal ShowDialog, with this form as owner.
    ''' </summary>
    Private Sub OpenExploreForInstall(sender As System.Object, e As System.EventArgs) Handles phoneBTN.Click
        If AutoConnect.IsBusy = False Then
            My.Forms.ExploreForm.Close()
            My.Forms.ExploreForm.Tag = "Install"
            My.Forms.ExploreForm.ShowDialog(Me)
        Else
            ShowMessageDialog(Me.Text, GetLocalizedText("WaitConnect", "Please wait"))
        End If
    End Sub

    ''' <summary>
    ''' Also called directly by OnConnectCompleted. The poll timer is stopped first so a
    ''' timer-driven start does not repeat, and nothing happens when no row is selected.
    ''' </summary>
    Private Sub StartInstall(sender As System.Object, e As System.EventArgs) Handles InstallBTN.Click
        PollTimer.Enabled = False
        If DataGridView1.SelectedRows.Count <= 0 Then Exit Sub
        Try
            My.Forms.NotificationForm.Close()
        Catch ex As Exception

        End Try
        ' While an install runs, the button reads Cancel, so a click sets the stop flag and kills
        ' the adb server instead of starting anything.
        If InstallBTN.Text = GetLocalizedText("CancelBTN", "&Cancel") Then
            _stopRequested = True
            KillAdbServer(Nothing, Nothing)
        Else
            If AutoConnect.IsBusy = False Then
                ' A new run starts only when no connect, install or uninstall is busy.
                If Installer.IsBusy = False And Uninstaller.IsBusy = False And PollTimer.Enabled = False Then

                    ' Scrolls so the first selected row in the name column is at the top of the
                    ' view.
                    For i = 0 To DataGridView1.Rows.Count - 1
                        If DataGridView1.Item(1, i).Selected = True Then
                            DataGridView1.FirstDisplayedScrollingRowIndex = i
                            Exit For
                        End If
                    Next

                    If ConnectDevice(True) = False Then Exit Sub
                    InstallBTN.Text = GetLocalizedText("CancelBTN", "&Cancel")
                    _stopRequested = False


                    If InstallToolStripMenuItem.Checked Then
                        Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
                        ' The first two characters of Windir give the system drive, e.g.
                        ' "C:\Windows" gives "C:", so the list goes under that drive's
                        ' ProgramData. The file is overwritten, not appended.
                        Dim ApkListFileTemp As New StreamWriter(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Install.temp", False)

                        ' Every row's path is written, not only the selected rows, and column 6 is
                        ' cleared on each row before the worker starts.
                        For r = 0 To DataGridView1.Rows.Count - 1
                            DataGridView1.Item(6, r).Value = Nothing
                            ApkListFileTemp.WriteLine(DataGridView1.Rows.Item(r).Cells("apkName").ToolTipText.ToString)
                        Next
                        ApkListFileTemp.Close()
                        Installer.RunWorkerAsync()
                        ' Controls that could change the grid or mode are locked while the
                        ' Installer worker runs, and ProgressTimer is started to follow progress.
                        DataGridView1.Enabled = False
                        ADBToolStripMenuItem.Enabled = False
                        OptionsToolStripMenuItem.Enabled = False
                        GoToToolStripMenuItem.Enabled = False
                        ModeToolStripMenuItem.Enabled = False
                        phoneBTN.Enabled = False
                        FolderBTN.Enabled = False
                        apkBTN.Enabled = False
                        HistoryBTN.Enabled = False
                        ProgressTimer.Enabled = True
                    Else
                        OnUninstallRequested(Nothing, Nothing)
                    End If

                Else
                    ShowMessageDialog(Me.Text, GetLocalizedText("WaitConnect", "Please wait"))
                End If
            ElseIf Not Me.Tag = "Install" And Not Me.Tag = "InstallTimer" And Not Me.Tag = "DragInstall" Then
                ShowMessageDialog(Me.Text, GetLocalizedText("WaitConnect", "Please wait"))
            End If
        End If
    End Sub

    Private Sub ExitClick(sender As System.Object, e As System.EventArgs) Handles BackBTN.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts only when the grid has rows and a selection. A right click shows the context menu at
    ''' the cursor only while the install button is enabled. A middle click toggles the clicked
    ''' row's selection, and header clicks (row index -1) are ignored.
    ''' </summary>
    Private Sub GridCellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If (DataGridView1.RowCount > 0 And DataGridView1.SelectedRows.Count > 0) Then
            ContextMenuStrip1.RightToLeft = Me.RightToLeft
            If e.Button = Windows.Forms.MouseButtons.Right And InstallBTN.Enabled = True Then
                ContextMenuStrip1.Show(MousePosition)
            End If
            If e.Button = Windows.Forms.MouseButtons.Middle Then
                If e.RowIndex >= 0 Then
                    DataGridView1.Rows(e.RowIndex).Selected = Not DataGridView1.Rows(e.RowIndex).Selected
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only dropped files whose extension is ".apk", in any letter case, are added. The button text
    ''' is refreshed after each added row.
    ''' </summary>
    Private Sub HandleFileDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        DragInstallLBL.Visible = False
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        Dim filePath As Object
        For Each filePath In e.Data.GetData(DataFormats.FileDrop)
            If System.IO.Path.GetExtension(filePath).ToLower = ".apk" Then
                DataGridView1.Rows.Add()
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).ToolTipText = filePath.ToString
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(filePath.ToString)
                UpdateInstallButtonText(Nothing, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every drag is accepted here so the drop event fires, and filtering happens in
    ''' HandleFileDrop.
    ''' </summary>
    Private Sub HandleDragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub IgnoreMouseEvent(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
    End Sub

    ''' <summary>
    ''' The install button follows whether rows exist, but it is left alone while a worker runs so
    ''' its Cancel role is kept.
    ''' </summary>
    Private Sub GridRowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        If Installer.IsBusy = False And Uninstaller.IsBusy = False Then
            InstallBTN.Enabled = DataGridView1.Rows.Count > 0
        End If
        If InstallToolStripMenuItem.Checked Then
            If LoadInfoToolStripMenuItem.Checked Then
                ' In install mode with info loading on, the index of the last row is queued and
                ' RefreshTimer started. Rows here are added one at a time, so that index is the
                ' new row.
                GetInfoList.Items.Add(DataGridView1.Rows.Count - 1)
                RefreshTimer.Enabled = True
            End If
        End If
        ' The delegate is invoked only while the form is visible.
        If Me.Visible Then
            If DataGridView1.Rows.Count > 0 Then
                Me.Invoke(_buttonEnableDelegate, True)
            Else
                Me.Invoke(_buttonEnableDelegate, False)
            End If
        End If
    End Sub

    Private Sub GridRowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        If Installer.IsBusy = False And Uninstaller.IsBusy = False Then
            InstallBTN.Enabled = DataGridView1.Rows.Count > 0
        End If
        ' Emptying the grid also clears the info-loading menu item's Tag.
        If DataGridView1.Rows.Count = 0 Then LoadInfoToolStripMenuItem.Tag = ""
    End Sub
End Class
