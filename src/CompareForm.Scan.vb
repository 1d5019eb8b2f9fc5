' Runs a background scan that matches each grid row's APK against the folder's file list and
' writes the match into column 1. It matches by one of three keys, picked from the menu checks:
' the getName result, the third "|" field returned by RenameClass.Rename (kept in a "path|key"
' cache file), or the plain file name. Rows whose key appears in the exceptions file are moved to
' an "Exceptions" subfolder, and an optional pass then fills column 2 with a category. The worker
' changes the UI only through delegates passed to Invoke and polls _cancelRequested between steps;
' OnWorkCompleted then sorts the grid and re-enables the controls.
Partial Public Class CompareForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on scanWorker's thread. Grid changes and messages go through Invoke so that they run on
    ''' the UI thread, while grid values and menu states are only read here.
    ''' </summary>
    Private Sub RunOrganizeWork(ByVal e As Object, ByVal o As System.ComponentModel.DoWorkEventArgs) Handles scanWorker.DoWork
        Dim Selected As Boolean = False
        Dim index As Integer = 0
        Dim EXs As New List(Of String)
        ' The base folder is read once; every entry in _fileNameList is a path relative to it.
        Dim t As String = PathTextBox.Text
        'finding exceptions 
        If My.Computer.FileSystem.FileExists(ExceptionListToolStripMenuItem.Text) Then
            Dim st As System.IO.StreamReader = New System.IO.StreamReader(ExceptionListToolStripMenuItem.Text)
            Do Until st.EndOfStream
                EXs.Add(st.ReadLine)
            Loop
            st.Close()
        End If
        ' The first checked mode wins; with neither checked, rows are matched by file name.
        If LabelVVersionToolStripMenuItem.Checked Then
            For i1 As Integer = 0 To DataGridView1.Rows.Count - 1
' GoTo re-enters here with the index already advanced, so the bound is checked again. For example,
' with 3 rows and the exception at index 2, i1 becomes 3 and the loop exits.
ProcessIdRow:
                If i1 > DataGridView1.Rows.Count - 1 Then Exit For
                If Not _cancelRequested Then
                    Invoke(_progressCallback)
                    ' A getName result of "-1" is treated as no name and never matches (see the
                    ' file-list test below).
                    Dim Name As String = getName(DataGridView1(0, i1).Value.ToString.ToLower)
                    For i3 As Integer = 0 To EXs.Count - 1
                        If Name.ToLower = EXs(i3).ToLower Then
                            If Not My.Computer.FileSystem.DirectoryExists(PathTextBox.Text & "\" & "Exceptions") Then My.Computer.FileSystem.CreateDirectory(t & "\" & "Exceptions")
                            If Selected = False Then
                                ' Selected makes the Exceptions folder open in the shell only once
                                ' per scan.
                                Process.Start(t & "\" & "Exceptions" & "\")
                                Selected = True
                            End If
                            ' The source path is rebuilt from the tooltip (directory) and the
                            ' value (name without ".apk"). AllDialogs shows the shell's copy
                            ' dialogs and prompts.
                            My.Computer.FileSystem.MoveFile(DataGridView1(0, i1).ToolTipText & "\" & DataGridView1(0, i1).Value & ".apk", t & "\" & "Exceptions" & "\" & DataGridView1(0, i1).Value & ".apk", Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)
                            ' Advances past the moved row and jumps back above the bound check,
                            ' skipping both the Next and the file-list search for that row.
                            i1 += 1
                            GoTo ProcessIdRow
                        End If 'finding exceptions
                    Next
                    ' A linear search where the first matching entry wins; a cancel stops the
                    ' search for this row.
                    For i2 As Integer = 0 To _fileNameList.Items.Count - 1
                        If Not _cancelRequested Then
                            Invoke(_progressCallback)
                            If Not Name = "-1" And Name = getName(IO.Path.GetFileName(_fileNameList.Items.Item(i2).ToString.ToLower)) Then
                                ' Column 1 receives the file name, its tooltip receives the
                                ' directory, and the row is selected.
                                Invoke(_dataGridCallback, 1, i1, IO.Path.GetFileName(t & "\" & _fileNameList.Items.Item(i2).ToString), IO.Path.GetDirectoryName(t & "\" & _fileNameList.Items.Item(i2).ToString), True)
                                index = i2
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next  'searching the file list for apk and if found write it in the datagrid
                Else
                    Exit For
                End If
            Next 'Analyzing by ID
        ElseIf PackageNameToolStripMenuItem.Checked Then
            Dim rn As New RenameClass()
            Dim vc() As String = Nothing
            ' Mid(...,1,2) keeps the drive of the Windows folder, e.g. "C:\Windows" gives "C:", so
            ' both files live under that drive's ProgramData.
            Dim TempPath As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" &
            "temp.apk"
            Dim CacheAddresh As String = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" &
            "Cache.Chache"
            Dim Versions As New List(Of String)
            ' The TextBox only accumulates the raw cache text for the substring test below.
            Dim Cache As New TextBox
            Versions.Clear()
            If My.Computer.FileSystem.FileExists(CacheAddresh) Then
                Dim cch As IO.StreamReader = New IO.StreamReader(CacheAddresh)
                Dim linec As String
                Do Until cch.EndOfStream
                    linec = cch.ReadLine
                    Versions.Add(linec)
                    Cache.Text += linec & vbNewLine
                Loop
                cch.Close()
                Versions.Sort()
            Else
                ' With no cache, every listed file is read through RenameClass in the loop below,
                ' which is the slow path.
                Invoke(_okMessageCallback, Me.Text, Translate("CacheNotFound", "APK Organize is making cache, After that your compares will be much faster"))
            End If
            For i As Integer = 0 To _fileNameList.Items.Count - 1 'making cache
                Invoke(_statusCallback, i + 1, _fileNameList.Items.Count, False, "")
                ' This is a substring test on the whole cache text. With t = "D:\apps" and entry
                ' "a", it looks for "D:\apps\a.apk"; the entries carry no extension, so ".apk" is
                ' appended.
                If Not Cache.Text.Contains(t & "\" & _fileNameList.Items(i).ToString & ".apk") Then
                    ' Rename works on a temporary copy, which is cleared first so that each file
                    ' gets a fresh copy.
                    If My.Computer.FileSystem.FileExists(TempPath) Then My.Computer.FileSystem.DeleteFile(TempPath)
                    Dim tempFS As String = ""
                    If Not My.Computer.FileSystem.FileExists(TempPath) Then
                        My.Computer.FileSystem.CopyFile(t & "\" & _fileNameList.Items(i).ToString & ".apk", TempPath, True)
                        tempFS = rn.Rename(TempPath).ToString
                    End If
                    If Not tempFS = "" Then
                        ' The key is field index 2 of the "|"-separated result; an empty key adds
                        ' no cache line.
                        vc = tempFS.Split("|")
                        If Not vc(2) = "" Then Versions.Add(t & "\" & _fileNameList.Items(i).ToString & ".apk|" & vc(2))
                    End If
                End If
            Next 'making cache
            ' Last valid index of Versions; it shrinks as stale entries are removed below.
            Dim fileindex As Integer = Versions.Count - 1
            For i2 As Integer = 0 To DataGridView1.Rows.Count - 1
ProcessPackageRow:
                If i2 > DataGridView1.Rows.Count - 1 Then Exit For
                If Not _cancelRequested Then
                    Invoke(_progressCallback)
                    ' The fallback key is the lowercased name, while a key from Rename keeps its
                    ' own case, and the cache comparison below is case-sensitive.
                    Dim FSName As String = (IO.Path.GetFileName(DataGridView1(0, i2).Value.ToString.ToLower))
                    If My.Computer.FileSystem.FileExists(TempPath) Then My.Computer.FileSystem.DeleteFile(TempPath)
                    Dim tempFS As String = ""
                    If Not My.Computer.FileSystem.FileExists(TempPath) Then
                        My.Computer.FileSystem.CopyFile(DataGridView1(0, i2).ToolTipText.ToString & "\" & DataGridView1(0, i2).Value.ToString & ".apk", TempPath, True)
                        tempFS = rn.Rename(TempPath).ToString
                    End If
                    If Not tempFS = "" Then
                        vc = tempFS.Split("|")
                        If Not vc(2) = "" Then FSName = vc(2)
                    End If

                    ' Exceptions are matched against the same key that is used for the cache
                    ' lookup.
                    For i1 As Integer = 0 To EXs.Count - 1
                        If FSName.ToLower = EXs(i1).ToLower Then
                            If Not My.Computer.FileSystem.DirectoryExists(t & "\" & "Exceptions") Then My.Computer.FileSystem.CreateDirectory(t & "\" & "Exceptions")
                            If Selected = False Then
                                Process.Start(t & "\" & "Exceptions" & "\")
                                Selected = True
                            End If
                            My.Computer.FileSystem.MoveFile(DataGridView1(0, i2).ToolTipText & "\" & DataGridView1(0, i2).Value & ".apk", t & "\" & "Exceptions" & "\" & DataGridView1(0, i2).Value & ".apk", Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)
                            i2 = i2 + 1
                            GoTo ProcessPackageRow
                        End If
                    Next 'finding Exceptions by Name

                    Dim Vers As String
                    Dim apkPath As String
                    Dim apkName As String
                    Dim i3 As Integer = 0
                    ' A Do loop is used so removal can adjust the index. With [A,B,C], fileindex 2
                    ' and B missing at i3=1, B is removed, fileindex becomes 1, and i3 returns to
                    ' 1, so C is checked next.
                    Do While i3 <= fileindex
                        If Not _cancelRequested Then
                            Invoke(_progressCallback)
                            Vers = ""
                            apkPath = ""
                            apkName = ""
                            Dim SplitVersion() As String = Versions.Item(i3).Split("|")
                            Vers = SplitVersion(1)
                            If FSName = Vers Then
                                If My.Computer.FileSystem.FileExists(SplitVersion(0)) Then
                                    apkName = IO.Path.GetFileNameWithoutExtension(SplitVersion(0))
                                    apkPath = IO.Path.GetDirectoryName(SplitVersion(0))
                                    ' The name without extension and the directory follow the same
                                    ' value/tooltip layout that the grid rows use.
                                    Invoke(_dataGridCallback, 1, i2, apkName, apkPath, True)
                                    index = i3
                                    Exit Do
                                Else
                                    ' An entry whose file no longer exists is dropped so it is not
                                    ' written back to the cache.
                                    Versions.RemoveAt(i3)
                                    fileindex -= 1
                                    i3 -= 1
                                End If
                            End If
                        Else
                            Exit Do
                        End If
                        i3 += 1
                    Loop 'searching the cache for apk and if is it found write it in the datagrid
                Else
                    Exit For
                End If
            Next 'reading datagrid
            ' The cache is rewritten even after a cancel: loaded and new entries, minus the stale
            ' ones removed above.
            If My.Computer.FileSystem.FileExists(TempPath) Then My.Computer.FileSystem.DeleteFile(TempPath)
            Dim W As New IO.StreamWriter(CacheAddresh, False)
            For i As Integer = 0 To Versions.Count - 1
                W.WriteLine(Versions(i.ToString))
            Next
            W.Close()
            Versions.Clear()
        Else
            ' Name mode compares the lowercased file name of the grid value with each list entry's
            ' lowercased file name.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
ProcessNameRow:
                If i > DataGridView1.Rows.Count - 1 Then Exit For
                If Not _cancelRequested Then
                    Invoke(_progressCallback)
                    Dim FSName As String = (IO.Path.GetFileName(DataGridView1(0, i).Value.ToString.ToLower))
                    For i1 As Integer = 0 To EXs.Count - 1
                        If FSName.ToLower = EXs(i1).ToLower Then
                            If Not My.Computer.FileSystem.DirectoryExists(t & "\" & "Exceptions") Then My.Computer.FileSystem.CreateDirectory(t & "\" & "Exceptions")
                            If Selected = False Then
                                Process.Start(t & "\" & "Exceptions" & "\")
                                Selected = True
                            End If
                            My.Computer.FileSystem.MoveFile(DataGridView1(0, i).ToolTipText & "\" & DataGridView1(0, i).Value & ".apk", t & "\" & "Exceptions" & "\" & DataGridView1(0, i).Value & ".apk", Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)
                            i = i + 1
                            GoTo ProcessNameRow
                        End If
                    Next
                    For i2 As Integer = 0 To _fileNameList.Items.Count - 1
                        If Not _cancelRequested Then
                            Invoke(_progressCallback)
                            If FSName = IO.Path.GetFileName(_fileNameList.Items.Item(i2).ToString.ToLower) Then
                                ' Unlike the package mode, this writes the list entry's file name
                                ' as given, without removing an extension.
                                Invoke(_dataGridCallback, 1, i, IO.Path.GetFileName(t & "\" & _fileNameList.Items.Item(i2).ToString), IO.Path.GetDirectoryName(t & "\" & _fileNameList.Items.Item(i2).ToString), True)
                                index = i2
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next
                Else
                    Exit For
                End If
            Next
        End If

        ' Only rows still empty in column 1 are checked. lst counts them first so the status can
        ' read "cc of lst".
        If My.Settings.AutoCheckCategory Then
            Dim cc As Integer = 0
            Dim lst As Integer = 0
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' An unset cell (Nothing) compares equal to "" under VB string comparison, so it
                ' counts as empty.
                If DataGridView1(1, i).Value = "" Then
                    lst += 1
                End If
            Next
            For i1 As Integer = 0 To DataGridView1.Rows.Count - 1
                If Not _cancelRequested AndAlso DataGridView1(1, i1).Value = "" Then
                    cc += 1
                    ' FirstDisplay True makes UpdateStatusBar scroll the grid along with the
                    ' count.
                    Invoke(_statusCallback, cc, lst, True, (Translate("CheckingVar", "Checking")) & " " & DataGridView1(0, i1).Value)
                    If Not _cancelRequested Then
                        Dim Category As String = ""
                        Dim vc As String = ""
                        ' Reads the original file in place, not a temporary copy.
                        Dim vcode As String = RenameClass.Rename(DataGridView1(0, i1).ToolTipText & "\" & DataGridView1(0, i1).Value & ".apk").ToString
                        If Not vcode = "" Then
                            Dim c() As String = vcode.Split("|")
                            vc = c(2)
                            Category = CategoryClass.Search(vc) 'new category search
                        Else
                            ' "|" serves as the no-category marker, shared with the result test
                            ' below.
                            Category = "|"
                        End If
                        If Category = "|" Then
                            ' Clears column 2 without selecting the row.
                            Invoke(_dataGridCallback, 2, i1, "", "", False)
                        Else
                            Invoke(_dataGridCallback, 2, i1, Category, "", True)
                        End If
                    Else
                        ' A cancel during this pass ends the work at once.
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub 'Analyzing

    Private Sub OnWorkCompleted(ByVal e As Object, ByVal o As System.ComponentModel.RunWorkerCompletedEventArgs) Handles scanWorker.RunWorkerCompleted
        ' UI updates are skipped when the form is not visible.
        If Visible Then
            ' Sorting descending on column 1 places rows with a match ahead of rows left empty.
            DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Descending)
            ' After a cancel, the bar stays where the scan stopped.
            If Not _cancelRequested Then ProgressBar1.Value = ProgressBar1.Maximum
            ' Calls the rows-removed handler directly, with no sender or arguments.
            OnGridRowsRemoved(Nothing, Nothing)
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = False
            OptionsToolStripMenuItem.Enabled = True
            GoToToolStripMenuItem.Enabled = True
            searchLST2.Enabled = True
            PathCheckButton.Enabled = True
            History2BTN.Enabled = True
            ResultList.Enabled = True
            addAPK.Enabled = True
            AddFolder.Enabled = True
            History1BTN.Enabled = True
            DataGridView1.Enabled = True
            DeleteButton.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            BackBTN.Enabled = True
            UpdateButtonTexts()
            ' Scan is enabled only when the grid and the result list both have items.
            ScanButton.Enabled = Not DataGridView1.Rows.Count = 0 And Not ResultList.Items.Count = 0
            Focus()
            DataGridView1.Refresh()
            Dim clear As Boolean = True
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' If no row has a value in column 1 or 2, the selection left by the scan is
                ' cleared.
                If Not DataGridView1(1, i).Value = Nothing Or Not DataGridView1(2, i).Value = Nothing Then
                    clear = False
                    Exit For
                End If
            Next
            If clear Then DataGridView1.ClearSelection()
        End If
    End Sub 'Analyzed

    Sub UpdateStatus()
        ' Clamped at Maximum; the scan calls this from both its outer and inner loops, so extra
        ' calls are ignored.
        If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value += 1
    End Sub

    Sub UpdateStatusBar(ByVal Current As Integer, ByVal Count As Integer, ByVal FirstDisplay As Boolean, ByVal Text As String)
        ' For example "3 of 10 - Checking name".
        ToolStripStatusLabel1.Text = Current.ToString & " " & Translate("OneOfVar", "of") & " " & Count & " - " & Text
        If FirstDisplay Then
            ' Scrolls only when Current falls outside the visible window, minus the last row. If
            ' the first displayed row is 0 and 10 rows show, 0 to 8 stay put, while Current 12
            ' makes row 11 first; Current 0 never scrolls.
            If Current < DataGridView1.FirstDisplayedScrollingRowIndex Or _
                Current > DataGridView1.FirstDisplayedScrollingRowIndex + DataGridView1.DisplayedRowCount(False) - 2 Then
                If Current > 0 Then DataGridView1.FirstDisplayedScrollingRowIndex = Current - 1
            End If
        End If
    End Sub

    Sub UpdateDataGrid(ByVal Col As Integer, ByVal Row As Integer, ByVal Value As String, ByVal ToolTip As String, ByVal ForceSelect As Boolean)
        ' Selecting here marks the rows that the scan matched.
        If ForceSelect Then DataGridView1.Rows(Row).Selected = True
        DataGridView1(Col, Row).Value = Value
        DataGridView1(Col, Row).ToolTipText = ToolTip
    End Sub

    Private Sub DeleteCacheFile(sender As System.Object, e As System.EventArgs) Handles ClearCacheToolStripMenuItem.Click
        Try
            ' Uses the same path as the scan's cache; errors are swallowed. The next package-mode
            ' scan rebuilds the cache and shows the no-cache message.
            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" &
            "Cache.Chache") Then My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" &
            "Cache.Chache")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowCategoriesForm(sender As System.Object, e As System.EventArgs) Handles PreferenceToolStripMenuItem.Click
        ' The dialog is closed first, then it takes this form's RightToLeft setting and is shown
        ' modally with this form as owner.
        My.Forms.CategoriesForm.Close()
        My.Forms.CategoriesForm.RightToLeft = Me.RightToLeft
        My.Forms.CategoriesForm.ShowDialog(Me)
    End Sub
End Class
