' Serves as the program's hub window, from which the user opens each work form, sets options and
' manages registry entries. Opening a work form always follows one order: reset its default
' instance, copy the right-to-left choice from StartForm.RTL, show it while owned by this form,
' detach it, then close this form. The FormClosing handler then sees that form still open and
' leaves the program running; otherwise it either hides into the monitor's tray icon or closes
' StartForm. Translations are read from a language XML into the LocalLanguage grid during Load,
' and Translator uses that grid for every message. Changing the language, importing or resetting
' tags the Language menu with "Restart" and arms StartForm.Timer1.
Imports System.Security.Principal
Imports Microsoft.Win32
Imports System.Xml

Public Class MainForm

    ''' <summary>
    ''' Starts as a Setting.xml under the user's local AppData folder. Load switches it to the
    ''' Setting.xml beside the executable when that file exists. In this form it is used only by
    ''' Reset, which deletes whichever file it points to.
    ''' </summary>
    Dim ConfigXMLfile As String = Environ("UserProfile") & "\AppData\Local\ZENMEVEL\apkOrganize\Setting.xml"


    ''' <summary>
    ''' Sends dropped files to the install or rename form, depending on My.Settings.MainDragDrop: 1
    ''' means install, 2 means rename, and any other value ignores the drop.
    ''' </summary>
    Private Sub MainForm_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' DragEnter accepts every kind of data, so drops that are not file lists are filtered out
        ' here.
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        If My.Settings.MainDragDrop = 1 Then
            Dim flag As Boolean = False
            ' Each dropped path adds one grid row, and only paths ending in ".apk" are used, in
            ' any letter case. For example, "C:\a\Game.APK" adds a row showing "Game" with the
            ' full path as its tooltip.
            For Each file As Object In e.Data.GetData(DataFormats.FileDrop)
                If IO.Path.GetExtension(file).ToLower = ".apk" Then
                    With InstallForm
                        .DataGridView1.Rows.Add()
                        ' The install grid keeps the name in column 1, while the rename grid keeps
                        ' it in column 0.
                        .DataGridView1.Item(1, .DataGridView1.Rows.Count - 1).ToolTipText = file.ToString
                        .DataGridView1.Item(1, .DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(file.ToString)
                    End With
                    flag = True
                End If
            Next
            ' If no APK was dropped, nothing opens and this form stays as it is.
            If flag = True Then
                If StartForm.RTL.Checked Then
                    InstallForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                End If
                ' Marks the install form as opened by a drop, as opposed to the Install button,
                ' which leaves Tag untouched.
                InstallForm.Tag = "DragInstall"
                ' The owner is set only while Show runs and is cleared afterwards. Closing this
                ' form would otherwise also close the owned form.
                InstallForm.Owner = Me
                InstallForm.Show()
                InstallForm.Owner = Nothing
                ' Show must come before Close. FormClosing then finds InstallForm open and does
                ' not shut the program down or drop to the tray.
                Close()
            Else

            End If
        ElseIf My.Settings.MainDragDrop = 2 Then
            Dim flag As Boolean = False
            For Each file As Object In e.Data.GetData(DataFormats.FileDrop)
                If IO.Path.GetExtension(file).ToLower = ".apk" Then
                    With RenameForm
                        .DataGridView1.Rows.Add()
                        .DataGridView1.Item(0, .DataGridView1.Rows.Count - 1).ToolTipText = file.ToString
                        .DataGridView1.Item(0, .DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(file.ToString)
                    End With
                    flag = True
                End If
            Next
            If flag = True Then
                If StartForm.RTL.Checked Then
                    RenameForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                End If
                ' Marks the rename form as opened by a drop.
                RenameForm.Tag = "DragRename"
                RenameForm.Owner = Me
                RenameForm.Show()
                RenameForm.Owner = Nothing
                Close()
            Else

            End If
        Else

        End If
    End Sub

    Private Sub MainForm_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Every drag is accepted here, so the drop cursor appears for any data; the real filtering
        ' happens in DragDrop.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Any error in the checks below is skipped, so closing never fails part way.
        On Error Resume Next

        ' A Tag of "Restart" means a language change, import or reset has armed
        ' StartForm.Timer1. In that case all shutdown and tray handling is skipped.
        If LanguageToolStripMenuItem.Tag <> "Restart" Then
            ' Stays True only when none of the five work forms is open. Opening one of them from
            ' this form therefore closes only this window.
            Dim flag As Boolean = True
            For Each openForms As Form In My.Application.OpenForms
                If openForms.Name = RenameForm.Name Then
                    flag = False
                ElseIf openForms.Name = CompareForm.Name Then
                    flag = False
                ElseIf openForms.Name = SearchForm.Name Then
                    flag = False
                ElseIf openForms.Name = InstallForm.Name Then
                    flag = False
                ElseIf openForms.Name = BackupForm.Name Then
                    flag = False
                End If
            Next
            If flag = True Then
                ' With folder monitoring on, the program keeps running hidden in the tray. The
                ' balloon names the folder being watched.
                If My.Settings.Monitoring = True Then
                    MonitorForm.Opacity = 0
                    MonitorForm.Visible = False
                    MonitorForm.Notif.Visible = True
                    MonitorForm.Notif.BalloonTipTitle = "APK Organize"
                    MonitorForm.Notif.BalloonTipText = Translator("MonitoringVar", "Monitoring") & " " & My.Settings.MonitoringDirectory
                    ' The balloon is requested for 300 milliseconds.
                    MonitorForm.Notif.ShowBalloonTip(300)
                Else
                    ' With monitoring off and no work form open, closing this form also closes
                    ' StartForm.
                    StartForm.Close()
                End If
            Else

            End If
        Else

        End If
    End Sub


    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Centers only when opened with an owner. At program start no owner is set, so the
        ' designer position is kept.
        If Not IsNothing(Me.Owner) Then
            Me.CenterToParent()
        Else

        End If

        ' A Setting.xml beside the executable marks a portable setup. Reset then deletes that file
        ' instead of the AppData one.
        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Setting.xml") = True Then
            ConfigXMLfile = My.Application.Info.DirectoryPath & "\Setting.xml"
        End If

        ' Setting the minimum and maximum sizes to the current size stops the user resizing the
        ' window.
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size

        ' Install, Rename and Backup need both aapt.exe and adb.exe in the configured folder; if
        ' either is missing, all three stay disabled. Search and Compare do not depend on them.
        If My.Computer.FileSystem.FileExists(My.Settings.ADBpath & "\aapt.exe") = False Or My.Computer.FileSystem.FileExists(My.Settings.ADBpath & "\adb.exe") = False Then
            InstallBTN.Enabled = False
            RenameBTN.Enabled = False
            BackupBTN.Enabled = False
        Else
            InstallBTN.Enabled = True
            RenameBTN.Enabled = True
            BackupBTN.Enabled = True
        End If

        ' Shows the saved drag-and-drop mode, where 1 is install, 2 is rename and anything else is
        ' none.
        If My.Settings.MainDragDrop = 1 Then
            InstallToolStripMenuItem.Checked = True
        ElseIf My.Settings.MainDragDrop = 2 Then
            RenameToolStripMenuItem.Checked = True
        Else
            NoneToolStripMenuItem.Checked = True
        End If

        Try
            ' OpenSubKey returns Nothing when the key does not exist. The resulting exception is
            ' swallowed, so the item stays unchecked.
            If Registry.ClassesRoot.OpenSubKey(".apk\shell\APKOrganize", True).GetValue("MUIVerb") = "APK Organize" Then
                IntegrateIntoExplorerToolStripMenuItem.Checked = True
            Else
            End If
        Catch ex As Exception

        End Try


        '====================================================================================
        Dim Language As New XmlDocument
        ' No resolver is set, so parsing the language file fetches no external DTDs or entities.
        Language.XmlResolver = Nothing

        ' The language file is looked up by the saved language name. The ProgramData folder is on
        ' the Windows drive, whose letter and colon are the first two characters of %Windir% (for
        ' example "C:" from "C:\Windows").
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                Language.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
                MsgBox("Language Error !!!")
            End Try

            ' Translations are found at /root/<form name>/<control name>. Controls inside a
            ' TableLayoutPanel are handled one level down, and menus up to four levels deep. A
            ' missing entry leaves that text unchanged, except inside the TableLayoutPanel loop,
            ' which has no Try.
            For Each Item As Control In Me.Controls
                If Item.GetType = GetType(TableLayoutPanel) Then
                    For Each subItem As Control In Item.Controls
                        subItem.Text = Language.DocumentElement(Me.Name)(subItem.Name).InnerText
                    Next
                ElseIf Item.GetType = GetType(MenuStrip) Then
                    For Each menuItem As ToolStripMenuItem In MainMenuStrip.Items
                        Try
                            menuItem.Text = Language.DocumentElement(Me.Name)(menuItem.Name).InnerText
                        Catch ex As Exception
                        End Try
                        For Each subItem As ToolStripMenuItem In menuItem.DropDownItems
                            Try
                                subItem.Text = Language.DocumentElement(Me.Name)(subItem.Name).InnerText
                            Catch ex As Exception
                            End Try
                            For Each subSubItem As ToolStripMenuItem In subItem.DropDownItems
                                Try
                                    subSubItem.Text = Language.DocumentElement(Me.Name)(subSubItem.Name).InnerText
                                Catch ex As Exception

                                End Try
                                For Each subSubSubItem As ToolStripMenuItem In subSubItem.DropDownItems
                                    Try
                                        subSubSubItem.Text = Language.DocumentElement(Me.Name)(subSubSubItem.Name).InnerText
                                    Catch ex As Exception

                                    End Try
                                Next
                            Next
                        Next
                    Next
                Else
                    Try
                        Item.Text = Language.DocumentElement(Me.Name)(Item.Name).InnerText
                    Catch ex As Exception

                    End Try
                End If
            Next


            ' Copies each key listed in VarNames, together with its translated text, into the
            ' LocalLanguage grid; Translator later searches this grid. Keys with no entry in the
            ' file leave a row with an empty text column.
            For i As Integer = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items.Item(i).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = Language.DocumentElement(Me.Name)(VarNames.Items.Item(i)).InnerText
                Catch ex As Exception
                End Try
            Next


        End If

        '====================================================================================
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            For Each Item As ToolStripMenuItem In LanguageToolStripMenuItem.DropDownItems
                ' A language menu item is checked when its name starts with the saved language,
                ' ignoring case. For example, "French" matches an item named
                ' FrenchToolStripMenuItem.
                If Mid(Item.Name, 1, My.Settings.Language.Length).ToLower = My.Settings.Language.ToLower And Not My.Settings.Language = Nothing Then
                    Item.Checked = True
                Else
                    Item.Checked = False
                End If
            Next
        Else
            ' With no language set, or no file for it, English is shown as the active language.
            EnglishToolStripMenuItem.Checked = True
        End If
        '====================================================================================
        Dim identity As WindowsIdentity = WindowsIdentity.GetCurrent
        Dim principal As New WindowsPrincipal(identity)
        ' Both registry features write to HKEY_CLASSES_ROOT or HKEY_LOCAL_MACHINE, so they are
        ' enabled only when the process runs as an Administrator.
        Dim flag As Boolean = principal.IsInRole(WindowsBuiltInRole.Administrator)
        AssociateAPKFilesToolStripMenuItem.Enabled = flag
        IntegrateIntoExplorerToolStripMenuItem.Enabled = flag

        ' Portable mode is shown as on exactly when a Setting.xml sits beside the executable.
        PortableToolStripMenuItem.Checked = My.Computer.FileSystem.FileExists(Application.StartupPath & "\Setting.xml")

    End Sub

    Private Sub SearchBTN_Click(sender As System.Object, e As System.EventArgs) Handles SearchBTN.Click
        ' Closing first discards any earlier default instance, so the form opens fresh. Every
        ' other work-form button follows the same pattern.
        SearchForm.Close()
        If StartForm.RTL.Checked Then
            SearchForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
        SearchForm.Owner = Me
        SearchForm.Show()
        SearchForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub CompareBTN_Click(sender As System.Object, e As System.EventArgs) Handles CompareBTN.Click
        CompareForm.Close()
        If StartForm.RTL.Checked Then
            CompareForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub RenameBTN_Click(sender As System.Object, e As System.EventArgs) Handles RenameBTN.Click
        RenameForm.Close()
        If StartForm.RTL.Checked Then
            RenameForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub InstallBTN_Click(sender As System.Object, e As System.EventArgs) Handles InstallBTN.Click
        InstallForm.Close()
        If StartForm.RTL.Checked Then
            InstallForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub BackupBTN_Click(sender As System.Object, e As System.EventArgs) Handles BackupBTN.Click
        BackupForm.Close()
        If StartForm.RTL.Checked Then
            BackupForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
        BackupForm.Owner = Me
        BackupForm.Show()
        BackupForm.Owner = Nothing
        Me.Close()
    End Sub

    Private Sub AssociateAPKFilesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AssociateAPKFilesToolStripMenuItem.Click
        Try
            ' Links the .apk extension to this executable. Windows passes the chosen file as the
            ' quoted %1 argument.
            Registry.ClassesRoot.CreateSubKey(".apk").SetValue("", ".apk")
            Registry.ClassesRoot.CreateSubKey(".apk\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%1"" ")
        Catch ex As Exception
            ' Any registry failure is reported as a request to run with administrator rights.
            MessageFormAuto(Me.Text, Translator("RunAsVar", "Please ensure you ran APK Organize with""Run As Administrator"""))
        End Try
    End Sub

    Private Sub ChangeLogToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ChangeLogToolStripMenuItem.Click
        ' About, change log and favorite folders open as modal dialogs owned by this form, so this
        ' form stays open.
        Call ChangeLogForm.Close()
        ChangeLogForm.ShowDialog(Me)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutForm.Close()
        If StartForm.RTL.Checked Then
            AboutForm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
        AboutForm.ShowDialog(Me)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        StartForm.Close()
    End Sub

    Private Sub IntegrateIntoExplorerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles IntegrateIntoExplorerToolStripMenuItem.Click
        ' The check state is flipped before the work is done, so it decides whether the entries
        ' are added or removed.
        IntegrateIntoExplorerToolStripMenuItem.Checked = Not IntegrateIntoExplorerToolStripMenuItem.Checked
        If IntegrateIntoExplorerToolStripMenuItem.Checked = True Then
            Try
                ' Uses the 64-bit view of HKEY_LOCAL_MACHINE, so the entries land in the native
                ' hive even when the process runs as 32-bit.
                Dim LocalMachine_Registry64 As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                ' Five shell verbs are created, each with a command subkey.
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename\command")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install\command")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename\command")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall\command")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare")
                LocalMachine_Registry64.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare\command")


                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename", True).SetValue("", Translator("RenameExVal", "Rename APK"))
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename", True).SetValue("icon", Application.ExecutablePath)
                ' Each verb's command passes the file path and an action word joined by "|". The
                ' words are rename, install, renameA, installA and compareA.
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename\command", True).SetValue("", """" & Application.ExecutablePath & """""%1|rename""")
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install", True).SetValue("", Translator("InstallExVar", "Install APK"))
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install", True).SetValue("icon", Application.ExecutablePath)
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install\command", True).SetValue("", """" & Application.ExecutablePath & """""%1|install""")
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename", True).SetValue("", Translator("RenameAExVal", "Add to Rename List"))
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename", True).SetValue("icon", Application.ExecutablePath)
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename\command", True).SetValue("", """" & Application.ExecutablePath & """""%1|renameA""")
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall", True).SetValue("", Translator("InstallAExVar", "Add to Install List"))
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall", True).SetValue("icon", Application.ExecutablePath)
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall\command", True).SetValue("", """" & Application.ExecutablePath & """""%1|installA""")
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare", True).SetValue("", Translator("CompareExVar", "Add to Compare List"))
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare", True).SetValue("icon", Application.ExecutablePath)
                LocalMachine_Registry64.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare\command", True).SetValue("", """" & Application.ExecutablePath & """""%1|compareA""")

                ' Adds a cascading "APK Organize" entry to the .apk context menu. SubCommands
                ' lists the verbs created above by name.
                Registry.ClassesRoot.CreateSubKey(".apk\shell\APKOrganize")
                Registry.ClassesRoot.OpenSubKey(".apk\shell\APKOrganize", True).SetValue("MUIVerb", "APK Organize")
                Registry.ClassesRoot.OpenSubKey(".apk\shell\APKOrganize", True).SetValue("icon", Application.ExecutablePath)
                Registry.ClassesRoot.OpenSubKey(".apk\shell\APKOrganize", True).SetValue("SubCommands", "apkorganize.rename;apkorganize.install;|;apkorganize.addtorename;apkorganize.addtoinstall;apkorganize.addtocompare")


            Catch ex As Exception
                MessageFormAuto(Me.Text, Translator("RunAsVar", "Please ensure you ran APK Organize with""Run As Administrator"""))
            End Try
        Else
            Dim LocalMachine_Registry64 As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Try
                ' Each command subkey is deleted before its parent, because DeleteSubKey throws
                ' when a key still has subkeys. The first failure skips the remaining deletes
                ' without any message.
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename\command")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install\command")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename\command")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall\command")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare\command")

                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.rename")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.install")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtorename")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtoinstall")
                LocalMachine_Registry64.DeleteSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\CommandStore\shell\apkorganize.addtocompare")
            Catch ex As Exception
            End Try

            Try
                Registry.ClassesRoot.DeleteSubKey(".apk\shell\APKOrganize")
            Catch ex As Exception
                MessageFormAuto(Me.Text, Translator("RunAsVar", "Please ensure you ran APK Organize with""Run As Administrator"""))
            End Try


        End If

        Try
            ' Re-reads the registry so the check mark follows the stored MUIVerb when the key can
            ' be read. If the key is missing, the swallowed exception leaves the toggled state as
            ' it is.
            If Registry.ClassesRoot.OpenSubKey(".apk\shell\APKOrganize", True).GetValue("MUIVerb") = "APK Organize" Then
                IntegrateIntoExplorerToolStripMenuItem.Checked = True
            Else
                IntegrateIntoExplorerToolStripMenuItem.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LanguageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LanguageToolStripMenuItem.Click

    End Sub

    Private Sub EnglishToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EnglishToolStripMenuItem.Click

    End Sub

    Private Sub LanguageToolStripMenuItem_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles LanguageToolStripMenuItem.DropDownItemClicked
        On Error Resume Next
        ' Each language item's Tag holds the language name, which Load later uses as the file
        ' name.
        My.Settings.Language = e.ClickedItem.Tag.ToString
        My.Settings.Save()
        ' The "Restart" tag makes FormClosing skip all shutdown and tray handling.
        LanguageToolStripMenuItem.Tag = "Restart"
        StartForm.Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the translated text stored in LocalLanguage for Name, or the English Value given by
    ''' the caller. It falls back to Value when no language file was loaded in Load, since the grid
    ''' is then empty.
    ''' </summary>
    Private Function Translator(Name As String, Value As String) As Object
        For i As Integer = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, i).Value = Name Then
                Return LocalLanguage.Item(1, i).Value
            Else

            End If
        Next
        Return Value
    End Function

    Private Sub MobileVersionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MobileVersionToolStripMenuItem.Click
        Dim drpbox As String = "https://forum.example/showthread.php?p=1000"
        ' If no handler can open the link, the link is copied to the clipboard instead and the
        ' user is told.
        Try
            Process.Start(drpbox)
        Catch ex As Exception
            Clipboard.SetText(drpbox)
            MessageFormAuto(Me.Text, Translator("OpenFailed", "Link copied to clipboard"))
        End Try
    End Sub

    Private Sub FavoriteFoldersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FavoriteFoldersToolStripMenuItem.Click
        Call FavoriteFoldersForm.Close()
        ' Unlike the other dialogs, this copies this form's own RightToLeft, not StartForm.RTL.
        FavoriteFoldersForm.RightToLeft = Me.RightToLeft
        FavoriteFoldersForm.ShowDialog(Me)
    End Sub

    Private Sub CheckForUpdateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
        ' Does nothing while StartForm.BackgroundWorker1 is busy.
        If Not StartForm.BackgroundWorker1.IsBusy Then
            If My.Computer.Network.Ping("dropbox.com") = True Then
                Dim Currentversion As String = My.Application.Info.Version.ToString.Remove(My.Application.Info.Version.ToString.Length - 2)
                Dim Nowversion As String = Currentversion
                Dim doc As New XmlDocument
                doc.XmlResolver = Nothing
                Try
                    doc.Load("https://downloads.example/Update.xml")
                    If Not My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message") Then
                        My.Computer.FileSystem.CreateDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message")
                    Else

                    End If
                    ' Walks the update document. Inside each top-level node, each child is handled
                    ' by its element name, and this happens once for each of that child's own
                    ' children.
                    For Each node As XmlNode In doc
                        For Each item As XmlNode In node
                            For Each subItem As XmlNode In item
                                Select Case item.Name
                                    Case "Form"
                                        ' Title holds the published version. For example, "2.1.6"
                                        ' gives 216, which is more than 215 and counts as newer.
                                        ' An equal number exits at once, without any message.
                                        Nowversion = item("Title").InnerText
                                        If Val(Nowversion.Replace(".", "")) = Val(Currentversion.Replace(".", "")) Then
                                            Exit Sub
                                        End If

                                    Case "PictureBox"
                                        ' Tag holds a download address and Name holds a file name.
                                        ' The image is saved as <Name>.jpg in the Message folder,
                                        ' unless it already exists or its path resolves outside
                                        ' that folder.
                                        Dim DirectLink As String = item("Tag").InnerText
                                        Dim pictureName As String = item("Name").InnerText
                                        If Not DirectLink = "" Then
                                            Dim messageFolder As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message"
                                            Dim picturePath As String = messageFolder & "\" & pictureName & ".jpg"
                                            If IsInsideFolder(messageFolder, picturePath) AndAlso Not My.Computer.FileSystem.FileExists(picturePath) Then
                                                Try
                                                    My.Computer.Network.DownloadFile(DirectLink, picturePath)
                                                Catch ex As Exception

                                                End Try
                                            End If
                                        End If
                                End Select
                            Next
                        Next
                    Next
                Catch ex As Exception
                    ' Any error while loading or walking the document ends the check with a
                    ' failure message.
                    MessageFormAuto(Me.Text, Translator("UpdateFailed", "Update failed"))
                    Exit Sub
                End Try

                ' Only a newer version saves the document as Message\Update.xml and opens
                ' UpdateForm. A lower published version is reported as up to date.
                If Val(Nowversion.Replace(".", "")) > Val(Currentversion.Replace(".", "")) And Not Nowversion = Nothing Then
                    doc.Save(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Update.xml")
                    doc.Clone()
                    UpdateForm.ShowDialog(Me)
                Else
                    MessageFormAuto(Me.Text, Translator("IsUpToDate", "APK Organize is up to date"))
                End If
            Else
                MessageFormAuto(Me.Text, Translator("CheckInternet", "Check your internet"))
            End If
        Else

        End If
    End Sub


    ''' <summary>
    ''' Tells whether path resolves to a location under folder. Both are made absolute, and folder
    ''' gets a trailing separator. For example, "C:\M\..\x.jpg" resolves to "C:\x.jpg", which does
    ''' not start with "C:\M\", so the result is False. The trailing separator also stops
    ''' "C:\M2\x.jpg" from matching "C:\M". Paths that cannot be resolved return False.
    ''' </summary>
    Private Function IsInsideFolder(folder As String, path As String) As Boolean
        Try
            Dim root As String = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Return IO.Path.GetFullPath(path).StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows text in the shared MessageForm as a modal dialog owned by this form. Its Tag is set to
    ''' "0,Main" each time, and any earlier instance is closed first.
    ''' </summary>
    Private Sub MessageFormAuto(Title As String, Message As String)
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Main"
        MessageForm.Text = Title
        MessageForm.MessageBody.Text = Message
        MessageForm.ShowDialog(Me)
    End Sub

    Private Sub InstallToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InstallToolStripMenuItem.Click
        ' Each drag-mode item saves its mode number and unchecks the other two. The clicked item's
        ' own check mark is not set here.
        My.Settings.MainDragDrop = 1
        RenameToolStripMenuItem.Checked = False
        NoneToolStripMenuItem.Checked = False
        My.Settings.Save()

    End Sub


    Private Sub RenameToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        My.Settings.MainDragDrop = 2
        InstallToolStripMenuItem.Checked = False
        NoneToolStripMenuItem.Checked = False
        My.Settings.Save()
    End Sub

    Private Sub NoneToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles NoneToolStripMenuItem.Click
        My.Settings.MainDragDrop = 0
        InstallToolStripMenuItem.Checked = False
        RenameToolStripMenuItem.Checked = False
        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' Writes every setting as a child element of a &lt;Settings&gt; root. The element is appended
    ''' before its text is set, so a setting whose value is Nothing is left as an empty element.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        Dim ConfigExportSaveDialog As New SaveFileDialog
        ConfigExportSaveDialog.Filter = "XML Files|*.xml"
        If ConfigExportSaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Configs As New XmlDocument
            Dim XmlRoot As XmlNode = Configs.AppendChild(Configs.CreateElement("Settings"))
            For Each settingValue As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                Try
                    Dim xmLItem As XmlNode = XmlRoot.AppendChild(Configs.CreateElement(settingValue.Name))
                    xmLItem.InnerText = settingValue.PropertyValue.ToString
                Catch ex As Exception

                End Try
            Next
            Configs.Save(ConfigExportSaveDialog.FileName)
        Else

        End If
    End Sub

    Private Sub ImportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        Dim ConfigImportOpenDialog As New OpenFileDialog
        ConfigImportOpenDialog.Filter = "XML Files|*.xml"
        If ConfigImportOpenDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Configs As New XmlDocument
            Configs.XmlResolver = Nothing
            Configs.Load(ConfigImportOpenDialog.FileName)
            ' Only files whose root element is <Settings> are imported; any other file is ignored
            ' without a message.
            If Configs.DocumentElement.Name = "Settings" Then
                For Each settingValue As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                    Try
                        ' A setting with no matching element raises an exception that is
                        ' swallowed, so it keeps its current value. Values are assigned as text.
                        Dim xmlItem As XmlElement = Configs.FirstChild.Item(settingValue.Name)
                        settingValue.PropertyValue = xmlItem.InnerText
                    Catch ex As Exception

                    End Try
                Next
                My.Settings.Save()
                ' The program is restarted through StartForm.Timer1 so the imported settings,
                ' including the language, are applied.
                LanguageToolStripMenuItem.Tag = "Restart"
                StartForm.Timer1.Enabled = True
            Else

            End If
        Else

        End If
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        ' Restores the defaults, deletes the settings file chosen in Load, and permanently deletes
        ' the shared ProgramData folder with its languages and messages. The restart that follows
        ' reloads everything.
        My.Settings.Reset()
        My.Settings.Save()
        Try
            If My.Computer.FileSystem.FileExists(ConfigXMLfile) Then
                My.Computer.FileSystem.DeleteFile(ConfigXMLfile)
            Else
            End If
        Catch ex As Exception
        End Try
        Try
            My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize", Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        Catch ex As Exception
        End Try
        LanguageToolStripMenuItem.Tag = "Restart"
        StartForm.Timer1.Enabled = True
    End Sub

    Private Sub MainForm_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
    End Sub

    Private Sub ZENMEVELSoftwareTranslatorToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ZENMEVELSoftwareTranslatorToolStripMenuItem.Click
        ' Same open-or-copy handling as the other link item.
        Dim drpbox As String = "https://downloads.example/Translator.rar"
        Try
            Process.Start(drpbox)
        Catch ex As Exception
            Clipboard.SetText(drpbox)
            MessageFormAuto(Me.Text, Translator("OpenFailed", "Link copied to clipboard"))
        End Try
    End Sub

    Private Sub PortableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PortableToolStripMenuItem.Click
        ' The branch follows the item's Checked state at click time. When it is checked, the
        ' current settings are saved beside the executable in the same format as Export.
        If PortableToolStripMenuItem.Checked = True Then
            Dim ConfigSaveDialog As New XmlDocument
            Dim XmlRoot As XmlNode = ConfigSaveDialog.AppendChild(ConfigSaveDialog.CreateElement("Settings"))
            For Each settingValue As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                Try
                    Dim xmLItem As XmlNode = XmlRoot.AppendChild(ConfigSaveDialog.CreateElement(settingValue.Name))
                    xmLItem.InnerText = settingValue.PropertyValue
                Catch ex As Exception

                End Try
            Next
            Try
                ConfigSaveDialog.Save(Application.StartupPath & "\Setting.xml")
                ' Portable mode counts as on only when the file was written. A failed save turns
                ' both the check mark and the setting off.
                PortableToolStripMenuItem.Checked = True
                My.Settings.Portable = True
            Catch ex As Exception
                PortableToolStripMenuItem.Checked = False
                My.Settings.Portable = False
            End Try
            Try
                ' After switching to portable, the shared ProgramData folder is removed. Any
                ' failure is ignored.
                My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize", Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
        Else
            ' Turning portable off deletes the file beside the executable. The next start then
            ' uses the normal settings again, and Reset goes back to the AppData file.
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Setting.xml") Then
                Try
                    My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\Setting.xml")
                Catch ex As Exception

                End Try
            Else

            End If
            My.Settings.Portable = False
        End If
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked
    End Sub
End Class
