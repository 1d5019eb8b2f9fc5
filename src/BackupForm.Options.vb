' Handles the backup form's menus, saving each option to My.Settings as soon as it changes, and
' runs adb through a hidden cmd.exe to stop the adb server, find a device and test for root.
' RefreshDeviceState is the main path: it refuses to start while AutoConnect or rootAutoWorker is
' busy, then calls EnsureDeviceConnected, then starts rootAutoWorker. EnsureDeviceConnected and
' IsRootGranted share the deviceSerial field, and IsRootGranted builds its adb command from it.
' Status reaches the form through Invoke with _connectionUpdater and _rootUpdater, each passed a
' status keyword and display text.
Imports apkOrganize.DeviceClass

Partial Public Class BackupForm
    Inherits Form

    ''' <summary>
    ''' _connectionUpdater and _rootUpdater are invoked below with two strings, a status keyword and
    ''' display text, which matches the two-string signatures declared here.
    ''' </summary>
    Public Delegate Sub UpdateConnectionDelegate(Status As String, Text As String)
    Public Delegate Sub UpdateCheckBoxDelegate(ColIndex As Integer, RowIndex As Integer, Checked As String)
    Public Delegate Sub UpdateRootDelegate(ByVal Status As String, ByVal Text As String)

    Public Delegate Sub UpdateDataGridDelegate(ByVal Colndex As Integer, ByVal RowIndex As Integer, ByVal Value As String)
    Public Delegate Sub ButtonEnableDelegate(ByVal Valu As Boolean)
    Public Delegate Sub ShowFormDDelegate(ByVal ItemN As Integer)
    Public Delegate Sub UpdateStatusDelegate(ByVal CurrentIndex As Integer, ByVal Task As String)

    ''' <summary>
    ''' The dialog opens at the path the menu item currently shows, and that text is replaced with
    ''' the chosen path only when the user presses OK.
    ''' </summary>
    Private Sub SelectBackupDirectory(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChooseToolStripMenuItem.Click
        Dim FBD As New FolderBrowserDialog
        FBD.SelectedPath = ChooseToolStripMenuItem.Text
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ChooseToolStripMenuItem.Text = FBD.SelectedPath.ToString
            My.Settings.BackupDirectory = FBD.SelectedPath.ToString
            My.Settings.Save()

            Dim I As Integer
            ' Recomputes each row's backup date from the folder named by column 0's package under
            ' the new directory.
            For I = 0 To DataGridView1.Rows.Count - 1
                ' Column 0's ToolTipText names the package folder; with directory D:\Backups and
                ' tooltip com.app, it checks D:\Backups\com.app and puts that folder's creation
                ' time in column 1.
                If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory + "\" + DataGridView1.Item(0, I).ToolTipText) Then
                    DataGridView1.Item(1, I).Value = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory + "\" + DataGridView1.Item(0, I).ToolTipText).CreationTime.ToString
                Else
                    ' Clears the date left over from the old directory when the package has no
                    ' folder under the new one.
                    DataGridView1.Item(1, I).Value = Nothing
                End If
            Next
        End If
    End Sub

    Private Sub RefreshDeviceState(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunToolStripMenuItem.Click
        If AutoConnect.IsBusy Then
            ' A Tag of "1" makes the busy case exit silently instead of telling the user to wait.
            If Not RunToolStripMenuItem.Tag = "1" Then
                ShowMessage(Me.Text, LangV("WaitConnect", "Please wait"))
            End If
            Exit Sub
        Else
            If rootAutoWorker.IsBusy Then Exit Sub
        End If

        ' Passing True clears the remembered serial, so the device list is checked again and a
        ' choice may be offered; nothing else runs if no device is found.
        If EnsureDeviceConnected(True) = False Then Exit Sub

        ' The form shows the requesting state before the worker starts, so the user sees feedback
        ' while the check runs.
        Invoke(_rootUpdater, "ROOT", LangV("CheckingRoot", "Requesting ROOT...")) : AutoConnectToolStripMenuItem.Image = ApkOrganize.AppResources.ConnectingImage()

        rootAutoWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' ADBROOT follows the menu item's check state at the moment of the click and is saved right
    ''' away.
    ''' </summary>
    Private Sub OnAutoRootChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoToolStripMenuItem.Click
        If AutoToolStripMenuItem.Checked Then
            My.Settings.ADBROOT = True

        Else : My.Settings.ADBROOT = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub ShowWirelessForm(sender As System.Object, e As System.EventArgs) Handles ADBWirelessToolStripMenuItem.Click
        ' Closing first means the default instance is not visible when ShowDialog is called, since
        ' ShowDialog throws on a form that is already visible; it also takes this form's
        ' right-to-left setting.
        WirelessForm.Close() : WirelessForm.RightToLeft = RightToLeft
        WirelessForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' A middle click inside the grid's bounds flips auto-scroll, but only while the grid is
    ''' disabled; the bounds test uses form coordinates and counts the edges as inside.
    ''' </summary>
    Private Sub OnGridMiddleButtonToggle(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
                If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                    If Not DataGridView1.Enabled Then
                        AutoScrollToolStripMenuItem.Checked = Not AutoScrollToolStripMenuItem.Checked
                        ' Calls the menu's click handler directly so the new state is saved the
                        ' same way as a normal click.
                        SaveAutoScrollSetting(Nothing, Nothing)

                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' While the grid is disabled, the wheel over its area scrolls three rows per notch, up when
    ''' Delta is positive and down otherwise.
    ''' </summary>
    Private Sub ScrollGridByWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
            If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                If Not DataGridView1.Enabled Then
                    If e.Delta > 0 Then
                        ' The guard keeps the index from going negative: from 3 it moves to 0, but
                        ' from 2 or less it does not move.
                        If DataGridView1.FirstDisplayedScrollingRowIndex > 2 Then DataGridView1.FirstDisplayedScrollingRowIndex -= 3
                    Else
                        ' With 10 rows, a first visible row of 5 moves to 8, but 6 or more stays,
                        ' so the jump never passes the last rows.
                        If DataGridView1.FirstDisplayedScrollingRowIndex < DataGridView1.Rows.Count - 4 Then DataGridView1.FirstDisplayedScrollingRowIndex += 3
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub SaveAutoScrollSetting(sender As System.Object, e As System.EventArgs) Handles AutoScrollToolStripMenuItem.Click
        My.Settings.AutoScroll = AutoScrollToolStripMenuItem.Checked : My.Settings.Save()

    End Sub

    Private Sub NoOpHandler(sender As Object, e As System.EventArgs) Handles ADBROOTToolStripMenuItem.Click
    End Sub

    Private Sub SelectAllRows(sender As System.Object, e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' The keep, clear and move items pass DataGridView1 to ManageDataGridClass, which does the row
    ''' work.
    ''' </summary>
    Private Sub KeepSelectedRows(sender As System.Object, e As System.EventArgs) Handles KeepToolStripMenuItem3.Click
        ManageDataGridClass.KeepSelected(DataGridView1)
    End Sub

    Private Sub ClearSelectedRows(sender As System.Object, e As System.EventArgs) Handles ClearToolStripMenuItem3.Click
        ManageDataGridClass.ClearSelected(DataGridView1)
    End Sub

    Private Sub MoveSelectedRowsUp(sender As System.Object, e As System.EventArgs) Handles MoveToTopToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedUp(DataGridView1)
    End Sub

    Private Sub MoveSelectedRowsDown(sender As System.Object, e As System.EventArgs) Handles MoveToDownToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedDown(DataGridView1)
    End Sub

    Private Sub ClearGridRows(sender As System.Object, e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' The three finish-mode items act as a radio group: each handler sets all three checks so only
    ''' one is checked, and saves 1 for popup, 2 for notification or 0 for off.
    ''' </summary>
    Private Sub SetPopupFinishMode(sender As System.Object, e As System.EventArgs) Handles PopupWindowToolStripMenuItem.Click
        PopupWindowToolStripMenuItem.Checked = True
        NotificationToolStripMenuItem.Checked = False
        OffToolStripMenuItem.Checked = False

        My.Settings.ShowFinishMode = 1
        My.Settings.Save()

    End Sub

    Private Sub SetNotificationFinishMode(sender As System.Object, e As System.EventArgs) Handles NotificationToolStripMenuItem.Click
        PopupWindowToolStripMenuItem.Checked = False
        NotificationToolStripMenuItem.Checked = True
        OffToolStripMenuItem.Checked = False

        My.Settings.ShowFinishMode = 2
        My.Settings.Save()
    End Sub

    Private Sub SetFinishModeOff(sender As System.Object, e As System.EventArgs) Handles OffToolStripMenuItem.Click
        PopupWindowToolStripMenuItem.Checked = False
        NotificationToolStripMenuItem.Checked = False
        OffToolStripMenuItem.Checked = True

        My.Settings.ShowFinishMode = 0
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The dialog opens at the saved color, and the setting changes only when the user presses OK;
    ''' On Error Resume Next lets execution go on past any error.
    ''' </summary>
    Private Sub ChooseNotifForeColor(sender As System.Object, e As System.EventArgs) Handles TextColorToolStripMenuItem.Click
        On Error Resume Next : Dim CD As New ColorDialog
        CD.Color = My.Settings.NotifForeColor
        If CD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            My.Settings.NotifForeColor = CD.Color
        End If
        Exit Sub
    End Sub

    Private Sub ChooseNotifBackColor(sender As System.Object, e As System.EventArgs) Handles BackgroundColorToolStripMenuItem.Click
        On Error Resume Next : Dim CD As New ColorDialog
        CD.Color = My.Settings.NotifBackColor
        If CD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            My.Settings.NotifBackColor = CD.Color
        End If
        Exit Sub
    End Sub


    Private Sub SaveShowFinishFocus(sender As System.Object, e As System.EventArgs) Handles JustWhenRunningInBackgroundToolStripMenuItem.Click
        My.Settings.ShowFinishFocus = JustWhenRunningInBackgroundToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub



    Private Sub IgnoreEvent(sender As System.Object, e As System.EventArgs) Handles ADBToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Starts a hidden cmd.exe in the ADB folder and types the kill command on its input; Close
    ''' releases the process object without waiting for cmd, and any exception is caught and
    ''' ignored.
    ''' </summary>
    Private Sub KillAdbServer(sender As System.Object, e As System.EventArgs) Handles KillADBToolStripMenuItem.Click
        Try
            Dim Process As New Process
            Process.StartInfo.CreateNoWindow = True
            Process.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            Process.StartInfo.WorkingDirectory = My.Settings.ADBpath
            Process.StartInfo.RedirectStandardInput = True
            Process.StartInfo.RedirectStandardOutput = True
            Process.StartInfo.UseShellExecute = False
            Process.Start()
            Dim sOut As IO.StreamReader = Process.StandardOutput
            Dim sIn As IO.StreamWriter = Process.StandardInput
            sIn.WriteLine("adb kill-server")
            Process.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveSkipLibSetting(sender As System.Object, e As System.EventArgs) Handles SkipLibFolderToolStripMenuItem.Click
        My.Settings.SkipLib = SkipLibFolderToolStripMenuItem.Checked : My.Settings.Save()
    End Sub

    Private Sub SaveSkipCacheSetting(sender As System.Object, e As System.EventArgs) Handles SkipCacheFolderToolStripMenuItem.Click
        My.Settings.SkipCache = SkipCacheFolderToolStripMenuItem.Checked : My.Settings.Save()
    End Sub

    '''''''''''''''''''''''''' ROOT
    Private Function IsRootGranted() As Object
        ' Checks for root by listing /system/xbin/su on the selected device and returns the result
        ' as a Boolean boxed in Object; it also reports the outcome through _rootUpdater.
        Dim HasError As Boolean = False
        Dim ProcessADB As New Process
        ProcessADB.StartInfo.CreateNoWindow = True
        ProcessADB.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        ProcessADB.StartInfo.WorkingDirectory = My.Settings.ADBpath
        ProcessADB.StartInfo.RedirectStandardInput = True
        ProcessADB.StartInfo.RedirectStandardOutput = True
        ProcessADB.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        ProcessADB.StartInfo.UseShellExecute = False
        ProcessADB.Close()

        ProcessADB.Start()
        Dim sOut As IO.StreamReader = ProcessADB.StandardOutput
        Dim sIn As IO.StreamWriter = ProcessADB.StandardInput

        ' Quotes are removed from the serial so that wrapping it in quotes on the command line
        ' stays well formed.
        sIn.WriteLine("adb -s """ & deviceSerial.Replace("""", "") & """ shell ls /system/xbin/su")
        ' Sending exit makes cmd end, so the output stream reaches its end and the read loop stops
        ' even if the marker lines never appear.
        sIn.WriteLine("exit")
        ' A line containing "No such file" marks failure; a line ending in "exit" is cmd echoing
        ' the exit command, which means adb's output has already been read.
        While Not sOut.EndOfStream
            Dim ln As String = sOut.ReadLine()
            If ln.Contains("No such file") Then
                Invoke(_rootUpdater, "Error", LangV("RootFailed", "ROOT Failed")) : HasError = True
                Exit While
            ElseIf ln.EndsWith("exit") Then

                Exit While
            End If
        End While
        ProcessADB.WaitForExit()
        ' Success is only the absence of the error text, so any other output, or none at all, is
        ' reported as running as root.
        If Not HasError Then Invoke(_rootUpdater, "ROOT", LangV("RunningAsROOT", "Running as ROOT"))
        Return Not HasError

    End Function


    ''' <summary>
    ''' Finds the target device, asking the user to choose when there are several; it sets
    ''' deviceSerial and returns True only when the serial ends up non-empty.
    ''' </summary>
    Private Function EnsureDeviceConnected(ByVal ClearDevice As Boolean) As Object

        If ClearDevice Then

            ' Clearing the remembered device means the selection below starts fresh.
            deviceSerial = ""
            deviceName = ""

        End If

        ' Closes the selection form first so it starts clean, and gives it right-to-left layout
        ' when the start form's RTL option is checked.
        DeviceSelectForm.Close() : If StartForm.RTL.Checked Then DeviceSelectForm.RightToLeft = Windows.Forms.RightToLeft.Yes
        Dim Devices As List(Of device) = New List(Of device)
        Dim Retry As Boolean = False

CheckDevices:
        ' Polls up to three times and stops at the first non-empty list, letting the UI process
        ' messages between attempts.
        For X = 1 To 3
            Devices = ConnectionCheck()
            If Devices.Any Then Exit For
            Application.DoEvents()
        Next

        If Not Devices.Any Then

            ' Makes at most one wireless connect attempt to the saved address, then polls again;
            ' Retry makes the next empty result fail instead of looping.
            If My.Settings.AutoConnect And Not Retry Then
                Dim IP As String = ""
                IP = My.Settings.adbWireless
                Dim A As Boolean = Connect(IP)
                Retry = True
                GoTo CheckDevices
            Else
                ShowMessage(Me.Text, LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine & LangV("ConnectPhoneVar", "Please connect your device"))
                Invoke(_connectionUpdater, "disconnect", "disconnect") : Return False
            End If

        End If

        ' A serial containing ":" is treated as a Wi-Fi (address:port) connection; any other
        ' serial is treated as USB.
        If Devices.Count > 1 Then
            Dim Selected As New device
            If deviceSerial <> "" Then
                Selected.Serial = deviceSerial : If deviceSerial.Contains(":") Then Selected.ConnectType = "wifi" Else Selected.ConnectType = "usb"
            End If
            If Not IsNothing(Selected) Then
                If Not Devices.Contains(Selected) Then
                    For Each device In Devices
                        ' Each row keeps the real serial in its tooltip and shows the device name
                        ' when that option is on and a name comes back, otherwise the serial.
                        DeviceSelectForm.DeviceGrid.Rows.Add() : DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).ToolTipText = device.Serial
                        If My.Settings.showDeviceName Then
                            Dim f = CStr(GetDeviceName(device.Serial))
                            If f = "" Then DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = device.Serial Else DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = f
                        Else
                            DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = device.Serial
                        End If
                        Application.DoEvents()
                    Next
                    DeviceSelectForm.ShowDialog()
                    ' If deviceSerial is still empty once the dialog closes, the user is told no
                    ' device was found and the method returns False.
                    If deviceSerial = "" Then ShowMessage(Me.Text, LangV("DeviceNotFoundVar", "Device not found !") & vbNewLine & LangV("ConnectPhoneVar", "Please connect your device")) : Invoke(_connectionUpdater, "disconnect", "disconnect") : Return False
                End If
            End If
        Else
            ' With exactly one device, it is used without asking.
            Dim device As device = Devices(0) : deviceSerial = device.Serial
        End If


        If IsNothing(Devices) Then
            Invoke(_connectionUpdater, "disconnect", "disconnect")
        Else
            ' The connection label follows the same ":" rule used for the connect type above.
            If deviceSerial.Contains(":") Then
                Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
            Else
                Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
            End If

        End If

        If deviceSerial = "" Then Return False Else Return True
    End Function


    Private Sub SaveOnlySharedPreferences(sender As System.Object, e As System.EventArgs) Handles OnlySharedPreferencesToolStripMenuItem.Click
        My.Settings.onlySharedPreference = OnlySharedPreferencesToolStripMenuItem.Checked : My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Opens the packages menu and then its from-device submenu, so both are shown in one step.
    ''' </summary>
    Private Sub ShowPackageMenus(ByVal sender As Object, ByVal e As System.EventArgs) Handles VersionToolStripMenuItem.Click
        PackagesToolStripMenuItem.ShowDropDown() : FromDeviceLabelToolStripMenuItem.ShowDropDown()
    End Sub
End Class
