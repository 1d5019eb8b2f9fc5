' Runs at startup as a hidden launcher, and sets up, dispatches and tears down the rest of the
' application. Load picks the settings file location (a Setting.xml beside the executable switches
' on portable mode) and unpacks the language and ADB archives from resources into a ProgramData
' folder on the Windows drive. It restores settings from XML, opens the form that matches the
' first command-line argument, and then starts a background worker that fetches remote message,
' message-of-day and update XML files. Timer1.Tag carries state between steps: the worker writes
' message/update/change-log codes and RunWorkerCompleted reads them to show dialogs, while
' Timer1_Tick writes "Restart" so that re-running Load skips argument handling. On close, settings
' are written back to XML, the adb server is stopped, and in portable mode every folder the
' program created outside its own directory is deleted.
Imports Ionic.Zip
Public Class StartForm
    ''' <summary>
    ''' Settings file path, defaulting to the per-user local AppData folder; Load points it at the
    ''' executable's folder when a Setting.xml is found there, and the closing handler and
    ''' Timer1_Tick both save to whatever path this holds.
    ''' </summary>
    Dim MainPath As String = Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize\Setting.xml"
    Private Sub StartForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Opens a hidden cmd.exe with redirected input in the ADB folder so that "adb
            ' kill-server" resolves to the bundled adb.exe there; this stops the adb server the
            ' session started, and any failure (such as a missing folder) is ignored so closing
            ' continues.
            Dim proc As New Process
            proc.StartInfo.CreateNoWindow = True
            proc.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            proc.StartInfo.WorkingDirectory = My.Settings.ADBpath
            proc.StartInfo.RedirectStandardInput = True
            proc.StartInfo.RedirectStandardOutput = True
            proc.StartInfo.UseShellExecute = False
            proc.Start()
            Dim procInStream As IO.StreamReader = proc.StandardOutput
            Dim procOutStream As IO.StreamWriter = proc.StandardInput
            Try
                procOutStream.WriteLine("adb kill-server")
            Catch ex As Exception
            End Try

            ' Close only releases the Process component; it doesn't wait for cmd to finish.
            proc.Close()
        Catch ex As Exception
        End Try
        ' Serializes every setting as a child element of a Settings root, named after the setting
        ' and holding its value as text; Load reads this same shape back by element name.
        Dim myXml = New System.Xml.XmlDocument
        Dim root As System.Xml.XmlNode = myXml.AppendChild(myXml.CreateElement("Settings"))
        Dim chile As System.Xml.XmlNode
        For Each setting As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
            Try
                chile = root.AppendChild(myXml.CreateElement(setting.Name))
                ' Settings whose names are invalid XML element names, or whose values can't be
                ' assigned as text, are skipped silently.
                chile.InnerText = setting.PropertyValue
            Catch ex As Exception
            End Try
        Next
        ' Only the non-portable location needs its AppData folder created before saving; in
        ' portable mode MainPath already points at the executable's folder.
        If My.Settings.Portable = False Then
            If My.Computer.FileSystem.DirectoryExists(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize\") = False Then
                Try
                    My.Computer.FileSystem.CreateDirectory(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize")
                Catch ex As Exception
                End Try
            End If
        End If
        Try
            myXml.Save(MainPath)
        Catch ex As Exception
        End Try
        ' Temporary files in the ProgramData folder are removed on every exit; Load re-extracts
        ' the languages each start.
        Try
            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
        Catch ex As Exception
        End Try
        Try
            My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages", FileIO.DeleteDirectoryOption.DeleteAllContents)
        Catch ex As Exception
        End Try
        ' Portable mode removes everything it placed outside its own folder: ADB tools, downloaded
        ' messages, the whole ProgramData folder and the AppData folder, so the machine is left
        ' without its files.
        If My.Settings.Portable = True Then
            Try
                My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
            Try
                My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
            Try
                My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
            Try
                My.Computer.FileSystem.DeleteDirectory(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Also called directly by Timer1_Tick with Nothing arguments to restart the UI, so every step
    ''' here must tolerate running again in the same process.
    ''' </summary>
    Private Sub StartForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Visible = False
        ' Portable mode is chosen by whether the settings file sits beside the executable;
        ' assigning 1 or 0 stores True or False in the Boolean setting.
        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Setting.xml") = True Then
            MainPath = My.Application.Info.DirectoryPath & "\Setting.xml"
            My.Settings.Portable = 1
        Else
            My.Settings.Portable = 0
        End If
        ' Mid(Windir, 1, 2) takes the drive part of the Windows folder, e.g. "C:\Windows" gives
        ' "C:", so all shared files go under that drive's ProgramData.
        If My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\") = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\")
            Catch ex As Exception
            End Try
        End If
        If My.Settings.Portable = False Then
            If My.Computer.FileSystem.DirectoryExists(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize") = False Then
                Try
                    My.Computer.FileSystem.CreateDirectory(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize")
                Catch ex As Exception
                End Try
            End If
        End If
        ' Language defaults to English before the saved settings are read; a saved value loaded
        ' later replaces it.
        If My.Settings.Language = Nothing Then
            My.Settings.Language = "English"
        End If
        Try
            ' Writes the embedded languages archive to disk, extracts it into the ProgramData
            ' folder (giving the Languages subfolder), and then deletes the zip; each step fails
            ' quietly.
            My.Computer.FileSystem.WriteAllBytes(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages.zip", AppResources.LanguagesData, False)
        Catch ex As Exception
        End Try
        Try
            Using zip As ZipFile = ZipFile.Read(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages.zip")
                zip.ExtractAll(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\")
            End Using
        Catch ex As Exception
        End Try
        Try
            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages.zip")
        Catch ex As Exception
        End Try
        If My.Settings.Language = Nothing Then
            My.Settings.Language = "English"
        End If
        Dim LanguageXML As New Xml.XmlDocument
        If My.Settings.Language <> Nothing Then
            ' The RTL checkbox on this hidden form works as the program-wide right-to-left flag:
            ' it is set from the language file and copied to each form opened below.
            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") = True Then
                Try
                    LanguageXML.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
                Catch ex As Exception
                End Try
                Try
                    ' Expects a Language element in the language file with a child named after the
                    ' checkbox; "Yes" turns on right-to-left, and any other text, a missing node
                    ' or a failed load (null reference) turns it off.
                    If LanguageXML.DocumentElement.Item("Language").Item(Me.RTL.Name).InnerText = "Yes" Then
                        Me.RTL.Checked = True
                    Else
                        Me.RTL.Checked = False
                    End If
                Catch ex As Exception
                    Me.RTL.Checked = False
                End Try
            End If
        End If
        ' Restores settings from the XML file written on close; an unreadable file jumps to Free,
        ' keeping the defaults and skipping the save.
        If My.Computer.FileSystem.FileExists(MainPath) = True Then
            Dim xdoc As New Xml.XmlDocument()
            Try
                xdoc.Load(MainPath)
            Catch ex As Exception
                GoTo Free
            End Try
            If xdoc.DocumentElement.Name = "Settings" Then
                Dim table As System.Xml.XmlElement
                For Each setting As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                    Try
                        ' FirstChild is the Settings root when the file was written by this class,
                        ' since no XML declaration is added; each setting is looked up by its own
                        ' name and a missing element throws and is skipped, keeping the current
                        ' value.
                        table = xdoc.FirstChild.Item(setting.Name)
                        ' An empty element becomes Nothing instead of an empty string, so Nothing
                        ' checks elsewhere (such as Language) treat it as unset.
                        If table.InnerText = "" Then
                            setting.PropertyValue = Nothing
                        Else
                            setting.PropertyValue = table.InnerText
                        End If
                    Catch ex As Exception
                    End Try
                Next
                Try
                    ' A wireless adb address containing "-" is discarded and stored as empty; a
                    ' Nothing value throws and is ignored.
                    If My.Settings.adbWireless.Contains("-") = True Then
                        My.Settings.adbWireless = ""
                    End If
                Catch ex As Exception
                End Try
                ' Persists the restored values through the settings provider so the rest of the
                ' session reads them from My.Settings.
                My.Settings.Save()
            End If
        End If
Free:
        ' The bundled ADB archive is re-extracted when any one of the four tool files is missing,
        ' so one deleted file restores the whole set.
        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB\aapt.exe") = False Or My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB\adb.exe") = False Or My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB\AdbWinApi.dll") = False Or My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB\AdbWinUsbApi.dll") = False Then
            Try
                My.Computer.FileSystem.WriteAllBytes(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB.zip", AppResources.AdbBinary, False)
            Catch ex As Exception
                ' If writing or extracting the archive fails, control jumps straight to the ADB
                ' alert and opens the main form, skipping argument handling and the leftover
                ' temp.apk check.
                GoTo Portable
            End Try
            Try
                Using zip As ZipFile = ZipFile.Read(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB.zip")
                    zip.ExtractAll(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\")
                End Using
            Catch ex As Exception
                GoTo Portable
            End Try
            Try
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB.zip")
            Catch ex As Exception
            End Try
        End If
        ' The ADB path is always reset to the extracted folder, overriding any path restored from
        ' settings; the trailing backslash means later appends like "\adb.exe" produce a doubled
        ' separator, which Windows accepts.
        My.Settings.ADBpath = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\ADB\"

        DeviceClass.adbPath = My.Settings.ADBpath
        ' Stops this form from being resized larger than its designed size.
        Me.MaximumSize = Me.Size
        ' A leftover temp.apk from an earlier run is deleted; if it is locked, the user is shown
        ' the folder (or its path when Explorer can't be launched) and asked to remove it.
        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") = True Then
            Dim FF As Boolean = False
            Try
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
            Catch ex As Exception
                FF = True
            End Try
            If FF = True Then
                Try
                    Process.Start(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\")
                    MsgBox("Please remove temp.apk file from opened folder")
                Catch ex As Exception
                    MsgBox("Please remove temp.apk from below path" & vbNewLine & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize")
                End Try
            End If
        End If
        ' Checks only adb.exe and aapt.exe; when either is missing after extraction, the main form
        ' still opens but only after an ADB warning dialog.
        If My.Computer.FileSystem.FileExists(My.Settings.ADBpath & "\aapt.exe") = False Or My.Computer.FileSystem.FileExists(My.Settings.ADBpath & "\adb.exe") = False Then
Portable:
            Call AlertMsg(Me.Text, "ADB !!!")
            If RTL.Checked = True Then
                MainForm.RightToLeft = Windows.Forms.RightToLeft.Yes
            Else
                MainForm.RightToLeft = Windows.Forms.RightToLeft.No
            End If
            MainForm.Show()
        Else
            ' A restart triggered by Timer1_Tick bypasses command-line dispatch, so the arguments
            ' from the original launch aren't handled again.
            If Timer1.Tag = "Restart" Then
                GoTo Restart
            ElseIf My.Application.CommandLineArgs.Count > 0 Then
                ' The first argument carries a file path with an action suffix; e.g.
                ' "C:\a\game.apk|install" puts "C:\a\game.apk" in the row tooltip and "game" as
                ' the cell value.
                If My.Application.CommandLineArgs(0).EndsWith("|install") = True Then
                    InstallForm.DataGridView1.Rows.Add()
                    InstallForm.DataGridView1.Item(1, 0).ToolTipText = My.Application.CommandLineArgs(0).Replace("|install", "")
                    InstallForm.DataGridView1.Item(1, 0).Value = IO.Path.GetFileNameWithoutExtension(My.Application.CommandLineArgs(0).Replace("|install", ""))
                    If RTL.Checked = True Then
                        InstallForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    ' Tags the install form so it can tell it was opened for a single command-line
                    ' file.
                    InstallForm.Tag = "InstallTimer"
                    InstallForm.Show()
                ElseIf My.Application.CommandLineArgs(0).EndsWith("|installA") Then
                    ' IsFirstRun stays enabled until its first tick disables it, marking a short
                    ' window just after startup.
                    IsFirstRun.Enabled = True
                    MonActive()
                    If RTL.Checked = True Then
                        InstallForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    InstallForm.Show()
                    ' Starts a second instance of this executable with the same suffixed argument
                    ' wrapped in quotes, so a path with spaces arrives as one argument.
                    System.Diagnostics.Process.Start(Application.ExecutablePath, """" & My.Application.CommandLineArgs(0) & """")
                ElseIf My.Application.CommandLineArgs(0).EndsWith("|rename") = True Then
                    ' The rename grid keeps the file in column 0 (install uses column 1), with the
                    ' full path as tooltip and the bare name as value.
                    RenameForm.DataGridView1.Rows.Add()
                    RenameForm.DataGridView1.Item(0, 0).ToolTipText = My.Application.CommandLineArgs(0).Replace("|rename", "")
                    RenameForm.DataGridView1.Item(0, 0).Value = IO.Path.GetFileNameWithoutExtension(My.Application.CommandLineArgs(0).Replace("|rename", ""))
                    If RTL.Checked = True Then
                        RenameForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    RenameForm.Show()
                    ' Timer2 is started only after the form is shown.
                    RenameForm.Timer2.Enabled = True
                ElseIf My.Application.CommandLineArgs(0).EndsWith("|renameA") = True Then
                    IsFirstRun.Enabled = True
                    MonActive()
                    If RTL.Checked = True Then
                        RenameForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    RenameForm.Show()
                    System.Diagnostics.Process.Start(Application.ExecutablePath, """" & My.Application.CommandLineArgs(0) & """")
                ElseIf My.Application.CommandLineArgs(0).EndsWith("|compareA") = True Then
                    IsFirstRun.Enabled = True
                    MonActive()
                    If RTL.Checked = True Then
                        CompareForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    CompareForm.Show()
                    System.Diagnostics.Process.Start(Application.ExecutablePath, """" & My.Application.CommandLineArgs(0) & """")
                ElseIf IO.Path.GetExtension(My.Application.CommandLineArgs(0)).ToLower = ".apk" Then
                    ' A bare .apk or .txt path (compared case-insensitively) opens the handle or
                    ' search form with the path passed through its Tag.
                    MonActive()
                    HandleForm.Tag = My.Application.CommandLineArgs(0).ToString
                    If RTL.Checked = True Then
                        HandleForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    HandleForm.Show()
                ElseIf IO.Path.GetExtension(My.Application.CommandLineArgs(0)).ToLower = ".txt" Then
                    MonActive()
                    SearchForm.Tag = My.Application.CommandLineArgs(0).ToString
                    If RTL.Checked = True Then
                        SearchForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    SearchForm.Show()
                ElseIf My.Application.CommandLineArgs(0) = "-mn" Then
                    ' "-mn" starts in the tray: when monitoring is on, only the hidden monitor
                    ' form runs and a balloon shows the monitored directory, with 300 ms passed as
                    ' the requested timeout; otherwise the main form opens as usual.
                    If My.Settings.Monitoring = True Then
                        MonActive()
                        MonitorForm.Notif.Visible = True
                        MonitorForm.Notif.BalloonTipTitle = "APK Organize"
                        MonitorForm.Notif.BalloonTipText = "Monitoring " & My.Settings.MonitoringDirectory
                        MonitorForm.Notif.ShowBalloonTip(300)
                    Else
                        If RTL.Checked = True Then
                            MainForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                        End If
                        MainForm.Show()
                    End If
                Else
                    If RTL.Checked = True Then
                        MainForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                    End If
                    MainForm.Show()
                End If
            Else
' Reached with no arguments or on restart; the tag is cleared first so the next completion or tick
' doesn't see a stale "Restart".
Restart:
                Timer1.Tag = Nothing
                If RTL.Checked = True Then
                    MainForm.RightToLeft = Windows.Forms.RightToLeft.Yes
                Else
                    MainForm.RightToLeft = Windows.Forms.RightToLeft.No

                End If
                MainForm.Show()
                ' The monitor form starts after the main form, and only when monitoring is
                ' enabled.
                MonActive()
            End If
        End If
        ' On a restart the previous network check may still be running, so a new one is started
        ' only when the worker is idle.
        If BackgroundWorker1.IsBusy <> True Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and touches no controls; its only output is settings values, files
    ''' in the Message folder and a code stored in Timer1.Tag for RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ''' Check internet 
            If My.Computer.Network.Ping("dropbox.com") = True Then
                Try
                    Dim x As New Xml.XmlDocument()
                    ' With no resolver, external DTDs and entities referenced by the downloaded
                    ' XML aren't fetched.
                    x.XmlResolver = Nothing
                    Try
                        ' An unreachable message file jumps to Done1, which deletes the local
                        ' Message folder.
                        x.Load("https://updates.example/Message.xml")
                    Catch ex As Exception
                        GoTo Done1
                    End Try
                    Dim Title As String = ""
                    ' Pictures belonging to the message are cached here as "<Name>.jpg" and the
                    ' XML is saved here for the message dialog.
                    If My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message") = False Then
                        My.Computer.FileSystem.CreateDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message")
                    End If
                    ' Starts True and becomes False when any picture is refused, fails to download
                    ' or is still missing; the message is shown only if every picture is present.
                    Dim nopict As Boolean = True
                    ' Walks document children, then their children; the innermost loop reruns the
                    ' same body once per child of each node, so a Form node with three children
                    ' checks its title three times.
                    For Each chanel As Xml.XmlNode In x
                        For Each message As Xml.XmlNode In chanel
                            For Each uploaded As Xml.XmlNode In message
                                If message.Name = "Form" Then
                                    Title = message.Item("Title").InnerText
                                    ' A title equal to the last shown message, empty or the
                                    ' literal "Nothing" means nothing new, so the cached message
                                    ' files are removed.
                                    If Title = My.Settings.LastMessage Or Title = Nothing Or Title = "Nothing" Then
                                        GoTo Done1
                                    End If
                                ElseIf message.Name = "PictureBox" Then
                                    Dim Path As String = message.Item("Tag").InnerText
                                    Dim FileName As String = message.Item("Name").InnerText
                                    ' A picture Name that resolves outside the Message folder
                                    ' (e.g. containing "..\") is refused and suppresses the whole
                                    ' message instead of being downloaded.
                                    If Path <> "" AndAlso Not IsInMessageFolder(FileName) Then
                                        nopict = False
                                    ElseIf Path <> "" Then
                                        Try
                                            ' A zero-length cached picture from an interrupted
                                            ' download is deleted so it is downloaded again below.
                                            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileName & ".jpg") = True Then
                                                If My.Computer.FileSystem.GetFileInfo(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileName & ".jpg").Length = 0 Then
                                                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileName & ".jpg")
                                                End If
                                            End If
                                        Catch ex As Exception
                                        End Try
                                        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileName & ".jpg") = False Then
                                            Try
                                                My.Computer.Network.DownloadFile(Path, Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileName & ".jpg")
                                            Catch ex As Exception
                                                nopict = False
                                            End Try
                                        End If
                                        ' Checks again after the download attempt, since a
                                        ' download can fail without throwing or leave no file
                                        ' behind.
                                        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileName & ".jpg") = False Then
                                            nopict = False
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next
                    ' The saved Message.xml and the "MSG" tag are what the message dialog path
                    ' uses later; a new title whose pictures aren't all present leaves the Message
                    ' folder in place but shows nothing.
                    If Title <> My.Settings.LastMessage And Title <> Nothing And Title <> "Nothing" Then
                        If nopict = True Then
                            Timer1.Tag = "MSG"
                            x.Save(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Message.xml")
                            x.Clone()
                        End If
                    Else
' Also the target of the GoTo jumps above, so every "no new message" outcome clears the Message
' folder.
Done1:
                        Try
                            My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message", FileIO.DeleteDirectoryOption.DeleteAllContents)
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                End Try
                ' Message of day
                Try
                    ' Failures here are swallowed independently, so a missing message of the day
                    ' doesn't stop the update check.
                    Dim x As New Xml.XmlDocument()
                    x.XmlResolver = Nothing
                    x.Load("https://updates.example/Message_Day.xml")
                    If x.DocumentElement.Name = "Message" Then
                        Dim d As System.Xml.XmlElement = x.FirstChild.Item("Day")
                        ' The text of the Day element (under the first child) is stored, while
                        ' "Nothing" or empty text clears DayMessage; RunWorkerCompleted saves the
                        ' setting.
                        If d.FirstChild.Value <> "Nothing" And d.FirstChild.Value <> Nothing Then
                            My.Settings.DayMessage = d.FirstChild.Value
                        Else
                            My.Settings.DayMessage = Nothing
                        End If
                    End If
                Catch ex As Exception
                End Try
                'cheke Last change
                Dim LastVersion As String = My.Application.Info.Version.ToString.Remove(My.Application.Info.Version.ToString.Length - 2)
                Dim LastUpdate As String = LastVersion
                Dim xUpdate As New Xml.XmlDocument()
                Try
                    xUpdate.XmlResolver = Nothing
                    ' A newer release's pictures are cached in the same Message folder used by the
                    ' message dialog.
                    xUpdate.Load("https://updates.example/Update.xml")
                    If My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message") = False Then
                        My.Computer.FileSystem.CreateDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message")
                    End If
                    For Each ChenelU As Xml.XmlNode In xUpdate
                        For Each MessageU As Xml.XmlNode In ChenelU
                            For Each UploadedU As Xml.XmlNode In MessageU
                                If MessageU.Name = "Form" Then
                                    LastUpdate = MessageU.Item("Title").InnerText
                                    ' Versions are compared by stripping the dots and reading the
                                    ' digits as a number, e.g. "2.5.1" gives 251; an equal remote
                                    ' version ends DoWork right away, skipping the change-log
                                    ' check and keeping any "MSG" code already set.
                                    If Val(LastUpdate.Replace(".", "")) = Val(LastVersion.Replace(".", "")) Then
                                        Exit Sub
                                    End If
                                ElseIf MessageU.Name = "PictureBox" Then
                                    Dim PathU As String = MessageU.Item("Tag").InnerText
                                    Dim FileNameU As String = MessageU.Item("Name").InnerText
                                    ' Update pictures are downloaded only when their name resolves
                                    ' inside the Message folder; others are skipped without
                                    ' affecting the update prompt.
                                    If PathU <> "" AndAlso IsInMessageFolder(FileNameU) Then
                                        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileNameU & ".jpg") = False Then
                                            Try
                                                My.Computer.Network.DownloadFile(PathU, Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & FileNameU & ".jpg")
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next
                Catch ex As Exception
                End Try
                ' Offers an update only when the remote number is higher and isn't the version the
                ' user chose to skip, e.g. remote "2.5.2" (252) against local 251.
                If Val(LastUpdate.Replace(".", "")) > Val(LastVersion.Replace(".", "")) And LastUpdate <> My.Settings.DontUpdate And LastUpdate <> Nothing Then
                    If Timer1.Tag = "MSG" Then
                        Timer1.Tag = "MSGUpdate"
                    Else
                        Timer1.Tag = "Update"
                    End If
                    ' The update XML is stored for the update dialog to read.
                    xUpdate.Save(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Update.xml")
                    xUpdate.Clone()
                ElseIf (Val(My.Settings.ChangeLog.Replace(".", "")) < Val(LastVersion.Replace(".", "")) Or My.Settings.ChangeLog = Nothing) Then
                    ' Otherwise, when the stored change-log version is lower than the current one
                    ' or unset, the change log is queued, combined with "MSG" when a message is
                    ' pending.
                    If Timer1.Tag = "MSG" Then
                        Timer1.Tag = "MSGChange"
                    Else
                        Timer1.Tag = "Change"
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork finishes and turns the Timer1.Tag code into dialogs, then
    ''' resets it.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Dialog owner is the last open form other than this launcher and the monitor form,
        ' falling back to MainForm.
        Dim MF As Form = MainForm
        For Each F As Form In My.Application.OpenForms
            If F.Name <> Me.Name And F.Name <> MonitorForm.Name Then
                MF = F
            End If
        Next
        Try
            ' Saves settings changed by the worker, such as the message of the day.
            My.Settings.Save()
        Catch ex As Exception
        End Try
        ' Each dialog is closed before ShowDialog so it is never shown modally while it is already
        ' open.
        If Timer1.Tag = "MSG" Then
            Try
                DevMessageForm.Close()
                DevMessageForm.ShowDialog(MF)
            Catch ex As Exception
            End Try
        End If
        If Timer1.Tag = "Update" Then
            Try
                UpdateForm.Close()
                UpdateForm.ShowDialog(MF)
            Catch ex As Exception
            End Try
        End If
        If Timer1.Tag = "Change" Then
            Try
                ChangeLogForm.Close()
                ChangeLogForm.ShowDialog(MF)
            Catch ex As Exception
            End Try
        End If
        ' Combined codes show the developer message first and then the change log or update
        ' dialog, each modal in turn.
        If Timer1.Tag = "MSGChange" Then
            Try
                DevMessageForm.Close()
                DevMessageForm.ShowDialog(MainForm)
            Catch ex As Exception
            End Try
            Try
                ChangeLogForm.Close()
                ChangeLogForm.ShowDialog(MF)
            Catch ex As Exception
            End Try
        End If
        If Timer1.Tag = "MSGUpdate" Then
            Try
                DevMessageForm.Close()
                DevMessageForm.ShowDialog(MainForm)
            Catch ex As Exception
            End Try
            Try
                UpdateForm.Close()
                UpdateForm.ShowDialog(MF)
            Catch ex As Exception
            End Try
        End If
        ' Cleared so a later restart or worker run starts from no pending dialog.
        Timer1.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Restarts the UI in place: it closes the main form, saves settings as on exit, removes the
    ''' extracted languages and re-runs Load, which sees the "Restart" tag and goes straight to
    ''' showing the main form.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' The tag is set before MainForm.Close so that Load, called further down, takes the
        ' restart branch.
        Timer1.Tag = "Restart"
        MainForm.Close()

        ' Same serialization as the closing handler, so a language or other setting changed in the
        ' running session survives the reload.
        Dim myXml = New System.Xml.XmlDocument
        Dim root As System.Xml.XmlNode = myXml.AppendChild(myXml.CreateElement("Settings"))
        Dim chile As System.Xml.XmlNode
        For Each setting As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
            Try
                chile = root.AppendChild(myXml.CreateElement(setting.Name))
                chile.InnerText = setting.PropertyValue
            Catch ex As Exception
            End Try
        Next
        If My.Settings.Portable = False Then
            If My.Computer.FileSystem.DirectoryExists(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize") = False Then
                Try
                    My.Computer.FileSystem.CreateDirectory(Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize")
                Catch ex As Exception
                End Try
            End If
        End If
        Try
            myXml.Save(MainPath)
        Catch ex As Exception
        End Try
        ' Removing the extracted languages makes Load unpack fresh copies from resources.
        Try
            My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages", FileIO.DeleteDirectoryOption.DeleteAllContents)
        Catch ex As Exception
        End Try
        ' Load clears the "Restart" tag itself once it reaches the restart branch.
        StartForm_Load(Nothing, Nothing)
        ' Disabled after the reload so the restart runs once per enable.
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' Shows a modal message box owned by this form, reusing MessageForm and matching this form's
    ''' right-to-left setting.
    ''' </summary>
    Private Sub AlertMsg(ByVal title As String, ByVal msg As String)
        ' Closing first lets ShowDialog be called even if the form is already open.
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Start"
        MessageForm.Text = title
        MessageForm.MessageBody.Text = msg
        MessageForm.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Disables itself on its first tick, so IsFirstRun.Enabled is True only for the first timer
    ''' interval after it is switched on.
    ''' </summary>
    Private Sub IsFirstRun_Tick(sender As System.Object, e As System.EventArgs) Handles IsFirstRun.Tick
        IsFirstRun.Enabled = False
    End Sub
    ''' <summary>
    ''' Reports whether a picture name, as "&lt;name&gt;.jpg", stays inside the Message folder once
    ''' resolved.
    ''' </summary>
    Private Function IsInMessageFolder(ByVal fileName As String) As Boolean
        Try
            Dim baseDir As String = IO.Path.GetFullPath(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\")
            ' GetFullPath collapses ".." segments, e.g. "..\x" resolves to the parent folder and
            ' fails the prefix test; invalid path characters throw and return False.
            Dim target As String = IO.Path.GetFullPath(baseDir & fileName & ".jpg")
            ' The base path keeps its trailing separator, so a sibling folder whose name begins
            ' with "Message" doesn't pass the prefix test.
            Return target.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Starts the folder monitor in the background only when monitoring is enabled; it is made
    ''' fully transparent and invisible before Show so no window appears.
    ''' </summary>
    Private Sub MonActive()
        If My.Settings.Monitoring = True Then
            If RTL.Checked = True Then
                MonitorForm.RightToLeft = Windows.Forms.RightToLeft.Yes
            End If
            MonitorForm.Opacity = 0.0
            MonitorForm.Visible = False
            MonitorForm.Show()
        End If
    End Sub
End Class
