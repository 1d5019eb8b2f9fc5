' Refreshes and filters the backup grid, checks for root access and updates the form's status
' controls. RefreshPackageList keeps only rows whose package a connected device reports through
' adb. RefreshBackupGrid keeps only rows that have a backup folder. Both rebuild the rows from
' saved "package|name" strings and then fill the date, APK and TAR columns from each package's
' folder under My.Settings.BackupDirectory. CheckRootAccess runs on a background worker, and
' OnWorkCompleted then re-enables the buttons and may start AutoConnect. The Update* methods take
' status strings through the form's delegates and map them to labels and menu items.
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class BackupForm
    Inherits Form

    ''' <summary>
    ''' The cmd.exe process is set up once and restarted for each grid row, so each adb query runs
    ''' in a fresh shell from the adb folder. Output is read as UTF-8.
    ''' </summary>
    Private Sub RefreshPackageList(sender As Object, e As EventArgs) Handles InstalledToolStripMenuItem.Click
        Dim myProcess As New Process
        With myProcess
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = My.Settings.ADBpath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardError = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
        End With
        ' The refresh runs only while AutoConnect is idle; otherwise the user is asked to wait.
        If AutoConnect.IsBusy = False Then
            If EnsureDeviceConnected(True) = True Then
                ' A serial containing ":" is a host:port address, so the connection is shown as
                ' Wi-Fi; any other serial is shown as USB.
                If InStr(DeviceClass.deviceSerial, ":", CompareMethod.Text) > 0 Then
                    Invoke(_connectionUpdater, "connected", LangV("WifiConnectedVar", "Connected via Wi-Fi"))
                Else
                    Invoke(_connectionUpdater, "connected", LangV("USBConnectedVar", "Connected via USB"))
                End If

                Dim sortedPath As New List(Of String)
                Dim myStreamR As System.IO.StreamReader
                Dim myStreamW As System.IO.StreamWriter
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Only package names made of letters, digits, "_" and "." are sent to adb.
                    ' Rows that fail this test are not queried and so drop out of the rebuilt
                    ' list.
                    If Not Regex.IsMatch(DataGridView1.Item(0, i).ToolTipText.ToString, "^[A-Za-z0-9_.]+$") Then Continue For
                    ' Close releases the previous run's resources, so the same Process object can
                    ' be started again for this row.
                    myProcess.Close()
                    myProcess.Start()
                    myStreamR = myProcess.StandardOutput
                    myStreamW = myProcess.StandardInput
                    myStreamW.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell pm path " & DataGridView1.Item(0, i).ToolTipText.ToString)
                    myStreamW.WriteLine("exit")
                    Dim myStreamR_Line As String
                    Do Until myStreamR.EndOfStream
                        myStreamR_Line = myStreamR.ReadLine
                        ' cmd echoes the typed "exit" line. Reaching it first means adb printed no
                        ' "package:" line, so the package is not installed and the row is not
                        ' kept.
                        If myStreamR_Line.EndsWith("exit") Then
                            Exit Do
                        ElseIf myStreamR_Line.StartsWith("package:") = True Then
                            ' The package name from the tooltip and the display name are joined
                            ' with "|" so the row can be recreated after the grid is cleared.
                            sortedPath.Add(DataGridView1.Item(0, i).ToolTipText.ToString & "|" & DataGridView1.Item(0, i).Value.ToString)
                            Exit Do
                        End If
                    Loop
                    myProcess.WaitForExit()
                Next
                myProcess.Close()
                ' Clearing and re-adding rows from sortedPath removes every package the device did
                ' not report, while keeping their original order.
                DataGridView1.Rows.Clear()
                For i As Integer = 0 To sortedPath.Count - 1
                    DataGridView1.Rows.Add()
                    ' Split on "|" puts the package in StrArr(0) and the name in StrArr(1). A
                    ' display name containing "|" keeps only the text up to its own first bar.
                    Dim StrArr() As String = sortedPath(i).Split("|"c)
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = StrArr(0)
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = StrArr(1)
                Next
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' The folder's creation time is the default date. It is replaced below when
                    ' APKOrganize.lib has a non-empty second line.
                    If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText) Then
                        DataGridView1.Rows(i).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText).CreationTime().ToString
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib") Then
                            Dim myLibR As New System.IO.StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib")
                            Dim StramString As String = Nothing
                            ' The first line of APKOrganize.lib is read and discarded; only the
                            ' second line holds the date text used here.
                            StramString = myLibR.ReadLine
                            StramString = Nothing
                            StramString = myLibR.ReadLine

                            If Not StramString = Nothing Then
                                DataGridView1.Rows(i).Cells(1).Value = StramString
                                ' The sort key drops "/", "|", ":" and spaces and zero-pads one-digit
                                ' parts, e.g. "11/2 | 3:44" becomes "11020344"; text without "|" is
                                ' used unchanged.
                                If StramString.Contains("|") = True Then
                                    StramString = DateSortKey(StramString)
                                End If
                                DataGridView1.Rows(i).Cells("DateSort").Value = StramString
                            End If
                            myLibR.Close()
                        End If
                        ' Column 4 records whether <package>.tar exists in the backup folder, and
                        ' column 3 whether <package>.apk exists, as the strings "True" or "False".
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & ".tar") Then
                            DataGridView1.Item(4, i).Value = "True"
                        Else
                            DataGridView1.Item(4, i).Value = "False"
                        End If
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & ".apk") Then
                            DataGridView1.Item(3, i).Value = "True"
                        Else
                            DataGridView1.Item(3, i).Value = "False"
                        End If
                    Else
                        ' A row with no backup folder gets an empty date, and its APK and TAR
                        ' columns are left untouched.
                        DataGridView1.Rows(i).Cells(1).Value = Nothing
                    End If
                Next
            Else
                ' When no device is reachable, the connection menu is switched to its disconnected
                ' state before the message is shown.
                Invoke(_connectionUpdater, "disconnect", "disconnect")
                ShowMessage(Text, LangV("DeviceNotFoundVar", "Device not found !") & vbCrLf & LangV("ConnectPhoneVar", "Please connect your device"))
            End If
        Else
            ShowMessage(Text, LangV("WaitConnect", "Please wait"))
        End If

    End Sub

    ''' <summary>
    ''' Works like RefreshPackageList but needs no device: only rows whose folder exists under
    ''' BackupDirectory are kept, then dates and file flags are filled in the same way.
    ''' </summary>
    Private Sub RefreshBackupGrid(sender As Object, e As EventArgs) Handles ExistToolStripMenuItem.Click
        Dim sortedPath As New List(Of String)
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString) Then
                sortedPath.Add(DataGridView1.Item(0, i).ToolTipText.ToString & "|" & DataGridView1.Item(0, i).Value.ToString)
            End If
        Next
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To sortedPath.Count - 1
            DataGridView1.Rows.Add()
            Dim StrArr() As String = sortedPath(i).Split("|"c)
            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = StrArr(0)
            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = StrArr(1)
        Next
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText) Then
                DataGridView1.Rows(i).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText).CreationTime().ToString
                If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib") Then
                    Dim myStreamR As New System.IO.StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib")
                    Dim StramString As String = Nothing
                    StramString = myStreamR.ReadLine
                    StramString = Nothing
                    ' As above, only the second line of APKOrganize.lib is used as the date.
                    StramString = myStreamR.ReadLine

                    If Not StramString = Nothing Then
                        DataGridView1.Rows(i).Cells(1).Value = StramString
                        If StramString.Contains("|") = True Then
                            StramString = DateSortKey(StramString)
                        End If
                        DataGridView1.Rows(i).Cells("DateSort").Value = StramString
                    End If
                    myStreamR.Close()
                End If
                If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & ".tar") Then
                    DataGridView1.Item(4, i).Value = "True"
                Else
                    DataGridView1.Item(4, i).Value = "False"
                End If
                If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & ".apk") Then
                    DataGridView1.Item(3, i).Value = "True"
                Else
                    DataGridView1.Item(3, i).Value = "False"
                End If
            Else
                DataGridView1.Rows(i).Cells(1).Value = Nothing
            End If
        Next
    End Sub

    Private Sub HandleGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    'ROOT CHECK
    Private Sub CheckRootAccess(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles rootAutoWorker.DoWork
        On Error Resume Next
        ' Buttons stay disabled while the root attempt runs; OnWorkCompleted decides whether to
        ' enable them again.
        Invoke(_buttonEnabler, False)
        Dim myProcess As New Process
        With myProcess
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = My.Settings.ADBpath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
        End With
        myProcess.Close()
        myProcess.Start()
        Dim myStreamR As System.IO.StreamReader = myProcess.StandardOutput
        Dim myStreamW As System.IO.StreamWriter = myProcess.StandardInput
        ' "adb root" is sent through cmd, followed by "exit" so that the output stream ends.
        myStreamW.WriteLine("adb -s " & DeviceClass.deviceSerial & " root")
        myStreamW.WriteLine("exit")
        Dim myStreamRline As String
        Dim DeviceNotFound As Boolean = False
        Do Until myStreamR.EndOfStream = True
            myStreamRline = myStreamR.ReadLine
            ' Only the "error: device not found" line is treated as failure here; other adb output
            ' falls through to IsRootGranted.
            If myStreamRline.StartsWith("error: device not found") = True Then
                Invoke(_rootUpdater, "Error", LangV("RootFailed", "ROOT Failed"))
                DeviceNotFound = True
                Exit Do
            End If
        Loop
        ' The process is left to finish before IsRootGranted runs a separate check.
        myProcess.WaitForExit()
        If DeviceNotFound = False Then
            If IsRootGranted() = True Then
                Invoke(_rootUpdater, "ROOT", LangV("RunningAsROOT", "Running as ROOT"))
            Else
                Invoke(_rootUpdater, "Error", LangV("RootFailed", "ROOT Failed"))
            End If
        End If
    End Sub

    Private Sub OnWorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles rootAutoWorker.RunWorkerCompleted
        On Error Resume Next
        ' Nothing happens if the form is already hidden. Buttons are enabled only when the grid
        ' has rows.
        If Me.Visible = True Then
            If DataGridView1.Rows.Count > 0 Then
                Invoke(_buttonEnabler, True)
            Else
                Invoke(_buttonEnabler, False)
            End If
            ' The root check is followed by an automatic connect when the AutoConnect setting is
            ' on and that worker is not already running.
            If My.Settings.AutoConnect = True And AutoConnect.IsBusy = False Then
                AutoConnect.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty DataError handler keeps the DataGridView from showing its default error dialog for
    ''' bad cell values.
    ''' </summary>
    Private Sub HandleGridDataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    ''' <summary>
    ''' Reads a text file of "package,name" lines and renames the matching grid rows.
    ''' </summary>
    Private Sub ImportTextFile(sender As Object, e As EventArgs) Handles ReplaceManualNameToolStripMenuItem.Click
        Dim openTXT As New OpenFileDialog
        With openTXT
            .Filter = "TXT Files|*.txt"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim myStreamR As IO.StreamReader
                Dim StramList As New List(Of String)
                myStreamR = New System.IO.StreamReader(.FileName)
                Do Until myStreamR.EndOfStream = True
                    StramList.Add(myStreamR.ReadLine)
                Loop
                myStreamR.Close()
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    For a As Integer = 0 To StramList.Count - 1
                        ' The text before the first comma must equal the row's package tooltip.
                        ' Lines without a comma are ignored, and the first matching line wins. For
                        ' example, "com.example.app,My App" sets that row's name to "My App", and
                        ' any later commas stay part of the name.
                        If InStr(StramList(a), ",") > 0 AndAlso DataGridView1.Item(0, i).ToolTipText = Mid(StramList(a), 1, InStr(StramList(a), ",") - 1) Then
                            DataGridView1.Item(0, i).Value = Mid(StramList(a), InStr(StramList(a), ",") + 1)
                            Exit For
                        End If
                    Next
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' The label shows the task, TotalCount and the selected row count, then the current row's name
    ''' on a second line.
    ''' </summary>
    Public Sub UpdateStatus(ByVal CurrentIndex As Integer, Task As String)
        Label1.Text = Task & " " & TotalCount & " " & LangV("CurrentFromAll", "of") & " " & DataGridView1.SelectedRows.Count & vbCrLf & DataGridView1.Item(0, CurrentIndex).Value.ToString

        If My.Settings.AutoScroll = True Then
            ' Scrolling happens only when the row is off screen. With the first row at 10 and 8
            ' rows displayed, rows 10 to 16 cause no scroll and row 17 scrolls so it becomes the
            ' top row.
            If CurrentIndex < DataGridView1.FirstDisplayedScrollingRowIndex Or CurrentIndex > DataGridView1.FirstDisplayedScrollingRowIndex + DataGridView1.DisplayedRowCount(False) - 2 Then
                DataGridView1.FirstDisplayedScrollingRowIndex = CurrentIndex
            End If
        End If
    End Sub
    Public Sub UpdateDataGrid(ByVal Colndex As Integer, RowIndex As Integer, Value As String)
        DataGridView1.Item(Colndex, RowIndex).Value = Value
    End Sub
    ''' <summary>
    ''' "connected" and "Error" show the caller's text. The other known statuses show localized
    ''' fixed text, and any unknown status resets the item to "&amp;Connect" with no image.
    ''' </summary>
    Public Sub UpdateConnection(Status As String, Text As String)
        If Status = "connected" Then
            AutoConnectToolStripMenuItem.Text = Text
            AutoConnectToolStripMenuItem.Image = AppResources.TickImage()
        ElseIf Status = "moreDevice" Then
            AutoConnectToolStripMenuItem.Text = LangV("MuchDeviceVar", "More than one device connected")
            AutoConnectToolStripMenuItem.Image = AppResources.WarningIcon()
        ElseIf Status = "disconnect" Then
            AutoConnectToolStripMenuItem.Text = LangV("NotConnectedVar", "Not Connected !")
            AutoConnectToolStripMenuItem.Image = AppResources.WarningIcon()
        ElseIf Status = "Connecting..." Then
            AutoConnectToolStripMenuItem.Text = LangV("ConnectingVar", "Connecting...")
            AutoConnectToolStripMenuItem.Image = AppResources.ConnectingImage()
        ElseIf Status = "Error" Then
            AutoConnectToolStripMenuItem.Text = Text
            AutoConnectToolStripMenuItem.Image = AppResources.WarningIcon()
        Else
            AutoConnectToolStripMenuItem.Text = LangV("ConnectVar", "&Connect")
            AutoConnectToolStripMenuItem.Image = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Only "ROOT" and "Error" show the text, wrapped in parentheses; any other status clears the
    ''' label.
    ''' </summary>
    Public Sub UpdateRoot(Status As String, Text As String)
        If Status = "ROOT" Or Status = "Error" Then
            RootStatus.Text = " (" & Text & ")"
        Else
            RootStatus.Text = Nothing
        End If
    End Sub
    Public Sub UpdateCheckBox(ColIndex As Integer, RowIndex As Integer, Checked As String)
        DataGridView1.Item(ColIndex, RowIndex).Value = Checked
    End Sub
    ''' <summary>
    ''' Turns every device action on or off together, including the installed-package refresh.
    ''' </summary>
    Public Sub ButtonEnable(Value As Boolean)
        backupBTN.Enabled = Value
        restoreBTN.Enabled = Value
        BackupToolStripMenuItem.Enabled = Value
        OpenToolStripMenuItem.Enabled = Value
        DeleteToolStripMenuItem.Enabled = Value
        RestoreToolStripMenuItem.Enabled = Value
        ExportAPKToolStripMenuItem.Enabled = Value
        UninstallToolStripMenuItem.Enabled = Value
        InstalledToolStripMenuItem.Enabled = Value
    End Sub

    Private Sub CountClick(sender As Object, e As EventArgs) Handles backupRestoreTimer.Tick
        ' Adds one to _elapsedSeconds on each tick of backupRestoreTimer.
        _elapsedSeconds += 1
    End Sub

    Public Sub ShowLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowLogToolStripMenuItem.Click
        LogForm.RightToLeft = Me.RightToLeft
        LogForm.Text = LangV("LogsTitileVar", "Log")
        LogForm.logText.Text = Nothing
        ' The log form shows a copy of the hidden text box's contents, with the caret placed at
        ' the start and no text selected.
        LogForm.logText.Text = _hiddenTextBox.Text
        LogForm.logText.SelectionStart = 0
        LogForm.logText.SelectionLength = 0
        LogForm.logText.Select()
        LogForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Scans the LocalLanguage grid for a row whose first cell equals the key and returns that
    ''' row's second cell. The first match wins, and OrgV is returned when no row matches.
    ''' </summary>
    Private Function LangV(ByVal Ename As String, OrgV As String) As Object
        For i As Integer = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, i).Value = Ename Then
                Return (LocalLanguage.Item(1, i).Value)
            End If
        Next
        Return OrgV
    End Function

    Private Sub HandleToolStripItemClick(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    Private Sub ShowHelpForm(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Closing first resets the shared HelpForm instance before it is shown again as a modal
        ' dialog.
        HelpForm.Close()
        HelpForm.RightToLeft = Me.RightToLeft
        HelpForm.HelpTXT.Text = LangV("HelpTextVar", "")
        HelpForm.Tag = "Backup Help"
        HelpForm.ShowDialog(Me)
    End Sub
End Class
