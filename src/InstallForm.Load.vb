' Runs when the form loads: it restores the saved window size and applies text from the chosen
' language file to controls, menus, grid headers and the status bar. It then restores menu checks
' and settings and picks a startup action from the form's Tag: an immediate install, a
' timer-driven install, or the AutoConnect background worker. Unless the form was opened for a
' direct install, it then looks for a leftover Install.temp or UnInstall.temp file and offers to
' resume it. Tag values on the form, the grid and menu items act as flags shared with other
' handlers.
Imports System.IO

Partial Public Class InstallForm
    Inherits Form

#Region " Form "

#Region " Form Load "
    Private Sub LoadFormLocalization(ByVal e As System.Object, ByVal o As System.EventArgs) Handles MyBase.Load

        ' The designer size becomes the minimum, so a restored size can only make the window
        ' larger.
        MinimumSize = Size

#Region " Load Form Size "
        ' FormSize is either "Max" or "WIDTHxHEIGHT"; for example, "800x600" splits into "800" and
        ' "600". An empty or malformed value throws and is swallowed, which leaves the designer
        ' size in place.
        Try
            If My.Settings.FormSize = "Max" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim GetSize() As String = My.Settings.FormSize.Split("x")
                Me.Width = CInt(GetSize(0))
                Me.Height = CInt(GetSize(1))
                If Not IsNothing(Owner) Then CenterToParent()
            End If
        Catch ex As Exception
        End Try
#End Region

#Region " Set Language "
        ' With the resolver set to Nothing, Load does not fetch external DTDs or entities
        ' referenced by the language file.
        Dim XD As New Xml.XmlDocument()
        XD.XmlResolver = Nothing
        ' The first two characters of Windir give the system drive; for example, "C:\Windows"
        ' becomes "C:", so language files are read from that drive's ProgramData folder.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") = True Then
            Try
                ' If loading fails, XD stays empty, and every lookup below throws and is
                ' swallowed, so controls keep their designer text.
                XD.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language.ToString & ".xml")
            Catch ex As Exception
            End Try

            ' Lookups read the child element named after the form's Name, then the element named
            ' after each control's Name. Controls inside a TableLayoutPanel are searched only one
            ' level deep.
            For Each Control As Control In Controls
                If Control.GetType Is GetType(TableLayoutPanel) Then
                    For Each Con As Control In Control.Controls
                        Try : Con.Text = XD.DocumentElement(Name).Item(Con.Name).InnerText : Catch : End Try
                    Next
                ElseIf Control.GetType Is GetType(MenuStrip) Then
                    ' Menu items are walked through MainMenuStrip, four levels down.
                    ' ToolStripTextBox entries are skipped because they cannot be cast to
                    ' ToolStripMenuItem.
                    For I As Integer = 0 To MainMenuStrip.Items.Count - 1
                        If MainMenuStrip.Items(I).GetType IsNot GetType(ToolStripTextBox) Then
                            Dim con As ToolStripMenuItem = MainMenuStrip.Items(I)
                            Try : con.Text = XD.DocumentElement(Name).Item(con.Name).InnerText : Catch : End Try
                            For I2 As Integer = 0 To con.DropDownItems.Count - 1
                                If con.DropDownItems(I2).GetType IsNot GetType(ToolStripTextBox) Then
                                    Dim Con2 As ToolStripMenuItem = con.DropDownItems(I2)
                                    Try : Con2.Text = XD.DocumentElement(Name).Item(Con2.Name).InnerText : Catch : End Try
                                    For Each Con3 As ToolStripMenuItem In Con2.DropDownItems
                                        Try : Con3.Text = XD.DocumentElement(Name).Item(Con3.Name).InnerText : Catch : End Try
                                        For I3 As Integer = 0 To Con3.DropDownItems.Count - 1
                                            If Con3.DropDownItems(I3).GetType IsNot GetType(ToolStripTextBox) Then
                                                Dim Con4 As ToolStripMenuItem = Con3.DropDownItems(I3)
                                                Try : Con4.Text = XD.DocumentElement(Name).Item(Con4.Name).InnerText : Catch : End Try
                                            End If
                                        Next
                                    Next
                                End If
                            Next
                        End If
                    Next
                Else
                    Try : Control.Text = XD.DocumentElement(Name).Item(Control.Name).InnerText : Catch : End Try
                End If
            Next

            ' The context menu gets the same lookups, three levels down.
            For Each ToolStripMenuItem As ToolStripMenuItem In ContextMenuStrip1.Items
                Try : ToolStripMenuItem.Text = XD.DocumentElement(Name).Item(ToolStripMenuItem.Name).InnerText : Catch : End Try
                For Each ContextMenuMenu As ToolStripMenuItem In ToolStripMenuItem.DropDownItems
                    Try : ContextMenuMenu.Text = XD.DocumentElement(Name).Item(ContextMenuMenu.Name).InnerText : Catch : End Try
                    For Each ContextMenuMenu2 As ToolStripMenuItem In ContextMenuMenu.DropDownItems
                        Try : ContextMenuMenu2.Text = XD.DocumentElement(Name).Item(ContextMenuMenu2.Name).InnerText : Catch : End Try
                    Next
                Next
            Next

            ' Each VarNames entry becomes a LocalLanguage row holding the key in column 0 and the
            ' translation in column 1. The row and key are written before the lookup, so a missing
            ' translation leaves a row that holds only the key.
            For I As Integer = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(I).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = XD.DocumentElement(Name).Item(VarNames.Items(I)).InnerText
                Catch : End Try
            Next
            For I As Integer = 0 To DataGridView1.Columns.Count - 1
                Try : DataGridView1.Columns(I).HeaderText = XD.DocumentElement(Name).Item(DataGridView1.Columns(I).Name).InnerText : Catch : End Try
            Next
            Try : StatusStrip1.Items.Item(0).Text = XD.DocumentElement(Name).Item(StatusStrip1.Items.Item(0).Name).InnerText : Catch : End Try
            ' The title uses the fixed key "FormTitle" rather than a control name.
            Try : Text = XD.DocumentElement(Name).Item("FormTitle").InnerText : Catch : End Try
        End If
#End Region

#Region " Load Settings for Controls "
        AutoScrollToolStripMenuItem.Checked = My.Settings.AutoScroll
        DataGridView1.BackgroundColor = BackColor

#Region " Clear Rename List "
        ' This clears the rename list held by the RenameForm default instance.
        RenameForm.DataGridView1.Rows.Clear()
#End Region


        Label1.Text = Nothing

#Region " Set SearchBox "
        ' Gray text plus the localized placeholder makes the search box show a hint.
        ToolStripTextBox1.ForeColor = Color.Gray
        ToolStripTextBox1.Text = GetLocalizedText("SearchVar", "Search here")
#End Region

#Region " Set Message "
        ' DayMessage starts at the form's right edge. StatusTimer is enabled only when there is a
        ' message to show.
        DayMessage.Left = Width
        ' An empty setting and the literal string "Nothing" both mean that no message is shown.
        If My.Settings.DayMessage = Nothing Or My.Settings.DayMessage = "Nothing" Then
            DayMessage.Text = Nothing
        Else
            DayMessage.Text = My.Settings.DayMessage
            StatusTimer.Enabled = True
        End If
#End Region

#Region " Load Check Controls "
        Try
            ReinstallTheAppKeepingItsDataToolStripMenuItem.Checked = My.Settings.ReInstall
            InstallOnSDCardToolStripMenuItem.Checked = My.Settings.InstallOnSD
            ShowOnPhoneToolStripMenuItem.Checked = My.Settings.FastPushNotif
        Catch ex As Exception
        End Try
#End Region

#Region " Auto Load "
        ' A non-numeric setting falls back to 0.
        If IsNumeric(My.Settings.AutoLoadValue) Then
            AutoLoadValue.Text = My.Settings.AutoLoadValue
        Else
            AutoLoadValue.Text = 0
        End If
        If My.Settings.AutoLoadInfo = True Then
            AutoLoadInfoToolStripMenuItem.Checked = True
            LoadInfoToolStripMenuItem.Checked = True
        End If
        ' Info auto-loads only if the grid has rows, the setting is on and GetInfoList is empty. A
        ' value of 0 means no row limit; otherwise the row count must not exceed the value. For
        ' example, a value of 50 loads 30 rows, while 80 rows sets the menu Tag to "Off".
        If DataGridView1.Rows.Count > 0 And My.Settings.AutoLoadInfo = True And GetInfoList.Items.Count = 0 Then
            If My.Settings.AutoLoadValue = 0 Or My.Settings.AutoLoadValue = "0" Then
                ToggleLoadInfoColumns(Nothing, Nothing)
            ElseIf DataGridView1.Rows.Count <= My.Settings.AutoLoadValue Then
                ToggleLoadInfoColumns(Nothing, Nothing)
            Else
                LoadInfoToolStripMenuItem.Tag = "Off"
            End If
        End If
#End Region

        Try : EnableToolStripMenuItem.Checked = My.Settings.SecurityCheck : Catch : End Try

        If Not My.Settings.FavoriteFolders = Nothing Then
            ' FavoriteFolders is separated by "|", and empty pieces, such as one from a trailing
            ' "|", are skipped.
            For Each Flavor As String In My.Settings.FavoriteFolders.Split("|")
                If Not Flavor = Nothing Then ComboBox1.Items.Add(Flavor)
            Next
        End If

        AddFromSubFoldersToolStripMenuItem.Checked = My.Settings.InstallSub

        ' A value of 1 means popup and 2 means notification; any other value checks Off.
        If My.Settings.ShowFinishMode = 1 Then
            PopupWindowToolStripMenuItem.Checked = True
        ElseIf My.Settings.ShowFinishMode = 2 Then
            NotificationToolStripMenuItem.Checked = True
        Else
            OffToolStripMenuItem.Checked = True
        End If

        Try
            NotifTimeText.Text = My.Settings.NotifTime
            NotiOpacityText.Text = My.Settings.NotifOpacity
            NotifTextSize.Text = My.Settings.NotifTextSize
            JustWhenRunningInBackgroundToolStripMenuItem.Checked = My.Settings.ShowFinishFocus
        Catch ex As Exception
        End Try

        ' A "Backup" Tag switches the form into uninstall mode. Clearing the Tag consumes the
        ' flag, so it applies only once.
        If UninstallerToolStripMenuItem.Tag = "Backup" Then
            UninstallerToolStripMenuItem.Tag = Nothing
            InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall")
            DetailsToolStripMenuItem.Enabled = False
            UninstallerToolStripMenuItem.Checked = True
            InstallToolStripMenuItem.Checked = False
            BackupRestoreToolStripMenuItem.Enabled = False
            RenameToolStripMenuItem.Enabled = False
            CompareToolStripMenuItem.Enabled = False
        End If

        If DataGridView1.Rows.Count > 0 Then
            DataGridView1.SelectAll()
        End If

        ' "Install" and "DragInstall" both call StartInstall directly, while "InstallTimer"
        ' enables PollTimer instead. When AutoConnect is on, each of them jumps to
        ' StartAutoConnect, and the install mode stays in ADBWirelessToolStripMenuItem.Tag.
        If Tag = "Install" Then
            ADBWirelessToolStripMenuItem.Tag = "Install"
            If My.Settings.AutoConnect = False Then
                Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
                StartInstall(Nothing, Nothing)
            Else
                GoTo StartAutoConnect
            End If
        ElseIf Tag = "InstallTimer" Then
            ADBWirelessToolStripMenuItem.Tag = "InstallTimer"
            If My.Settings.AutoConnect = False Then
                Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
                PollTimer.Enabled = True
            Else
                GoTo StartAutoConnect
            End If
        ElseIf Tag = "DragInstall" Then
            ADBWirelessToolStripMenuItem.Tag = "Install"
            If My.Settings.AutoConnect = False Then
                Label1.Text = GetLocalizedText("WaitStatus", "Please wait...")
                StartInstall(Nothing, Nothing)
            Else
                GoTo StartAutoConnect
            End If
        ElseIf My.Settings.AutoConnect = True Then
' This label is reached by a GoTo from an install branch, or directly when no install Tag is set
' and AutoConnect is on.
StartAutoConnect:
            AutoConnectToolStripMenuItem.Text = GetLocalizedText("ConnectingVar", "Connecting...")
            AutoConnect.RunWorkerAsync()
        End If

        ' Direct install launches skip the resume check.
        If Not Tag = "DragInstall" And Not Tag = "Install" Then
            Dim TempFile_X As String = "None"
            ' Install.temp is checked first, so only one temp file is handled on each load.
            ' UnInstall.temp also switches the form into uninstall mode, just like the "Backup"
            ' Tag.
            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Install.temp") = True Then
                TempFile_X = "Install"
            ElseIf My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\UnInstall.temp") = True Then
                UninstallerToolStripMenuItem.Tag = Nothing
                InstallBTN.Text = GetLocalizedText("UninstallVarBTN", "&Uninstall")
                DetailsToolStripMenuItem.Enabled = False
                UninstallerToolStripMenuItem.Checked = True
                InstallToolStripMenuItem.Checked = False
                BackupRestoreToolStripMenuItem.Enabled = False
                RenameToolStripMenuItem.Enabled = False
                CompareToolStripMenuItem.Enabled = False
                TempFile_X = "Uninstall"
            Else
                TempFile_X = "None"
            End If

            If Not TempFile_X = "None" Then
                ' Closing first resets the default instance before it is shown modally. The answer
                ' comes back through DataGridView1.Tag, where "Yes" means resume.
                MessageForm.Close()
                MessageForm.RightToLeft = RightToLeft
                MessageForm.Text = Text
                MessageForm.MessageBody.Text = GetLocalizedText("discontinuedProject", "You had discontinued project, Do you want continue it ?")
                MessageForm.Tag = "1,Install"
                MessageForm.ShowDialog(Me)

                If DataGridView1.Tag = "Yes" Then
                    DataGridView1.Rows.Clear()
                    Dim readXML As New StreamReader(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" & TempFile_X.ToString & ".temp")
                    Do While Not readXML.EndOfStream
                        ' Each line is wrapped in quotes, so paths containing spaces survive as
                        ' one argument, and each line starts a new process of this program.
                        Try : Process.Start(Application.ExecutablePath, Chr(34) & readXML.ReadLine & Chr(34)) : Catch : End Try
                    Loop
                    readXML.Close()
                End If
                Try
                    ' The temp file is deleted whether or not the user resumed, so the prompt does
                    ' not appear again on the next load.
                    My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" & TempFile_X.ToString & ".temp")
                Catch : End Try

            End If
        End If
#End Region

    End Sub
#End Region

#End Region

End Class
