' Handlers behind the install form's menus and mouse events. Many of them copy a menu tick or text
' value into My.Settings and save it at once; others close a shared dialog form, copy this form's
' RightToLeft to it and reopen it modally; the rest act on the rows selected in DataGridView1. A
' row's package name comes from its apkpckName cell or, when that is empty, from the apkName
' tooltip passed through RenameClass.Rename and split on "|". Device actions start cmd.exe in the
' ADB folder and type adb commands into its standard input, each batch ending with "exit" so the
' shell ends and its output stream reaches its end.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Media
Imports System.Xml.XPath
Imports System.Diagnostics.FileVersionInfo

Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    ''this method shows the install form
    Public Sub ShowFormD(Name As String, Package As String, Version As String)
        InstallBTN.Tag = Nothing
        ' Closing first lets the same form instance be shown again, since ShowDialog throws on a
        ' form that is already visible.
        InstallConfirmForm.Close()
        InstallConfirmForm.Text = GetLocalizedText("CheckSecurity", "Check Security")
        InstallConfirmForm.InstallBTN.Text = GetLocalizedText("ConfirmInstallBTN", "Confirm")
        InstallConfirmForm.CancelBTN.Text = GetLocalizedText("ConfirmCancelBTN", "Cancel")
        InstallConfirmForm.CheckBox1.Text = GetLocalizedText("AddToWhiteList", "Add to whilte list")
        InstallConfirmForm.NameLBL.Text = Name
        InstallConfirmForm.VersionLBL.Text = Version
        InstallConfirmForm.PackageLBL.Text = Package
        ' Each log entry is appended to the Permissions text as its own CRLF-ended line, so two
        ' entries add two lines in the order they were logged.
        For iPerm = 0 To _logEntries.Count - 1
            InstallConfirmForm.Permissions.Text = InstallConfirmForm.Permissions.Text & _logEntries(iPerm) & vbCrLf
        Next
        ' The dialog copies this form's right-to-left setting so that localized layouts match.
        InstallConfirmForm.RightToLeft = Me.RightToLeft
        InstallConfirmForm.ShowDialog(Me)
    End Sub

    Private Sub ShowSecurityForm(sender As Object, e As EventArgs) Handles PreferenceToolStripMenuItem.Click
        SecurityForm.Close()
        SecurityForm.RightToLeft = Me.RightToLeft
        SecurityForm.ShowDialog(Me)
    End Sub
    Private Sub SaveSecurityCheck(sender As Object, e As EventArgs) Handles EnableToolStripMenuItem.Click
        ' While ConfirmPer holds no value the check cannot be turned on: the item is unticked,
        ' nothing is saved and the security form opens instead.
        If My.Settings.ConfirmPer = Nothing Then
            EnableToolStripMenuItem.Checked = False
            ShowSecurityForm(Nothing, Nothing)
        Else
            My.Settings.SecurityCheck = EnableToolStripMenuItem.Checked
            My.Settings.Save()
        End If
    End Sub

    Private Sub ShowWhiteListForm(sender As Object, e As EventArgs) Handles WhiteListToolStripMenuItem.Click
        WhiteListForm.Close()
        WhiteListForm.RightToLeft = Me.RightToLeft
        WhiteListForm.ShowDialog(Me)
    End Sub


    Private Sub SortApksDescending(sender As Object, e As EventArgs) Handles DateDescendingToolStripMenuItem.Click
        RunInstallOrUninstallWorkflow(Nothing, Nothing)
        Try
            ' Column 7 is addressed by index; any exception from Sort is swallowed and the row
            ' order stays as it was.
            DataGridView1.Sort(DataGridView1.Columns(7), System.ComponentModel.ListSortDirection.Descending)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SortApksAscending(sender As Object, e As EventArgs) Handles DateAscendingToolStripMenuItem.Click
        RunInstallOrUninstallWorkflow(Nothing, Nothing)
        Try
            DataGridView1.Sort(DataGridView1.Columns(7), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try
    End Sub


    Private Sub SaveAutoLoadValue(sender As Object, e As EventArgs) Handles AutoLoadInfoToolStripMenuItem.DropDownClosed
        Dim iAutoLoad As Integer
        ' TryParse only confirms the text is a whole number; the comparison below relies on VB
        ' converting the string, so "-5" becomes "0" and "12" is saved as 12.
        If Integer.TryParse(AutoLoadValue.Text, iAutoLoad) Then
            If AutoLoadValue.Text < 0 Then AutoLoadValue.Text = 0
            My.Settings.AutoLoadValue = Convert.ToInt32(AutoLoadValue.Text)
        Else
            ' Text that is not a whole number is replaced with 0 before saving.
            AutoLoadValue.Text = 0
            My.Settings.AutoLoadValue = Convert.ToInt32(AutoLoadValue.Text)
        End If
        My.Settings.Save()
    End Sub

    Public Sub ShowLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveLogToolStripMenuItem.Click
        LogForm.RightToLeft = Me.RightToLeft
        LogForm.Text = GetLocalizedText("LogsTiltle", "Log")
        LogForm.logText.Text = Nothing
        ' The log dialog receives a copy of the output box text at the moment of the click, not a
        ' live view of it.
        LogForm.logText.Text = _outputTextBox.Text
        ' Putting the caret at the start with nothing selected opens the log at its top instead of
        ' with all its text highlighted.
        LogForm.logText.SelectionStart = 0
        LogForm.logText.SelectionLength = 0
        LogForm.logText.Select()
        LogForm.ShowDialog(Me)
    End Sub

    Private Sub SaveAutoScroll(sender As Object, e As EventArgs) Handles AutoScrollToolStripMenuItem.Click
        My.Settings.AutoScroll = AutoScrollToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub
    ''mouse buton (middle) will toggle data grid auto scrolling
    Private Sub ToggleAutoScrollOnMiddleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ''If the pressed button is the middle button 
        ''and the mouse is located within the datagrid container
        If e.Button = MouseButtons.Middle Then
            ' The click point is tested against the grid's bounds, with the right and bottom edges
            ' counted as inside, and the toggle happens only while the grid is disabled.
            If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
                If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                    If Not DataGridView1.Enabled Then
                        AutoScrollToolStripMenuItem.Checked = Not AutoScrollToolStripMenuItem.Checked
                        ' Saving through the same handler as the menu click keeps the setting and
                        ' the tick in step.
                        SaveAutoScroll(Nothing, Nothing)
                    End If
                End If
            End If
        End If
    End Sub
    ''mouse wheel will scroll data grid
    Private Sub ScrollGridOnMouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If e.X >= DataGridView1.Left And e.X <= DataGridView1.Left + DataGridView1.Width Then
            If e.Y >= DataGridView1.Top And e.Y <= DataGridView1.Top + DataGridView1.Height Then
                If Not DataGridView1.Enabled Then
                    ' A positive delta means the wheel turned up. The view moves three rows, and
                    ' only when the first shown row is above 2, so it never goes below 0: for
                    ' example, 5 becomes 2 and 2 stays 2.
                    If e.Delta > 0 Then
                        If DataGridView1.FirstDisplayedScrollingRowIndex > 2 Then
                            DataGridView1.FirstDisplayedScrollingRowIndex -= 3
                        End If
                    Else
                        ' Scrolling down is allowed only while the first shown row is below Count
                        ' - 4: with 20 rows, 15 becomes 18, but 16 stays, so the index never
                        ' passes the last row.
                        If DataGridView1.FirstDisplayedScrollingRowIndex < (DataGridView1.Rows.Count - 4) Then
                            DataGridView1.FirstDisplayedScrollingRowIndex += 3
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub OnFormLoadPlaceholder(sender As Object, e As EventArgs) Handles ToolStripTextBox1.Click

    End Sub

    Private Sub OnGridCellClickPlaceholder(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''open in play store browser
    Private Sub OpenSelectedInStore(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        ' With On Error Resume Next, a row whose lookup or browser launch fails does not stop the
        ' remaining rows from being opened.
        On Error Resume Next
        For i = 0 To DataGridView1.SelectedRows.Count - 1
            Dim url As String = "https://play.google.com/store/apps/details?id="
            Dim pkg As String = DataGridView1.SelectedRows(i).Cells("apkpckName").Value
            ' Fallback: the renamed tooltip text is split on "|" and field 2 is taken when there
            ' are at least three fields, so "x|y|com.example.app" yields com.example.app.
            If pkg = "" Then
                Dim filename As String = RenameClass.Rename(DataGridView1.SelectedRows(i).Cells("apkName").ToolTipText).ToString
                Dim sInf() = filename.Split("|")
                If sInf.Length > 2 Then
                    pkg = sInf(2)
                End If
            End If
            If pkg <> "" Then
                ' Every selected row with a package opens its own store page through the shell's
                ' default handler for the URL.
                System.Diagnostics.Process.Start(url & pkg)
            End If
        Next
    End Sub
    ''copy link as text
    Private Sub CopySelectedStoreLinks(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' Rows that fail are skipped without an error, just as in the open-in-store handler.
        On Error Resume Next
        Dim urlTotal As String = ""
        For i = 0 To DataGridView1.SelectedRows.Count - 1
            Dim url As String = "https://play.google.com/store/apps/details?id="
            Dim pkg As String = DataGridView1.SelectedRows(i).Cells("apkpckName").Value
            If pkg = "" Then
                Dim filename As String = RenameClass.Rename(DataGridView1.SelectedRows(i).Cells("apkName").ToolTipText).ToString
                Dim sInf() = filename.Split("|")
                If sInf.Length > 2 Then
                    pkg = sInf(2)
                End If
            End If
            If pkg <> "" Then
                ' Each package adds one URL followed by CRLF, so several selected rows become a
                ' multi-line block.
                urlTotal = urlTotal & url & pkg & vbCrLf
            End If
        Next
        ' The clipboard is only written when at least one URL was built, since Clipboard.SetText
        ' rejects an empty string; otherwise the clipboard keeps its previous content.
        If urlTotal <> "" Then
            Clipboard.SetText(urlTotal)
        End If
    End Sub

    Private Sub ClearGridSelection(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem3.Click
        ' Selection editing is carried out entirely by ManageDataGridClass on DataGridView1.
        ManageDataGridClass.ClearSelected(DataGridView1)
    End Sub
    Private Sub KeepToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles KeepToolStripMenuItem3.Click
        ManageDataGridClass.KeepSelected(DataGridView1)
    End Sub

    Private Sub OnMenuPlaceholderClick(sender As Object, e As EventArgs) Handles OtherToolStripMenuItem.Click

    End Sub
    Private Sub MoveSelectionUp(sender As Object, e As EventArgs) Handles MoveToTopToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedUp(DataGridView1)
    End Sub

    Private Sub MoveSelectionDown(sender As Object, e As EventArgs) Handles MoveToDownToolStripMenuItem.Click
        ManageDataGridClass.MoveSelectedDown(DataGridView1)
    End Sub


    Private Sub OnSpacerClickPlaceholder(sender As Object, e As EventArgs) Handles CleanToolStripMenuItem.Click
    End Sub
    Private Sub OnUnusedMenuClick(sender As Object, e As EventArgs) Handles SelectedToolStripMenuItem.Click

    End Sub

    Private Sub SetPopupWindowMode(sender As Object, e As EventArgs) Handles PopupWindowToolStripMenuItem.Click
        ' The popup, notification and off items act as one radio group: each handler ticks its own
        ' item, unticks the other two and stores its mode, with 1 for popup, 2 for notification
        ' and 0 for off.
        PopupWindowToolStripMenuItem.Checked = True
        NotificationToolStripMenuItem.Checked = False
        OffToolStripMenuItem.Checked = False
        My.Settings.ShowFinishMode = 1
        My.Settings.Save()
    End Sub
    Private Sub SetNotificationMode(sender As Object, e As EventArgs) Handles NotificationToolStripMenuItem.Click
        PopupWindowToolStripMenuItem.Checked = False
        NotificationToolStripMenuItem.Checked = True
        OffToolStripMenuItem.Checked = False
        My.Settings.ShowFinishMode = 2
        My.Settings.Save()
    End Sub
    Private Sub SetNotificationOff(sender As Object, e As EventArgs) Handles OffToolStripMenuItem.Click
        PopupWindowToolStripMenuItem.Checked = False
        NotificationToolStripMenuItem.Checked = False
        OffToolStripMenuItem.Checked = True
        My.Settings.ShowFinishMode = 0
        My.Settings.Save()
    End Sub
    Private Sub SaveNotifSettings(sender As Object, e As EventArgs) Handles ShowDetailsAtTheEndToolStripMenuItem.DropDownClosed
        ' Each field is checked on its own, so a non-numeric entry keeps its old setting while the
        ' other valid fields are still saved.
        If IsNumeric(NotifTimeText.Text) Then
            My.Settings.NotifTime = NotifTimeText.Text
        End If
        If IsNumeric(NotiOpacityText.Text) Then
            My.Settings.NotifOpacity = NotiOpacityText.Text
        End If
        If IsNumeric(NotifTextSize.Text) Then
            My.Settings.NotifTextSize = NotifTextSize.Text
        End If
        My.Settings.Save()
    End Sub
    Private Sub PickNotifBackColor(sender As Object, e As EventArgs) Handles BackgroundColorToolStripMenuItem.Click
        On Error Resume Next
        ' The picker opens on the stored color; only OK replaces it, and this handler itself does
        ' not call Save.
        Dim SaveNoti As New ColorDialog
        SaveNoti.Color = My.Settings.NotifBackColor
        If SaveNoti.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings.NotifBackColor = SaveNoti.Color
        End If
    End Sub
    Private Sub PickNotifForeColor(sender As Object, e As EventArgs) Handles TextColorToolStripMenuItem.Click
        On Error Resume Next
        ' Same pattern as the background color, applied to the notification text color.
        Dim SaveNoti As New ColorDialog
        SaveNoti.Color = My.Settings.NotifForeColor
        If SaveNoti.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings.NotifForeColor = SaveNoti.Color
        End If
    End Sub

    Private Sub OnSeparatorClickPlaceholder(sender As Object, e As EventArgs) Handles NotificationToolStripMenuItem.DropDownClosed
    End Sub
    Private Sub SaveShowFinishFocus(sender As Object, e As EventArgs) Handles JustWhenRunningInBackgroundToolStripMenuItem.Click
        My.Settings.ShowFinishFocus = JustWhenRunningInBackgroundToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    Private Sub LaunchSelectedApp(sender As Object, e As EventArgs) Handles LaunchToolStripMenuItem.Click
        Dim TheAdb As Process = New Process
        ' The adb commands are typed into a hidden cmd.exe; UseShellExecute must be False for the
        ' stream redirection to work.
        TheAdb.StartInfo.CreateNoWindow = True
        TheAdb.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        TheAdb.StartInfo.WorkingDirectory = My.Settings.ADBpath
        TheAdb.StartInfo.RedirectStandardInput = True
        TheAdb.StartInfo.RedirectStandardError = True
        TheAdb.StartInfo.RedirectStandardOutput = True
        TheAdb.StartInfo.StandardOutputEncoding = Encoding.UTF8
        TheAdb.StartInfo.UseShellExecute = False
        ' A background connect attempt in progress blocks the launch, and a device must connect
        ' through ConnectDevice(True) before any adb command is sent.
        If Not AutoConnect.IsBusy Then
            If ConnectDevice(True) = True Then
                ' Only the first selected row is used: field 2 of its renamed tooltip is the
                ' package and field 5 the activity.
                Dim sInf() = RenameClass.Rename(DataGridView1.SelectedRows(0).Cells(1).ToolTipText).ToString.Split("|")
                ' Only a package and activity made of letters, digits, dots and underscores reach
                ' the command line below; anything else, or an empty or missing field 5, is reported
                ' as not launchable.
                If sInf.Length < 6 OrElse sInf(5) = "" OrElse Not Regex.IsMatch(sInf(2) & "/" & sInf(5), "^[A-Za-z0-9._]+/[A-Za-z0-9._]+$") Then
                    ShowMessageDialog(Me.Text, GetLocalizedText("NotLaunchable", "It is not launchable"))
                Else
                    Dim isInstalled As Boolean = False
                    ' Close releases whatever the Process object held before Start reuses the same
                    ' StartInfo.
                    TheAdb.Close()
                    TheAdb.Start()
                    Dim outputD As StreamReader = TheAdb.StandardOutput
                    Dim inputD As StreamWriter = TheAdb.StandardInput
                    ' "pm path" prints a line starting with "package:" when the package is
                    ' installed. Reading stops at that line or at a line ending in "exit", the
                    ' shell echoing the exit command, whichever comes first.
                    inputD.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell pm path " & (sInf(2)))
                    inputD.WriteLine("exit")
                    While Not outputD.EndOfStream
                        Dim oud As String = outputD.ReadLine
                        If oud.EndsWith("exit") Then
                            Exit While
                        ElseIf oud.StartsWith("package:") Then
                            isInstalled = True
                            Exit While
                        End If
                    End While
                    TheAdb.WaitForExit()
                    If isInstalled Then
                        TheAdb.Close()
                        ' The same Process object is started a second time for the launch, so its
                        ' streams are fetched again.
                        TheAdb.Start()
                        outputD = TheAdb.StandardOutput
                        inputD = TheAdb.StandardInput
                        ' The package/activity pair, already limited by the pattern check above,
                        ' is passed to "am start -n" inside double quotes.
                        inputD.WriteLine("adb -s " & DeviceClass.deviceSerial & " shell am start -n """ & sInf(2) & "/" & sInf(5) & """ ; exticode=$? ; echo $exticode")
                        inputD.WriteLine("exit")
                        ' Reading to the end drains everything the shell prints until it exits, so
                        ' WaitForExit is not left waiting on a full output pipe.
                        Dim allOutPut As String = outputD.ReadToEnd()
                        TheAdb.WaitForExit()
                    Else
                        ShowMessageDialog(Me.Text, GetLocalizedText("NotInstalled", "Package is not installed"))
                    End If
                End If
            Else
                ' When connecting fails, the connection display is updated through the handler on
                ' the UI thread before the user is told to connect a device.
                Me.Invoke(_updateConnectionHandler, "disconnect", "disconnect")
                ShowMessageDialog(Me.Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & vbCrLf & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
            End If
        Else
            ShowMessageDialog(Me.Text, GetLocalizedText("WaitConnect", "Please wait"))
        End If
        ' The Process object is disposed on every path, including the early message branches where
        ' it was never started.
        TheAdb.Dispose()
    End Sub


    Private Sub ShowWirelessForm(sender As Object, e As EventArgs) Handles ADBWirelessToolStripMenuItem.Click
        WirelessForm.Close()
        WirelessForm.RightToLeft = Me.RightToLeft
        WirelessForm.ShowDialog(Me)
    End Sub

    Private Sub KillAdbServer(sender As Object, e As EventArgs) Handles KillADBToolStripMenuItem.Click
        Try
            Dim TheAdb As Process = New Process
            TheAdb.StartInfo.CreateNoWindow = True
            TheAdb.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            TheAdb.StartInfo.WorkingDirectory = My.Settings.ADBpath
            TheAdb.StartInfo.RedirectStandardInput = True
            TheAdb.StartInfo.RedirectStandardOutput = True
            TheAdb.StartInfo.UseShellExecute = False

            TheAdb.Start()
            Dim outputD As StreamReader = TheAdb.StandardOutput
            Dim inputD As StreamWriter = TheAdb.StandardInput
            ' Closing the input after "exit" ends the shell's input. Process.Close then only frees
            ' this object without waiting for cmd, and any failure to start is ignored.
            inputD.WriteLine("adb kill-server")
            inputD.WriteLine("exit")
            inputD.Close()
            TheAdb.Close()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub SaveFastPushNotif(sender As Object, e As EventArgs) Handles ShowOnPhoneToolStripMenuItem.Click
        ' Stores whether fast pushes also show a notification on the phone.
        My.Settings.FastPushNotif = ShowOnPhoneToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub


End Class
