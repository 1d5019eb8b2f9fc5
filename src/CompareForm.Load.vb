' Prepares the compare form on load and handles choosing a folder, starting or cancelling a scan,
' and cutting a name out of an APK title. On load it restores the saved window size and applies a
' per-language XML file to control texts. It also fills the copy/move menus and ComboBox1 from the
' favorite folders, and lists .apk files under the last used path. BrowseFolderClick repeats that
' listing for a newly chosen folder. Both listings add to _fileNameList and ResultList in pairs,
' the first holding paths relative to the chosen folder and the second bare names.
' ToggleScanCancel treats ScanButton's text as its state: "Cancel" means a scan is running and a
' click asks it to stop, otherwise the click clears the grid results, locks the controls and
' starts scanWorker.
Imports Microsoft.VisualBasic.FileIO
Partial Public Class CompareForm
    Inherits Form

#Region "Design"
#End Region

#Region "Frim"
    Private Sub ApplyLanguageAndSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Taking the designer size as the minimum happens before the saved size is applied, so the
        ' saved size can enlarge the form but any smaller value is held at this minimum.
        MinimumSize = Size
        Try
            If My.Settings.FormSize = "Max" Then
                WindowState = FormWindowState.Maximized
            Else
                ' FormSize is "Max" or "WIDTHxHEIGHT", so "800x600" gives Width 800 and Height
                ' 600; a malformed value throws here or on conversion and the catch keeps the
                ' designer size.
                Dim sizeParts() As String = My.Settings.FormSize.Split("x"c)
                Width = sizeParts(0)
                Height = sizeParts(1)
                If Not IsNothing(Owner) Then
                    CenterToParent()
                End If
            End If
        Catch ex As Exception
        End Try
        ToolStripStatusLabel1.Text = ""
        Dim asd As New Xml.XmlDocument
        ' The first two characters of %Windir% are the drive, such as "C:", so the language file
        ' is looked for under that drive's ProgramData folder.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' If loading fails, asd has no DocumentElement, so every lookup below throws into
                ' its own empty catch and the designer texts stay.
                asd.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            ' Each translation is found as root element, then a child named after this form's
            ' Name, then a child named after the control. Only top-level controls and the direct
            ' children of TableLayoutPanels are covered.
            For Each BTN As Control In Controls
                If BTN.GetType Is GetType(TableLayoutPanel) Then
                    For Each l As Control In BTN.Controls
                        Try
                            l.Text = asd.DocumentElement.Item(Name).Item(l.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                ElseIf BTN.GetType Is GetType(MenuStrip) Then
                    ' The walk goes through MainMenuStrip rather than BTN and reaches four levels
                    ' of menu items. ToolStripTextBox entries are skipped at the first two levels.
                    For B = 0 To MainMenuStrip.Items.Count - 1
                        If Not MainMenuStrip.Items(B).GetType Is GetType(ToolStripTextBox) Then
                            Dim tc As ToolStripMenuItem = MainMenuStrip.Items(B)
                            Try
                                tc.Text = asd.DocumentElement.Item(Name).Item(tc.Name).InnerText
                            Catch ex As Exception
                            End Try

                            For BN = 0 To tc.DropDownItems.Count - 1
                                If Not tc.DropDownItems(BN).GetType Is GetType(ToolStripTextBox) Then
                                    Dim tb As ToolStripMenuItem = tc.DropDownItems(BN)
                                    Try
                                        tb.Text = asd.DocumentElement.Item(Name).Item(tb.Name).InnerText
                                    Catch ex As Exception
                                    End Try
                                    For Each bsdfsf As ToolStripMenuItem In tb.DropDownItems
                                        Try
                                            bsdfsf.Text = asd.DocumentElement.Item(Name).Item(bsdfsf.Name).InnerText
                                        Catch ex As Exception
                                        End Try
                                        For Each jhgg As ToolStripMenuItem In bsdfsf.DropDownItems
                                            Try
                                                jhgg.Text = asd.DocumentElement.Item(Name).Item(jhgg.Name).InnerText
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
                        BTN.Text = asd.DocumentElement.Item(Name).Item(BTN.Name).InnerText
                    Catch ex As Exception
                    End Try
                End If

            Next
            ' Both context menus are translated by the same Name lookup; ContextMenuStrip1 also
            ' covers one level of sub-items.
            For Each bsdfsf As ToolStripMenuItem In ContextMenuStrip1.Items
                Try
                    bsdfsf.Text = asd.DocumentElement.Item(Name).Item(bsdfsf.Name).InnerText
                Catch ex As Exception
                End Try
                For Each jhgg As ToolStripMenuItem In bsdfsf.DropDownItems
                    Try
                        jhgg.Text = asd.DocumentElement.Item(Name).Item(jhgg.Name).InnerText
                    Catch ex As Exception
                    End Try
                Next
            Next
            For Each bsdfsf As ToolStripMenuItem In contextMenuStrip2.Items
                Try
                    bsdfsf.Text = asd.DocumentElement.Item(Name).Item(bsdfsf.Name).InnerText
                Catch ex As Exception
                End Try
            Next
            ' VarNames lists the translation keys; each gets a LocalLanguage row with the key in
            ' column 0 and its text in column 1. A missing key leaves the row with only the key.
            For B = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items.Item(B).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = asd.DocumentElement.Item(Name).Item(VarNames.Items.Item(B)).InnerText
                Catch ex As Exception
                End Try
            Next

            ' Grid headers are looked up by column Name, not by header text.
            For B = 0 To DataGridView1.Columns.Count - 1
                Try
                    DataGridView1.Columns(B).HeaderText = asd.DocumentElement.Item(Name).Item(DataGridView1.Columns(B).Name).InnerText
                Catch ex As Exception

                End Try
            Next

            Try
                ' The window title uses the fixed key "FormTitle" under this form's element.
                Text = asd.DocumentElement.Item(Name).Item("FormTitle").InnerText
            Catch ex As Exception
            End Try

        End If
        ' Clearing the cache is offered only while the cache file exists on the same ProgramData
        ' path.
        ClearCacheToolStripMenuItem.Enabled = My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Cache.Chache")
        ' The first entry of each copy/move submenu is the browse button's text, and the favorite
        ' folders follow it.
        CopyToolStripMenuItem.DropDownItems.Add(PathCheckButton.Text)
        MoveToolStripMenuItem.DropDownItems.Add(PathCheckButton.Text)
        If Not My.Settings.FavoriteFolders = Nothing Then
            ' FavoriteFolders is "|"-separated, so "D:\Apps|E:\Backup" gives two entries and empty
            ' pieces are skipped. The menus get only folders whose drive root exists, while
            ' ComboBox1 gets every folder.
            Dim pth As String() = My.Settings.FavoriteFolders.Split("|"c)
            For B = 0 To pth.Length - 1
                Dim sad As String = pth(B)
                If Not sad = Nothing Then
                    If My.Computer.FileSystem.DirectoryExists(IO.Path.GetPathRoot(sad)) Then
                        CopyToolStripMenuItem.DropDownItems.Add(sad)
                        MoveToolStripMenuItem.DropDownItems.Add(sad)
                    End If
                    ComboBox1.Items.Add(sad)
                End If
            Next
        End If
        If Not My.Settings.LastPath = Nothing And My.Computer.FileSystem.DirectoryExists(My.Settings.LastPath) Then
            PathTextBox.Text = My.Settings.LastPath
            ResultList.Items.Clear()
            _fileNameList.Items.Clear()
            Try
                ' Files directly in the folder are listed first under their bare names. The catch
                ' below ends the listing at the first error but keeps what was already added.
                For Each n As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(PathTextBox.Text).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                    _fileNameList.Items.Add(IO.Path.GetFileNameWithoutExtension(n.ToString))
                    ResultList.Items.Add(IO.Path.GetFileNameWithoutExtension(n.ToString))
                Next

                For Each i As String In My.Computer.FileSystem.GetDirectories(PathTextBox.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each n As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(i).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                        ' The relative entry strips the root plus separator from the subfolder
                        ' path. For root "D:\Apps" and file "D:\Apps\Games\x.apk", _fileNameList
                        ' gets "Games\x" and ResultList gets "x".
                        _fileNameList.Items.Add(i.ToString.Replace(PathTextBox.Text & IO.Path.DirectorySeparatorChar, "") & "\" & IO.Path.GetFileNameWithoutExtension(i.ToString & "\" & n.ToString))
                        ResultList.Items.Add(IO.Path.GetFileNameWithoutExtension(i.ToString & "\" & n.ToString))
                    Next
                Next

            Catch ex As Exception
            End Try
            ' The button shows grid rows, scan label and file count, so 3 rows and 10 files give
            ' "3 < Scan > 10" with the default label.
            ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
        End If
        AutoCheckAfterScanToolStripMenuItem.Checked = My.Settings.AutoCheckCategory
        If DataGridView1.Rows.Count > 0 Then
            DataGridView1.SelectAll()
        End If
        UpdateButtonTexts()
        ' Scanning needs at least one grid row and at least one listed file.
        ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
        ' DayMessage starts at the form's right edge, and the dayScroll timer is enabled only when
        ' a message other than empty or "Nothing" is set.
        DayMessage.Left = Width
        If My.Settings.DayMessage = Nothing Or My.Settings.DayMessage = "Nothing" Then
            DayMessage.Text = Nothing
        Else
            DayMessage.Text = My.Settings.DayMessage
            dayScroll.Enabled = True
        End If
        ' CompareMethod 1 checks full name and 2 checks package name; any other value falls back
        ' to label/version, so exactly one item is checked.
        If My.Settings.CompareMethod = 1 Then
            LabelVVersionToolStripMenuItem.Checked = False
            FullNameToolStripMenuItem.Checked = True
            PackageNameToolStripMenuItem.Checked = False
        ElseIf My.Settings.CompareMethod = 2 Then
            LabelVVersionToolStripMenuItem.Checked = False
            FullNameToolStripMenuItem.Checked = False
            PackageNameToolStripMenuItem.Checked = True
        Else
            LabelVVersionToolStripMenuItem.Checked = True
            FullNameToolStripMenuItem.Checked = False
            PackageNameToolStripMenuItem.Checked = False
        End If
        ' A Tag of "Handle" starts a scan as soon as the form loads, and clearing it keeps that
        ' from happening again.
        If Tag = "Handle" Then
            ToggleScanCancel(Nothing, Nothing)
            Tag = Nothing
        End If
        AddFromSubFoldersToolStripMenuItem.Checked = My.Settings.CompareSub
        If My.Computer.FileSystem.FileExists(My.Settings.ExceptionsPath) Then
            ExceptionListToolStripMenuItem.Text = My.Settings.ExceptionsPath
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and lists the .apk files in it and in its subfolders, as the
    ''' load handler does.
    ''' </summary>
    Private Sub BrowseFolderClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PathCheckButton.Click
        Dim fol As New FolderBrowserDialog
        fol.ShowNewFolderButton = False
        ' Opening the dialog at the current path makes a repeat choice start from the last folder.
        If Not PathTextBox.Text = Nothing Then
            fol.SelectedPath = PathTextBox.Text
        End If
        If fol.ShowDialog() = DialogResult.OK Then
            PathTextBox.Text = fol.SelectedPath
            ResultList.Items.Clear()
            _fileNameList.Items.Clear()
            For Each n As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(PathTextBox.Text).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                _fileNameList.Items.Add(IO.Path.GetFileNameWithoutExtension(n.ToString))
                ResultList.Items.Add(IO.Path.GetFileNameWithoutExtension(n.ToString))
            Next
            ' An unreadable subfolder, as under a drive root, ends the listing there; the files
            ' found so far stay listed.
            Try
                For Each i As String In My.Computer.FileSystem.GetDirectories(PathTextBox.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each n As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(i).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                        _fileNameList.Items.Add(i.ToString.Replace(PathTextBox.Text & IO.Path.DirectorySeparatorChar, "") & "\" & IO.Path.GetFileNameWithoutExtension(i.ToString & "\" & n.ToString))
                        ResultList.Items.Add(IO.Path.GetFileNameWithoutExtension(i.ToString & "\" & n.ToString))
                    Next
                Next
            Catch ex As Exception
            End Try
            ' The path is saved even when no files were found, so the next load lists it again.
            My.Settings.LastPath = PathTextBox.Text
            ScanButton.Text = DataGridView1.Rows.Count.ToString & " " & Translate("ScanVarBTN", "< Scan >") & " " & ResultList.Items.Count.ToString
            ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
            ' With rows present and the folder still existing, delete, copy and move are enabled
            ' and the buttons show the row count. Otherwise they are disabled and given their
            ' default labels.
            If DataGridView1.Rows.Count > 0 And My.Computer.FileSystem.DirectoryExists(PathTextBox.Text) Then
                ScanButton.Enabled = True
                DeleteButton.Enabled = True
                CopyBTN.Enabled = True
                CopyBTN.Text = Translate("CopyVarBTN", " &Copy") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
                MoveBTN.Text = Translate("MoveVarBTN", "&Move") & " " & DataGridView1.Rows.Count.ToString & " " & Translate("FilesVar", " file(s)")
            Else
                ScanButton.Enabled = False
                DeleteButton.Enabled = False
                DeleteButton.Text = Translate("DeleteVarBTN", "&Delete")
                CopyBTN.Enabled = False
                CopyBTN.Text = Translate("CopyVarBTN", "Copy")
                MoveBTN.Text = Translate("MoveVarBTN", "&Move")
            End If
            ' Move follows Copy, because both need the same rows and folder.
            MoveBTN.Enabled = CopyBTN.Enabled
        End If
    End Sub
    Private Sub ToggleScanCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScanButton.Click
        ' Comparing with the translated "Cancel" text tells whether a scan is running, so that
        ' text must not be set anywhere else while idle.
        If ScanButton.Text = Translate("CancelBTN", "Cancel") Then
            ' The flag is set before CancelAsync, so it is raised even if that call throws.
            _cancelRequested = True
            Try
                CategoryClass.readHTML.CancelAsync()
            Catch ex As Exception
            End Try
        Else

            ScanButton.Text = Translate("CancelBTN", "Cancel")
            _cancelRequested = False
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True
            ' The cache option is checked again here, since a previous scan may have created the
            ' cache file.
            ClearCacheToolStripMenuItem.Enabled = My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Cache.Chache")
            ' Every control that could change the folder, the lists or the grid is disabled until
            ' the scan ends.
            OptionsToolStripMenuItem.Enabled = False
            GoToToolStripMenuItem.Enabled = False
            searchLST2.Enabled = False
            PathCheckButton.Enabled = False
            History2BTN.Enabled = False
            ResultList.Enabled = False
            addAPK.Enabled = False
            AddFolder.Enabled = False
            History1BTN.Enabled = False
            DataGridView1.Enabled = False
            DeleteButton.Enabled = False
            CopyBTN.Enabled = False
            MoveBTN.Enabled = False
            BackBTN.Enabled = False
            ' Results in columns 1 and 2 and their tooltips are cleared so rows from an earlier
            ' scan are not shown as current.
            For i = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Item(1, i).Value = Nothing
                DataGridView1.Item(1, i).ToolTipText = Nothing
                DataGridView1.Item(2, i).Value = Nothing
                DataGridView1.Item(2, i).ToolTipText = Nothing
            Next
            DataGridView1.ClearSelection()
            ProgressBar1.Value = 0
            ' One progress step is allowed for each row and file pair, so 3 rows and 10 files give
            ' a maximum of 30.
            ProgressBar1.Maximum = DataGridView1.Rows.Count * ResultList.Items.Count
            ' The check keeps a second click from starting the worker twice, which RunWorkerAsync
            ' would reject.
            If scanWorker.IsBusy <> True Then
                scanWorker.RunWorkerAsync()
            End If
        End If
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Returns the text before the first " v" that is followed by a digit, or "-1" if there is
    ''' none. For "Foo Bar v1.2" the match is at index 7, so Mid returns "Foo Bar".
    ''' </summary>
    Public Function getName(ByVal apkName As String)
        ' The loop stops at Length - 3 so that i + 2 stays in range; a string shorter than 3
        ' characters skips the loop and returns "-1".
        For i = 0 To apkName.Length - 3
            If apkName(i) = " " And apkName(i + 1) = "v" And IsNumeric(apkName(i + 2)) Then
                Return Mid(apkName.ToString, 1, i)
            End If
        Next
        Return "-1"
    End Function
#End Region

End Class
