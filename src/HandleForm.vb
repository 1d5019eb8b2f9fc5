' Shows the details of one APK file whose path is held in the form's Tag, and hands that file on
' to the other tool forms. On load it copies the file to a temp path and runs aapt through a
' hidden cmd.exe to read the label, version, package and permissions, then extracts the icon from
' the archive. Background workers then may connect a device over adb and ask it whether the
' package is installed and at which version. The worker's answer goes through the shared dnf field
' into StatusLBL. The process fields HandleADBProcess, sWriter and sReader are shared by Load and
' versionWorker, and each use is a fresh Start after Close.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Public Class HandleForm
    ''' <summary>
    ''' Its StartInfo is configured only in Load, and only when temp.apk exists. versionWorker
    ''' restarts this same process, so its commands also run in cmd.exe inside My.Settings.ADBpath.
    ''' </summary>
    Dim HandleADBProcess As New Process
    ''' <summary>
    ''' Holds the name of the opening form. Load and FormClosing compare it with MonitorForm.Name to
    ''' pick the layout and the closing behaviour.
    ''' </summary>
    Public addressSender As String
    ''' <summary>
    ''' Filled in Load from uses-permission lines, in aapt's output order. Duplicates are kept.
    ''' </summary>
    Dim ApkPerm As New List(Of String)
    Dim sWriter As StreamWriter
    Dim sReader As StreamReader
    ''' <summary>
    ''' Status text that versionWorker writes on its worker thread and the completion handler shows.
    ''' Load seeds it with Unknown.Text, so that text remains if the worker stops before assigning
    ''' it.
    ''' </summary>
    Dim dnf As String

    ''' <summary>
    ''' The res folder holds the icon extracted in Load. Deletion errors are ignored, so a locked
    ''' file does not stop the close.
    ''' </summary>
    Private Sub HandleForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res") = True Then
                My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
        End Try

        ' ExitMonitor stays True only when none of the six listed forms is open. In that case this
        ' was the last tool window, and the app either falls back to the monitor tray icon or
        ' closes StartForm.
        Dim ExitMonitor As Boolean = True
        For Each frm As Form In My.Application.OpenForms
            If frm.Name = RenameForm.Name Then
                ExitMonitor = False
            ElseIf frm.Name = CompareForm.Name Then
                ExitMonitor = False
            ElseIf frm.Name = SearchForm.Name Then
                ExitMonitor = False
            ElseIf frm.Name = InstallForm.Name Then
                ExitMonitor = False
            ElseIf frm.Name = BackupForm.Name Then
                ExitMonitor = False
            ElseIf frm.Name = MainForm.Name Then
                ExitMonitor = False
            End If
        Next
        If ExitMonitor = True Then
            ' Opened from MonitorForm, so that form is hidden and its tray icon Notif is shown
            ' instead of closing StartForm.
            If addressSender = MonitorForm.Name Then
                MonitorForm.Opacity = 0
                MonitorForm.Visible = False
                MonitorForm.Notif.Visible = True
            Else
                StartForm.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Localizes the form, shows the parsed APK data, then starts the device check.
    ''' </summary>
    Private Sub HandleForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim xmlDoc As New Xml.XmlDocument
        ' Texts come from the node DocumentElement/<form name>/<control name> in the language
        ' file. A missing node throws inside each Try and leaves the designer text in place.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") = True Then
            Try
                xmlDoc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            ' Only direct children of a TableLayoutPanel are visited, one level deep. Menu items
            ' are visited to four levels.
            For Each ctrl As Control In Me.Controls
                If ctrl.GetType Is GetType(TableLayoutPanel) Then
                    For Each ctl As Control In ctrl.Controls
                        Try
                            ctl.Text = xmlDoc.DocumentElement.Item(Me.Name).Item(ctl.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                ElseIf ctrl.GetType Is GetType(MenuStrip) Then
                    For i As Integer = 0 To MainMenuStrip.Items.Count - 1
                        ' Text boxes in the menu are skipped because they cannot be cast to
                        ' ToolStripMenuItem.
                        If Not MainMenuStrip.Items.Item(i).GetType Is GetType(ToolStripTextBox) Then
                            Dim rr1 As ToolStripMenuItem = MainMenuStrip.Items.Item(i)
                            Try
                                rr1.Text = xmlDoc.DocumentElement.Item(Me.Name).Item(rr1.Name).InnerText
                            Catch ex As Exception
                            End Try
                            For i2 As Integer = 0 To rr1.DropDownItems.Count - 1
                                If Not rr1.DropDownItems.Item(i2).GetType Is GetType(ToolStripTextBox) Then
                                    Dim rr2 As ToolStripMenuItem = rr1.DropDownItems.Item(i2)
                                    Try
                                        rr2.Text = xmlDoc.DocumentElement.Item(Me.Name).Item(rr2.Name).InnerText
                                    Catch ex As Exception
                                    End Try
                                    For Each ms As ToolStripMenuItem In rr2.DropDownItems
                                        Try
                                            ms.Text = xmlDoc.DocumentElement.Item(Me.Name).Item(ms.Name).InnerText
                                        Catch ex As Exception
                                        End Try
                                        For Each sbms As ToolStripMenuItem In ms.DropDownItems
                                            Try
                                                sbms.Text = xmlDoc.DocumentElement.Item(Me.Name).Item(sbms.Name).InnerText
                                            Catch ex As Exception
                                            End Try
                                        Next
                                    Next
                                End If
                            Next
                        End If
                    Next
                Else
                    Try
                        ctrl.Text = xmlDoc.DocumentElement.Item(Me.Name).Item(ctrl.Name).InnerText
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        ' Removes any leftover copy so the check on the copy below reflects this file only.
        Try
            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
        Catch ex As Exception
        End Try
        ' A Tag of "1" on LabelName gives a view-only layout. The action buttons are hidden and
        ' the form is cut to 20 pixels below InstallBTN; with Top 300 and Height 30, the form
        ' becomes 350 high.
        If LabelName.Tag = "1" Then
            Me.Height = InstallBTN.Top + InstallBTN.Height + 20
            InstallBTN.Visible = False
            RenameBTN.Visible = False
            Button3.Visible = False
            AddInstallBTN.Visible = False
            AddRenameBTN.Visible = False
            BackpBTN.Visible = False
            compareBTN.Visible = False
            If Not IsNothing(Owner) Then
                Me.CenterToParent()
            End If
        End If
        ' From the monitor, the Add buttons take over the space and captions of the hidden Install
        ' and Rename buttons. With AddInstall at Left 10 and Width 100, and Install at Left 120
        ' and Width 100, the gap is 10, so AddInstall becomes 210 wide and ends at 320 like
        ' Install did.
        If addressSender = MonitorForm.Name Then
            AddInstallBTN.Width += InstallBTN.Width + (InstallBTN.Left - (AddInstallBTN.Left + AddInstallBTN.Width))
            ' AddRename sits right of Rename here. With Rename at Left 10, Width 100 and AddRename
            ' at Left 120, Width 100, the width becomes 210 and Left moves to 10, so the right
            ' edge stays at 220.
            AddRenameBTN.Width += RenameBTN.Width + (AddRenameBTN.Left - (RenameBTN.Left + RenameBTN.Width))
            AddRenameBTN.Left = RenameBTN.Left
            AddInstallBTN.Text = InstallBTN.Text
            AddRenameBTN.Text = RenameBTN.Text
            InstallBTN.Visible = False
            RenameBTN.Visible = False
        End If
        ' Equal minimum and maximum sizes lock the form at the size just computed.
        Me.MinimumSize = Me.Size
        Me.MaximumSize = Me.Size
        Me.Text = Path.GetFileNameWithoutExtension(Me.Tag)
        Try
            ' aapt reads a fixed path, not the original one. The original path is still used below
            ' for icon extraction and by the buttons.
            My.Computer.FileSystem.CopyFile(Me.Tag, Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk", True)
        Catch ex As Exception
        End Try
        ' If the copy failed, nothing is parsed and neither worker starts, so StatusLBL keeps its
        ' designer text.
        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") Then
            HandleADBProcess.StartInfo.CreateNoWindow = True
            HandleADBProcess.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            HandleADBProcess.StartInfo.WorkingDirectory = My.Settings.ADBpath
            HandleADBProcess.StartInfo.RedirectStandardInput = True
            HandleADBProcess.StartInfo.RedirectStandardError = True
            HandleADBProcess.StartInfo.RedirectStandardOutput = True
            HandleADBProcess.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
            HandleADBProcess.StartInfo.UseShellExecute = False

            HandleADBProcess.Start()
            sWriter = HandleADBProcess.StandardInput
            sReader = HandleADBProcess.StandardOutput
            Dim packagename As String = Nothing
            Dim icon As String = Nothing
            Dim versionName As String = Nothing
            Dim appLabel As String = Nothing
            Dim apkInstaller As String = Nothing
            ' The command runs through cmd, so aapt must be reachable from the ADBpath working
            ' directory or the PATH. Writing "exit" lets cmd end, so the read loop below reaches
            ' end of stream.
            sWriter.WriteLine("aapt d badging " & Chr(34) & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk" & Chr(34))
            sWriter.WriteLine("exit")
            ' Discards the first three output lines, which come before aapt's own lines. Other cmd
            ' echo lines fail every pattern below and are ignored.
            sReader.ReadLine()
            sReader.ReadLine()
            sReader.ReadLine()
            While Not sReader.EndOfStream
                Dim value As String = sReader.ReadLine()
                ' An empty line ends parsing, so lines after a blank one are not read.
                If value = Nothing Then
                    Exit While
                Else
                    ' Only the first icon found is kept. The + 6 skips "icon='" and the last
                    ' character is dropped, assuming the quote ends the line: "...
                    ' icon='res/a.png'" gives res/a.png.
                    If InStr(value, "icon=" & Chr(39)) > 0 Then
                        If icon = Nothing Then
                            icon = Mid(value, InStr(value, "icon=" & Chr(39)) + 6)
                            icon = Mid(icon, 1, icon.Length - 1)
                        End If
                    End If
                    ' From "package: name='com.x.y' versionCode=..." the prefix is removed and the
                    ' text up to the first quote is kept, giving com.x.y.
                    If value.StartsWith("package: name=" & Chr(39)) Then
                        packagename = value.Replace("package: name=" & Chr(39), "")
                        packagename = Mid(packagename, 1, InStr(packagename, Chr(39)) - 1)
                    End If
                    If InStr(value, "versionName=" & Chr(39)) > 0 Then
                        ' The + 13 skips "versionName='". The value is taken up to its closing
                        ' quote. A later line containing versionName overwrites an earlier one.
                        versionName = Mid(value, InStr(value, "versionName=" & Chr(39)) + 13)
                        versionName = Mid(versionName, 1, InStr(versionName, Chr(39)) - 1)
                    End If
                    ' The prefix is removed and the last character dropped, assuming the closing
                    ' quote ends the line: "application-label:'My App'" gives My App.
                    If value.StartsWith("application-label:" & Chr(39)) Then
                        appLabel = value.Replace("application-label:" & Chr(39), "")
                        appLabel = Mid(appLabel, 1, appLabel.Length - 1)
                    End If
                    If value.StartsWith("uses-permission") Then
                        Try
                            ' Takes the text between the first two quotes, so both
                            ' "uses-permission:'X'" and "uses-permission: name='X'" give X. Feature
                            ' and library lines are no permissions. When no closing quote is found,
                            ' Mid gets a negative length and throws, so that line is skipped.
                            apkInstaller = Mid(value, InStr(value, Chr(39)) + 1)
                            apkInstaller = Mid(apkInstaller, 1, InStr(apkInstaller, Chr(39)) - 1)
                            ApkPerm.Add(apkInstaller)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End While
            ' Any value aapt did not report stays Nothing, and its label is shown empty.
            NameLBL.Text = appLabel
            VersionLBL.Text = versionName
            PackageLBL.Text = packagename
            For Each prem As String In ApkPerm
                PremissionsBox.Text &= prem & vbNewLine
            Next
            HandleADBProcess.Close()
            Try
                If My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res") = True Then
                    My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res", FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
                ' The icon entry is extracted from the original APK into the apkOrganize folder,
                ' keeping its relative path. That is why the file is then looked up as
                ' apkOrganize\ plus the icon path. Any failure just leaves PictureBox1 empty.
                Using archive _
                    As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(Me.Tag)
                    archive.ExtractSelectedEntries(Path.GetFileName(icon), Path.GetDirectoryName(icon), Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\", Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                End Using
                If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" & icon) Then
                    Dim iconImage As Image
                    Using scrImg As Stream = System.IO.File.OpenRead(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" & icon)
                        iconImage = Image.FromStream(scrImg)
                    End Using
                    PictureBox1.Image = iconImage
                End If
            Catch ex As Exception
            End Try
            ' With AutoConnect enabled, the version check is chained through
            ' AutoConnect_RunWorkerCompleted. Otherwise it starts here directly.
            dnf = Unknown.Text
            StatusLBL.Text = checkingVersion.Text
            If My.Settings.AutoConnect = True Then
                If AutoConnect.IsBusy = False Then
                    AutoConnect.RunWorkerAsync()
                End If
            ElseIf versionWorker.IsBusy = False Then
                versionWorker.RunWorkerAsync()
            End If

        End If
        Try
            ' The temp copy is removed again once aapt has read it.
            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closing the default instance first means the next access creates a fresh InstallForm whose
    ''' grid has only the row added here, at index 0. The full path goes into the tooltip and the
    ''' bare name into column 1. Owner is set only while showing and then cleared, so the new form
    ''' is not closed along with this one.
    ''' </summary>
    Private Sub InstallBTN_Click(sender As System.Object, e As System.EventArgs) Handles InstallBTN.Click
        InstallForm.Close()
        InstallForm.DataGridView1.Rows.Add()
        InstallForm.DataGridView1.Item(1, 0).ToolTipText = Me.Tag
        InstallForm.DataGridView1.Item(1, 0).Value = Path.GetFileNameWithoutExtension(Me.Tag)
        InstallForm.RightToLeft = Me.RightToLeft
        InstallForm.Tag = "Install"
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same hand-off as Install, but RenameForm takes the file in column 0 and gets Tag "Rename".
    ''' </summary>
    Private Sub RenameBTN_Click(sender As System.Object, e As System.EventArgs) Handles RenameBTN.Click
        RenameForm.Close()
        RenameForm.DataGridView1.Rows.Add()
        RenameForm.DataGridView1.Item(0, 0).ToolTipText = Me.Tag
        RenameForm.DataGridView1.Item(0, 0).Value = Path.GetFileNameWithoutExtension(Me.Tag)
        RenameForm.Tag = "Rename"
        RenameForm.RightToLeft = Me.RightToLeft
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Opens the main window and closes this one. The Owner handling matches the other buttons.
        MainForm.RightToLeft = Me.RightToLeft
        MainForm.Owner = Me
        MainForm.Show()
        MainForm.Owner = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Like InstallBTN, but InstallForm's Tag is not set. This is the handler that gets Install's
    ''' caption in the monitor layout.
    ''' </summary>
    Private Sub AddInstallBTN_Click(sender As System.Object, e As System.EventArgs) Handles AddInstallBTN.Click
        InstallForm.Close()
        InstallForm.DataGridView1.Rows.Add()
        InstallForm.DataGridView1.Item(1, 0).ToolTipText = Me.Tag
        InstallForm.DataGridView1.Item(1, 0).Value = Path.GetFileNameWithoutExtension(Me.Tag)
        InstallForm.RightToLeft = Me.RightToLeft
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Like RenameBTN but without setting RenameForm's Tag.
    ''' </summary>
    Private Sub AddRenameBTN_Click(sender As System.Object, e As System.EventArgs) Handles AddRenameBTN.Click
        RenameForm.Close()
        RenameForm.DataGridView1.Rows.Add()
        RenameForm.DataGridView1.Item(0, 0).ToolTipText = Me.Tag
        RenameForm.DataGridView1.Item(0, 0).Value = Path.GetFileNameWithoutExtension(Me.Tag)
        RenameForm.RightToLeft = Me.RightToLeft
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub BackpBTN_Click(sender As Object, e As EventArgs) Handles BackpBTN.Click
        ' Only runs once a package name was parsed. BackupForm receives the app label as the value
        ' and the package name as the tooltip, not the file path.
        If Not PackageLBL.Text = Nothing Then
            BackupForm.Close()
            BackupForm.DataGridView1.Rows.Add()
            BackupForm.DataGridView1.Item(0, 0).Value = NameLBL.Text
            BackupForm.DataGridView1.Item(0, 0).ToolTipText = PackageLBL.Text
            BackupForm.Tag = "Install"
            BackupForm.RightToLeft = Me.RightToLeft
            BackupForm.Owner = Me
            BackupForm.Show()
            BackupForm.Owner = Nothing
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A right click copies the package name. Clipboard.SetText throws on an empty string or a busy
    ''' clipboard, and the Try ignores that.
    ''' </summary>
    Private Sub PackageLBL_MouseDown(sender As Object, e As MouseEventArgs) Handles PackageLBL.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Clipboard.SetText(PackageLBL.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub VersionLabel_Click(sender As Object, e As System.EventArgs) Handles VersionLBL.Click

    End Sub

    ''' <summary>
    ''' A right click copies the version shown.
    ''' </summary>
    Private Sub VersionLabel_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles VersionLBL.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Clipboard.SetText(VersionLBL.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub NameLBL_Click(sender As System.Object, e As System.EventArgs) Handles NameLBL.Click

    End Sub

    ''' <summary>
    ''' A right click copies the app label.
    ''' </summary>
    Private Sub NameLBL_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NameLBL.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Clipboard.SetText(NameLBL.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Unlike the other hand-offs, the tooltip here holds the file's directory, not its full path.
    ''' </summary>
    Private Sub compareBTN_Click(sender As System.Object, e As System.EventArgs) Handles compareBTN.Click
        CompareForm.Close()
        CompareForm.DataGridView1.Rows.Add()
        CompareForm.DataGridView1.Item(0, 0).Value = Path.GetFileNameWithoutExtension(Me.Tag)
        CompareForm.DataGridView1.Item(0, 0).ToolTipText = Path.GetDirectoryName(Me.Tag)
        CompareForm.Tag = "Handle"
        CompareForm.RightToLeft = Me.RightToLeft
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub cmd_DataReceived(ByVal sender As System.Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)
        If Not String.IsNullOrEmpty(e.Data) Then
            MsgBox(e.Data)
        End If
    End Sub

    ''' <summary>
    ''' Keeps only letters, digits, underscore, dot and dollar before a value goes onto an adb shell
    ''' command line, and turns Nothing into "". For example, "com.a b;rm" becomes "com.abrm".
    ''' </summary>
    Private Function ShellSafe(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return Regex.Replace(value, "[^A-Za-z0-9_.$]", "")
    End Function

    ''' <summary>
    ''' Runs in three stages, each as a new cmd run on the shared process. First it finds a device,
    ''' then it checks that the package is present, then it reads the installed versionName. Each
    ''' stage's outcome is written to dnf.
    ''' </summary>
    Private Sub versionWorker_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles versionWorker.DoWork
        HandleADBProcess.Close()
        HandleADBProcess.Start()
        sReader = HandleADBProcess.StandardOutput
        sWriter = HandleADBProcess.StandardInput
        sWriter.WriteLine("adb devices")
        sWriter.WriteLine("exit")


        ' The last line ending in "device" is taken as the target. The header of adb devices does
        ' not end that way, so with no device the value stays "Not Found". The loop also stops at
        ' cmd's echo of the exit line.
        Dim adbTargetdevice As String = "Not Found"
        While Not sReader.EndOfStream
            Dim result As String = sReader.ReadLine()
            If result.EndsWith("device") Then
                adbTargetdevice = result
            End If
            If result.EndsWith("exit") Then
                Exit While
            End If
        End While

        HandleADBProcess.WaitForExit()
        If adbTargetdevice.EndsWith("device") Then
            Dim pakIsInstalled As Boolean = False
            HandleADBProcess.Close()
            HandleADBProcess.Start()
            sReader = HandleADBProcess.StandardOutput
            sWriter = HandleADBProcess.StandardInput
            ' pm path prints "package:<apk path>" only when the package is installed. An empty
            ' name after filtering makes the command list all paths, which also start with
            ' "package:".
            sWriter.WriteLine("adb shell pm path " & ShellSafe(PackageLBL.Text))
            sWriter.WriteLine("exit")
            While Not sReader.EndOfStream
                Dim result As String = sReader.ReadLine()
                If result.EndsWith("exit") Then
                    Exit While
                End If
                If result.StartsWith("package:") Then
                    pakIsInstalled = True
                    Exit While
                End If
            End While
            HandleADBProcess.WaitForExit()
            If pakIsInstalled = True Then
                dnf = IsInstalled.Text
                HandleADBProcess.Close()
                HandleADBProcess.Start()
                Dim ERROReader As StreamReader = HandleADBProcess.StandardError
                sReader = HandleADBProcess.StandardOutput
                sWriter = HandleADBProcess.StandardInput
                ' Runs dumpsys inside an interactive adb shell and keeps up to 18 lines after the
                ' "Package [name]" header, where the versionName line is indented by four spaces.
                ' Closing input lets cmd end after the shell exits, so the loop ends at end of
                ' stream.
                sWriter.WriteLine("adb shell")
                sWriter.WriteLine("dumpsys | grep -A18 " & Chr(34) & "Package \[" & ShellSafe(PackageLBL.Text) & "\]" & Chr(34))
                sWriter.WriteLine("exit")
                sWriter.Close()
                While Not sReader.EndOfStream
                    Dim result As String = sReader.ReadLine()
                    If result.StartsWith("    versionName=") Then
                        ' The last matching line wins. A line "    versionName=2.1" sets dnf to
                        ' 2.1.
                        dnf = result.Replace("    versionName=", "")
                    End If
                End While
                HandleADBProcess.WaitForExit()
            Else
                dnf = NotInstalled.Text
            End If
        Else
            dnf = DeviceNotConnected.Text
        End If
    End Sub

    ''' <summary>
    ''' The form may have closed while the worker ran, so the label is updated only while it is
    ''' visible.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles versionWorker.RunWorkerCompleted
        If Me.Visible = True Then
            StatusLBL.Text = dnf
        End If

    End Sub

    ''' <summary>
    ''' Tries to bring a device online before the version check. On Error Resume Next skips any
    ''' failing statement, so this handler never raises, and a failed step just leaves the device
    ''' list unchanged for versionWorker.
    ''' </summary>
    Private Sub AutoConnect_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles AutoConnect.DoWork
        On Error Resume Next
        Dim macConnectMode As Boolean = False
        Dim connectCMD As New Process
        connectCMD.StartInfo.CreateNoWindow = True
        connectCMD.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        connectCMD.StartInfo.WorkingDirectory = My.Settings.ADBpath
        connectCMD.StartInfo.RedirectStandardInput = True
        connectCMD.StartInfo.RedirectStandardOutput = True
        connectCMD.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        connectCMD.StartInfo.UseShellExecute = False
        ' Close frees any earlier run's resources so Start can reuse the same Process object. The
        ' same Close and Start pair precedes each command below.
        connectCMD.Close()
        connectCMD.Start()
        Dim connectReader As StreamReader = connectCMD.StandardOutput
        Dim connectWriter As StreamWriter = connectCMD.StandardInput
        connectWriter.WriteLine("adb devices")
        connectWriter.WriteLine("exit")


        Dim adbTargetdevice As String = "Not Found"
        While Not connectReader.EndOfStream
            Dim result As String = connectReader.ReadLine()
            If result.EndsWith("device") Then
                adbTargetdevice = result
            End If
            If result.EndsWith("exit") Then
                Exit While
            End If
        End While
        connectCMD.WaitForExit()

        ' A device that is already listed needs no connect.
        If adbTargetdevice.EndsWith("device") Then Exit Sub
        ' ConnectMode 1 connects to HostName, 2 to the address from MacAddressClass.MacConnect,
        ' and any other mode to adbWireless. A mode whose setting is empty falls through to the
        ' adbWireless branch.
        If My.Settings.ConnectMode = 1 And My.Settings.HostName <> Nothing Then
            connectCMD.Close()
            connectCMD.Start()
            connectReader = connectCMD.StandardOutput()
            connectWriter = connectCMD.StandardInput
            connectWriter.WriteLine("adb connect " & My.Settings.HostName)
            connectWriter.WriteLine("exit")
            Dim cResult As String = Nothing
            While Not connectReader.EndOfStream
                cResult = connectReader.ReadLine()
                ' The loop stops at the first recognised reply or at cmd's exit echo. The result
                ' is not kept, and versionWorker's own device query decides what follows.
                If cResult.StartsWith("already") Or cResult.StartsWith("connected") Then
                    Exit While
                ElseIf cResult.StartsWith("unable") Or cResult.EndsWith("exit") Then
                    Exit While
                End If
            End While
            connectCMD.WaitForExit()
        ElseIf My.Settings.ConnectMode = 2 And My.Settings.MacAddress <> "" Then
            macConnectMode = True
            connectCMD.Close()
            connectCMD.Start()
            connectReader = connectCMD.StandardOutput
            connectWriter = connectCMD.StandardInput
            Dim ConnectThis As String = ""
            If macConnectMode = False Then
                ConnectThis = My.Settings.adbWireless
            Else
                Dim MacResult As String = MacAddressClass.MacConnect(My.Settings.MacAddress)
                ConnectThis = MacResult
            End If
            connectWriter.WriteLine("adb connect " & ConnectThis)
            connectWriter.WriteLine("exit")
            Dim cResult As String = Nothing
            While Not connectReader.EndOfStream
                cResult = connectReader.ReadLine()
                If cResult.StartsWith("already") Or cResult.StartsWith("connected") Then
                    Exit While
                ElseIf cResult.StartsWith("unable") Or cResult.EndsWith("exit") Then
                    Exit While
                End If
            End While
            connectCMD.WaitForExit()
        ElseIf My.Settings.adbWireless <> Nothing Then
            connectCMD.Close()
            connectCMD.Start()
            connectReader = connectCMD.StandardOutput()
            connectWriter = connectCMD.StandardInput
            connectWriter.WriteLine("adb connect " & My.Settings.adbWireless)
            connectWriter.WriteLine("exit")
            Dim cResult As String = Nothing
            While Not connectReader.EndOfStream
                cResult = connectReader.ReadLine()
                If cResult.StartsWith("already") Or cResult.StartsWith("connected") Then
                    Exit While
                ElseIf cResult.StartsWith("unable") Or cResult.EndsWith("exit") Then
                    Exit While
                End If
            End While
            connectCMD.WaitForExit()
        End If
    End Sub

    Private Sub AutoConnect_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles AutoConnect.RunWorkerCompleted
        If Me.Visible = True Then
            ' The version check runs after every connect attempt, whatever its result. Without
            ' AutoConnect, Load starts versionWorker itself.
            If versionWorker.IsBusy = False Then
                versionWorker.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Launch button follows the Backup button, so it is hidden in the view-only layout too.
    ''' </summary>
    Private Sub BackpBTN_VisibleChanged(sender As Object, e As EventArgs) Handles BackpBTN.VisibleChanged
        LaunchBTN.Visible = BackpBTN.Visible
    End Sub

    ''' <summary>
    ''' Uses a local process that shadows the field, so a launch does not disturb versionWorker's
    ''' use of HandleADBProcess.
    ''' </summary>
    Private Sub LaunchBTN_Click(sender As System.Object, e As System.EventArgs) Handles LaunchBTN.Click
        Dim HandleADBProcess As New Process
        HandleADBProcess.StartInfo.CreateNoWindow = True
        HandleADBProcess.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        HandleADBProcess.StartInfo.WorkingDirectory = My.Settings.ADBpath
        HandleADBProcess.StartInfo.RedirectStandardInput = True
        HandleADBProcess.StartInfo.RedirectStandardError = True
        HandleADBProcess.StartInfo.RedirectStandardOutput = True
        HandleADBProcess.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        HandleADBProcess.StartInfo.UseShellExecute = False

        ' Nothing happens while AutoConnect is still running.
        If AutoConnect.IsBusy = False Then
            HandleADBProcess.Close()
            HandleADBProcess.Start()
            Dim sReader As StreamReader = HandleADBProcess.StandardOutput
            Dim sWriter As StreamWriter = HandleADBProcess.StandardInput
            Dim devices As Single = 0.0
            sWriter.WriteLine("adb devices")
            sWriter.WriteLine("exit")


            Dim adbTargetdevice As String = "Not Found"
            While Not sReader.EndOfStream
                Dim result As String = sReader.ReadLine()
                If result.EndsWith("device") Then
                    devices += 1.0
                    adbTargetdevice = result
                End If
                If result.EndsWith("exit") Then
                    Exit While
                End If
            End While
            HandleADBProcess.WaitForExit()
            ' Each line ending in "device" counts one device. With two or more, the target would
            ' be ambiguous, so the launch stops with a message.
            If devices > 1.0 Then
                ShowMessage(Me.Text, MoreThanOneDevice.Text)
                Exit Sub
            End If
            If adbTargetdevice.EndsWith("device") Then
                ' RenameClass.Rename's result is split on "|". Field 2 is used as the package name
                ' and field 5 as the activity, and an empty field 5 means nothing can be launched.
                Dim renamedApp As String() = RenameClass.Rename(Me.Tag).ToString.Split("|")
                If renamedApp(5) = "" Then
                    ShowMessage(Me.Text, NotLaunchable.Text)
                    Exit Sub
                End If
                Dim pakIsInstalled As Boolean = False
                HandleADBProcess.Close()
                HandleADBProcess.Start()
                sReader = HandleADBProcess.StandardOutput
                sWriter = HandleADBProcess.StandardInput
                sWriter.WriteLine("adb shell pm path " & ShellSafe(renamedApp(2)))
                sWriter.WriteLine("exit")
                While Not sReader.EndOfStream
                    Dim result As String = sReader.ReadLine()
                    If result.EndsWith("exit") Then
                        Exit While
                    End If
                    If result.StartsWith("package:") Then
                        pakIsInstalled = True
                        Exit While
                    End If
                End While
                HandleADBProcess.WaitForExit()
                If pakIsInstalled = True Then
                    HandleADBProcess.Close()
                    HandleADBProcess.Start()
                    sReader = HandleADBProcess.StandardOutput
                    sWriter = HandleADBProcess.StandardInput
                    ' Starts the component "package/activity" and echoes the exit status. The
                    ' output is read to the end so that cmd can exit before WaitForExit.
                    sWriter.WriteLine("adb shell am start -n " & Chr(34) & ShellSafe(renamedApp(2)) & "/" & ShellSafe(renamedApp(5)) & Chr(34) & " ; exticode=$? ; echo $exticode")
                    sWriter.WriteLine("exit")
                    Dim fx As String = sReader.ReadToEnd()
                    HandleADBProcess.WaitForExit()
                Else
                    ShowMessage(Me.Text, NotInstalled.Text)
                End If
            Else
                ShowMessage(Me.Text, DeviceNotConnected.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recreates MessageForm and shows it modally over this form, so the calling handler waits
    ''' until the message is dismissed.
    ''' </summary>
    Private Sub ShowMessage(ByVal FormTitle As String, ByVal FormMessage As String)
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Handle"
        MessageForm.Text = FormTitle
        MessageForm.MessageBody.Text = FormMessage
        MessageForm.ShowDialog(Me)
    End Sub

End Class
