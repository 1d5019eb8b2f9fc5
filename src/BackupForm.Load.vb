' Restores the backup window as it opens: the saved size, translated captions from a per-language
' XML file, a grid listing the backup folders, menu check states from settings, and an offer to
' resume an interrupted backup. Everything runs in one Load handler, in order. Each grid row keeps
' the folder name in the tooltip of cell 0, and all file paths are built from that tooltip,
' because the lib file may replace the visible name. Column 1 holds date text, columns 3 and 4
' hold "True"/"False" file-presence flags, and "DateSort" holds a digit key used by the ByDateSort
' comparer. The resume step runs last and, if accepted, replaces whatever rows the earlier steps
' built.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Partial Public Class BackupForm
    Inherits Form

    ''' <summary>
    ''' Handles Load, so it runs once per time the form is shown, before the user sees it; most
    ''' steps that can fail are wrapped in empty Try blocks, so a failing step leaves the designer
    ''' defaults in place.
    ''' </summary>
    Private Sub OnBackupFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' Fixing the minimum at the designer size before applying the saved size means a saved
        ' size smaller than the designer layout is clamped up to it.
        MinimumSize = Size
        Try
            ' FormSize holds either "Max" or "WIDTHxHEIGHT", for example "800x600" giving Width
            ' 800 and Height 600; a value without an "x" fails on sections(1) and the catch leaves
            ' the designer size.
            If My.Settings.FormSize = "Max" Then ' Get backup Window last state
                WindowState = FormWindowState.Maximized
            Else
                Dim sections() As String = My.Settings.FormSize.Split("x")
                Me.Width = sections(0)
                Me.Height = sections(1)
                ' Centering only happens when an owner was set by the caller; without one the form
                ' keeps its default position.
                If Not IsNothing(Owner) Then CenterToParent()
            End If
        Catch ex As Exception

        End Try
        Dim xnFile As New XmlDocument

        ' Mid(Environ$("Windir"), 1, 2) keeps only the drive letter and colon of the Windows
        ' folder, so the languages folder is looked up under ProgramData on the system drive. An
        ' empty Language setting also compares equal to Nothing, so no file is tried and every
        ' caption keeps its designer text.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ$("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' If loading fails the document stays empty, DocumentElement is Nothing, and every
                ' lookup below throws inside its own Try, leaving each caption unchanged.
                xnFile.Load(Mid(Environ$("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")

            Catch ex As Exception
            End Try
            ' Each caption comes from the element named after the control, nested under an element
            ' named after this form (Me.Name), under the document root; a missing element throws
            ' and only that one control is skipped.
            For Each Control As Control In Me.Controls
                If Control.GetType Is GetType(TableLayoutPanel) Then
                    ' Controls inside a TableLayoutPanel are one level down, so they are walked
                    ' separately; deeper nesting is not visited.
                    For Each tablecontrol As Control In Control.Controls
                        Try
                            tablecontrol.Text = xnFile.DocumentElement.Item(Me.Name).Item(tablecontrol.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                ElseIf Control.GetType Is GetType(MenuStrip) Then
                    ' The walk goes through MainMenuStrip rather than the matched control,
                    ' covering top items and three further levels of drop-downs; ToolStripTextBox
                    ' items are passed over where checked because they cannot be cast to
                    ' ToolStripMenuItem.
                    For a = 0 To MainMenuStrip.Items.Count - 1
                        If MainMenuStrip.Items(a).GetType IsNot GetType(ToolStripTextBox) Then
                            Dim Toolstripparent As ToolStripMenuItem = MainMenuStrip.Items(a)
                            Try
                                Toolstripparent.Text = xnFile.DocumentElement.Item(Me.Name).Item(Toolstripparent.Name).InnerText
                            Catch ex As Exception

                            End Try
                            For b = 0 To Toolstripparent.DropDownItems.Count - 1
                                If Toolstripparent.DropDownItems(b).GetType IsNot GetType(ToolStripTextBox) Then
                                    Dim parent As ToolStripMenuItem = Toolstripparent.DropDownItems(b)
                                    Try
                                        parent.Text = xnFile.DocumentElement.Item(Me.Name).Item(parent.Name).InnerText
                                    Catch ex As Exception

                                    End Try
                                    For Each child As ToolStripMenuItem In parent.DropDownItems
                                        Try
                                            child.Text = xnFile.DocumentElement.Item(Me.Name).Item(child.Name).InnerText
                                        Catch ex As Exception

                                        End Try
                                        For c = 0 To child.DropDownItems.Count - 1
                                            If child.DropDownItems(c).GetType IsNot GetType(ToolStripTextBox) Then
                                                Dim Subchild As ToolStripMenuItem = child.DropDownItems(c)
                                                Try
                                                    Subchild.Text = xnFile.DocumentElement.Item(Me.Name).Item(Subchild.Name).InnerText
                                                Catch ex As Exception

                                                End Try

                                            End If
                                        Next
                                    Next
                                End If
                            Next
                        End If
                    Next
                Else
                    ' Any control that is neither a table panel nor a menu strip gets its Text
                    ' looked up directly by its own Name.
                    Try
                        Try
                            Control.Text = xnFile.DocumentElement.Item(Me.Name).Item(Control.Name).InnerText
                        Catch ex As Exception

                        End Try
                    Catch ex As Exception
                    End Try
                End If

            Next
            ' The context menu is not a child of the form's Controls, so its items and their first
            ' level of drop-downs are translated here.
            For Each Toolstripparent As ToolStripMenuItem In ContextMenuStrip1.Items
                Try
                    Toolstripparent.Text = xnFile.DocumentElement.Item(Me.Name).Item(Toolstripparent.Name).InnerText
                Catch ex As Exception

                End Try
                For Each parent As ToolStripMenuItem In Toolstripparent.DropDownItems
                    Try
                        parent.Text = xnFile.DocumentElement.Item(Me.Name).Item(parent.Name).InnerText
                    Catch ex As Exception

                    End Try
                Next
            Next
            Try
                ' Only the first status strip item is translated; any other items keep their
                ' designer text.
                StatusStrip1.Items(0).Text = xnFile.DocumentElement.Item(Me.Name).Item(StatusStrip1.Items(0).Name).InnerText
            Catch ex As Exception
            End Try
            ' Each name in VarNames becomes a row of name and translated text in LocalLanguage.
            ' The row is added before the lookup, so a name missing from the XML still gets a row
            ' whose second cell stays empty.
            For a = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(a).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = xnFile.DocumentElement.Item(Me.Name).Item(CStr(VarNames.Items(a))).InnerText
                Catch ex As Exception
                End Try
            Next
            ' Column header captions are keyed by column Name, the same way as controls.
            For c = 0 To DataGridView1.Columns.Count - 1
                Try
                    DataGridView1.Columns(c).HeaderText = xnFile.DocumentElement.Item(Me.Name).Item(DataGridView1.Columns(c).Name).InnerText
                Catch ex As Exception
                End Try
            Next
            Try
                ' The window title uses the fixed element name "FormTitle" because the form's own
                ' Name already selects the section.
                Me.Text = xnFile.DocumentElement.Item(Me.Name).Item("FormTitle").InnerText
            Catch ex As Exception
            End Try
        End If
        ' An empty setting compares equal to Nothing, so the menu item then keeps its designer
        ' text.
        If My.Settings.BackupDirectory <> Nothing Then ' Get default directory from settings and set it to ChooseToolStripMenuItem to show to user
            ChooseToolStripMenuItem.Text = My.Settings.BackupDirectory
        End If
        Label1.Text = Nothing
        ' Tag "Install" or "Search" means the grid already holds rows when the form loads; those
        ' rows are refreshed below instead of being rebuilt from the backup folder.
        If Not Me.Tag = "Install" And Not Me.Tag = "Search" Then ' if this window was opened for install or search, don't collect backup folders

            If My.Computer.FileSystem.DirectoryExists((My.Settings.BackupDirectory)) Then ' if folder not found because of erased or moved abort progress
                Try
                    ' Only subfolders that contain an APKOrganize.lib file become rows. All of the
                    ' scan shares one Try, so an exception ends it at that folder, rows added so
                    ' far stay, and the sort at the end is skipped.
                    For Each dirbackups As System.IO.DirectoryInfo In My.Computer.FileSystem.GetDirectoryInfo((My.Settings.BackupDirectory)).GetDirectories    ' first collect folder's name for every backups
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & dirbackups.Name & "\APKOrganize.lib") Then
                            DataGridView1.Rows.Add()
                            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = dirbackups.Name  ' put folder name in first column and creation date of folder in second column     
                            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = dirbackups.Name
                            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = dirbackups.CreationTime.ToString
                            ' A backup folder is expected to hold files named after the folder
                            ' itself, for example folder X holding X.tar and X.apk; column 4 flags
                            ' the tar and column 3 the apk.
                            If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & ".tar") Then
                                DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = "True"
                            Else
                                DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = "False"
                            End If
                            If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & ".apk") Then
                                DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = "True"
                            Else
                                DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = "False"
                            End If
                            If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\APKOrganize.lib") Then
                                ' The lib file's first line replaces the displayed name in cell 0
                                ' and its second line replaces the folder creation time in cell 1;
                                ' an empty or missing line leaves the earlier value.
                                Dim listofBackup As New StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\APKOrganize.lib")
                                Dim LineofApps As String = Nothing
                                LineofApps = listofBackup.ReadLine
                                If Not LineofApps = Nothing Then
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = LineofApps
                                End If
                                LineofApps = Nothing
                                LineofApps = listofBackup.ReadLine
                                If Not LineofApps = Nothing Then
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = LineofApps
                                    ' A second line of the form "date | time" is turned into a
                                    ' digit-only sort key: spaces are removed, the two halves are
                                    ' split on "|", "/" and ":", and every one-digit piece is
                                    ' padded with a leading zero. For example "1/2/3 | 4:5:6"
                                    ' becomes "010203040506".
                                    If LineofApps.Contains("|") Then
                                        LineofApps = LineofApps.Replace(" ", "")
                                        Dim Apis As String() = LineofApps.Split("|")
                                        LineofApps = ""
                                        Dim NewDate As String() = Apis(0).Split("/")
                                        For r = 0 To NewDate.Length - 1
                                            If NewDate(r).Length = 1 Then
                                                LineofApps = LineofApps & "0" & NewDate(r)
                                            Else
                                                LineofApps = LineofApps & NewDate(r)
                                            End If
                                        Next
                                        Dim NewTime As String() = Apis(1).Split(":")
                                        For r = 0 To NewTime.Length - 1
                                            If NewTime(r).Length = 1 Then
                                                LineofApps = LineofApps & "0" & NewTime(r)
                                            Else
                                                LineofApps = LineofApps & NewTime(r)
                                            End If
                                        Next
                                    End If



                                    ' Without a "|", DateSort receives the second line unchanged;
                                    ' when the line is empty this is skipped and DateSort keeps
                                    ' whatever it held.
                                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells("DateSort").Value = LineofApps
                                End If
                                listofBackup.Close()

                            End If
                        End If
                    Next
                    ' DataGridView.Sort with one argument takes an IComparer, here the one
                    ' returned by ByDateSort(True), which is expected to order rows through the
                    ' DateSort values filled above.
                    DataGridView1.Sort(ByDateSort(True))
                Catch ex As Exception

                End Try
            End If
        Else
            ' Selecting all pre-filled rows marks them for whatever operation the Install or
            ' Search caller opened this window for.
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.SelectAll()
            End If
            For i = 0 To DataGridView1.Rows.Count - 1
                ' The folder name comes from the tooltip of cell 0, not its Value, because the lib
                ' file may have replaced the visible name.
                If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText) Then
                    DataGridView1.Rows(i).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory & "\" & DataGridView1.Rows(i).Cells(0).ToolTipText) _
                        .CreationTime.ToString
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


                    If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib") Then
                        Dim listofBackup As New StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, i).ToolTipText.ToString & "\APKOrganize.lib")
                        Dim LineofApps As String = Nothing
                        LineofApps = listofBackup.ReadLine
                        If Not LineofApps = Nothing Then
                            DataGridView1.Rows(i).Cells(0).Value = LineofApps
                        End If
                        LineofApps = Nothing
                        LineofApps = listofBackup.ReadLine
                        If Not LineofApps = Nothing Then
                            DataGridView1.Rows(i).Cells(1).Value = LineofApps
                            If LineofApps.Contains("|") Then
                                LineofApps = LineofApps.Replace(" ", "")
                                Dim Apis As String() = LineofApps.Split("|")
                                LineofApps = ""
                                Dim NewDate As String() = Apis(0).Split("/")
                                For r = 0 To NewDate.Length - 1
                                    If NewDate(r).Length = 1 Then
                                        LineofApps = LineofApps & "0" & NewDate(r)
                                    Else
                                        LineofApps = LineofApps & NewDate(r)
                                    End If
                                Next
                                Dim NewTime As String() = Apis(1).Split(":")
                                For r = 0 To NewTime.Length - 1
                                    If NewTime(r).Length = 1 Then
                                        LineofApps = LineofApps & "0" & NewTime(r)
                                    Else
                                        LineofApps = LineofApps & NewTime(r)
                                    End If
                                Next
                            End If
                            DataGridView1.Rows(i).Cells("DateSort").Value = LineofApps
                        End If
                        listofBackup.Close()

                    End If

                    Try

                        ' The sort runs again after each refreshed row; a sort failure is ignored
                        ' so the refresh continues.
                        DataGridView1.Sort(ByDateSort(True))
                    Catch ex As Exception

                    End Try
                Else
                    ' A row whose folder no longer exists loses its date text, but its flags and
                    ' other cells stay as they were.
                    DataGridView1.Rows(i).Cells(1).Value = Nothing
                End If
            Next
        End If
        ' Gray text plus a placeholder from LangV (key and English fallback) marks the search box
        ' as empty until the user types.
        ToolStripTextBox1.ForeColor = Color.Gray
        ToolStripTextBox1.Text = Me.LangV("SearchVar", "Search here")
        AutoScrollToolStripMenuItem.Checked = My.Settings.AutoScroll
        If My.Settings.AutoConnect Then
            AutoConnectToolStripMenuItem.Text = Me.LangV("ConnectingVar", "Connecting...")
            ' Connection runs on the AutoConnect background worker so the form finishes loading
            ' without waiting; the menu text shows progress meanwhile.
            AutoConnect.RunWorkerAsync()
        End If
        ' The day message starts at the right edge of the form, and its text is set only when the
        ' setting holds something other than empty or the literal "Nothing". In that case
        ' dayScrollTimer is enabled, presumably to move it into view.
        DayMessage.Left = Me.Width   ' Set messagebox inside Backup Window
        If My.Settings.DayMessage = Nothing Or My.Settings.DayMessage = "Nothing" Then
            DayMessage.Text = Nothing
        Else
            DayMessage.Text = My.Settings.DayMessage
            dayScrollTimer.Enabled = True
        End If
        Try
            SkipLibFolderToolStripMenuItem.Checked = My.Settings.SkipLib
            SkipCacheFolderToolStripMenuItem.Checked = My.Settings.SkipCache
            OnlySharedPreferencesToolStripMenuItem.Checked = My.Settings.onlySharedPreference
        Catch ex As Exception
        End Try

        If My.Settings.ADBROOT Then AutoToolStripMenuItem.Checked = True Else AutoToolStripMenuItem.Checked = False
        ' ShowFinishMode 1 selects the popup and 2 the notification; any other value, including 0,
        ' checks Off.
        If My.Settings.ShowFinishMode = 1 Then
            PopupWindowToolStripMenuItem.Checked = True
        ElseIf My.Settings.ShowFinishMode = 2 Then
            NotificationToolStripMenuItem.Checked = True
        Else
            OffToolStripMenuItem.Checked = True
        End If

        ' These settings are assigned to Text properties, so numeric values are converted to
        ' strings; a failure stops the remaining assignments in this block, including the
        ' ShowFinishFocus check.
        Try
            NotifTime.Text = My.Settings.NotifTime
            NotiOpacityText.Text = My.Settings.NotifOpacity
            NotifTextSize.Text = My.Settings.NotifTextSize
            JustWhenRunningInBackgroundToolStripMenuItem.Checked = My.Settings.ShowFinishFocus
        Catch ex As Exception

        End Try

        ' Offers to continue a backup that was interrupted
        If My.Computer.FileSystem.FileExists(Mid(Environ$("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp") Then
            ' The shared MessageForm instance is closed first so it can be set up fresh and shown
            ' modally. ShowDialog blocks until it is dismissed, and the answer is then read from
            ' DataGridView1.Tag, where "Yes" means resume.
            My.Forms.MessageForm.Close()
            My.Forms.MessageForm.RightToLeft = Me.RightToLeft
            My.Forms.MessageForm.Text = Text
            My.Forms.MessageForm.MessageBody.Text = Me.LangV("discontinuedProject", "You had discontinued project, Do you want continue it ?")
            My.Forms.MessageForm.Tag = "1,Backup"
            My.Forms.MessageForm.ShowDialog(Me)
            If DataGridView1.Tag = "Yes" Then
                DataGridView1.Rows.Clear()
                ' Each line of Backup.temp is "folder,display name"; the folder goes to the
                ' tooltip, used for paths, and the display name to the cell value.
                Dim ReadListOfdiscontinued As New StreamReader(Mid(Environ$("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp")
                While Not ReadListOfdiscontinued.EndOfStream
                    Dim readline As String() = ReadListOfdiscontinued.ReadLine.Split(",")
                    DataGridView1.Rows.Add()
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText = readline(0)
                    DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = readline(1)
                    If My.Computer.FileSystem.DirectoryExists((My.Settings.BackupDirectory & "\" & DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).ToolTipText)) Then
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo((My.Settings.BackupDirectory & "\" & DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).ToolTipText)) _
                            .CreationTime.ToString
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & ".tar") Then
                            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "True"
                        Else
                            DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = "False"
                        End If
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & ".apk") Then
                            DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = "True"
                        Else
                            DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = "False"
                        End If
                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\APKOrganize.lib") Then
                            Dim listofBackup As New StreamReader(My.Settings.BackupDirectory & "\" & DataGridView1.Item(0, DataGridView1.Rows.Count - 1).ToolTipText.ToString & "\APKOrganize.lib")
                            Dim LineofApps As String = Nothing
                            LineofApps = listofBackup.ReadLine
                            If Not LineofApps = Nothing Then
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = LineofApps
                            End If
                            LineofApps = Nothing
                            LineofApps = listofBackup.ReadLine
                            If Not LineofApps = Nothing Then
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = LineofApps
                                If LineofApps.Contains("|") Then
                                    LineofApps = LineofApps.Replace(" ", "")
                                    Dim Apis As String() = LineofApps.Split("|")
                                    LineofApps = ""
                                    Dim NewDate As String() = Apis(0).Split("/")
                                    For r = 0 To NewDate.Length - 1
                                        If NewDate(r).Length = 1 Then
                                            LineofApps = LineofApps & "0" & NewDate(r)
                                        Else
                                            LineofApps = LineofApps & NewDate(r)
                                        End If
                                    Next
                                    Dim NewTime As String() = Apis(1).Split(":")
                                    For r = 0 To NewTime.Length - 1
                                        If NewTime(r).Length = 1 Then
                                            LineofApps = LineofApps & "0" & NewTime(r)
                                        Else
                                            LineofApps = LineofApps & NewTime(r)
                                        End If
                                    Next
                                End If
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells("DateSort").Value = LineofApps
                            End If
                            listofBackup.Close()

                        End If
                    Else
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = Nothing
                    End If
                End While
                ReadListOfdiscontinued.Close()
            End If
            Try
                ' The temp file is deleted whether or not the user chose to resume, so the offer
                ' appears only once per interrupted backup.
                My.Computer.FileSystem.DeleteFile(Mid(Environ$("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Backup.temp")
            Catch ex As Exception

            End Try
            Try
                ' The rows rebuilt from the temp file are sorted the same way as the folder scan;
                ' when nothing was rebuilt this re-sorts the existing rows.
                DataGridView1.Sort(ByDateSort(True))
            Catch ex As Exception

            End Try

        End If
    End Sub

End Class
