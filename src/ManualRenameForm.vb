''' <summary>
''' Lets the user build and edit a two-column list in DataGridView1 and save it as one
''' "column0,column1" text line per row. Rows come from APK files passed through RenameClass.Rename,
''' or from a comma-separated text file. The current list file's path is kept in
''' NothingToolStripMenuItem.Text. Unsaved changes show as a leading "*" on the form title: row
''' adds, row removals and cell edits set it, opening and saving clear it, and FormClosing checks it
''' to offer a save. On Load the form translates its controls from an XML language file and copies
''' named phrases into the LocalLanguage grid, which LanguageText reads for message strings; it then
''' either resolves rows handed in with Tag "ADD" or reloads the current list file.
''' </summary>
Public Class ManualRenameForm


    ''' <summary>
    ''' Prompts only when the title carries the "*" unsaved mark. The reply is read back from
    ''' DataGridView1.Tag: "Yes" saves first, "Cancel" keeps the form open, and any other value lets
    ''' it close without saving.
    ''' </summary>
    Private Sub ManualRenameForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.Text.StartsWith("*") Then
            ' Closing any shown MessageForm first lets it be opened again with ShowDialog; the tag
            ' "3,ManualRename" and this form's title are handed to it before it is shown.
            My.Forms.MessageForm.Close()
            My.Forms.MessageForm.RightToLeft = Me.RightToLeft
            My.Forms.MessageForm.Tag = "3,ManualRename"
            My.Forms.MessageForm.Text = Me.Text

            My.Forms.MessageForm.MessageBody.Text = LanguageText("ChangesNotSavedVar", "Your changes have not been saved yet.") & vbNewLine & LanguageText("SaveChangesVar", "Do you want to save the current list?")
            My.Forms.MessageForm.ShowDialog(Me)

            ' DataGridView1.Tag carries the answer, and it is cleared below whether or not a
            ' prompt was shown, so an old answer never affects the next close.
            If DataGridView1.Tag = "Yes" Then
                ' SaveToolStripMenuItem_Click writes to the current path, or opens the Save As
                ' dialog when that file does not exist.
                SaveToolStripMenuItem_Click(Nothing, Nothing)
            ElseIf DataGridView1.Tag = "Cancel" Then
                e.Cancel = True
            End If

        End If
        DataGridView1.Tag = Nothing
    End Sub

    Private Sub ManualRenameForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Locks the designer size as the smallest size the user can resize to.
        MinimumSize = Size

        If IsNothing(Me.Owner) = False Then
            Me.CenterToParent()
        End If

        'Language----------------------
        Dim xDoc As New Xml.XmlDocument
        ' The language file sits under ProgramData on the Windows drive: Mid keeps the first two
        ' characters of %Windir%, so "C:\Windows" gives "C:". Nothing is translated when no
        ' language is set or the file is missing.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") = True Then
            ' If the load fails, DocumentElement stays empty, so every lookup below throws and is
            ' swallowed, leaving the designer texts in place.
            Try
                xDoc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")

            Catch ex As Exception

            End Try

            ' Each text comes from the child element, under the element named after this form,
            ' whose name matches the control's Name. A missing element throws inside its own Try,
            ' so one gap doesn't stop the rest.
            For Each ctl As Control In Me.Controls
                If ctl.GetType = GetType(TableLayoutPanel) Then

                    ' Only direct children of a TableLayoutPanel are translated; deeper nesting is
                    ' not walked.
                    For Each btnCTL As Control In ctl.Controls
                        Try
                            btnCTL.Text = xDoc.DocumentElement.Item(Me.Name).Item(btnCTL.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next


                ElseIf ctl.GetType = GetType(MenuStrip) Then
                    ' Walks the form's MainMenuStrip rather than ctl, down to four menu levels.
                    ' Text boxes are skipped at the top level, and text boxes and separators at
                    ' the second, because only menu items are cast to ToolStripMenuItem.
                    For MainStrip As Integer = 0 To MainMenuStrip.Items.Count - 1
                        If MainMenuStrip.Items(MainStrip).GetType IsNot GetType(ToolStripTextBox) Then
                            Dim menuBTN As ToolStripMenuItem = CType(MainMenuStrip.Items(MainStrip), ToolStripMenuItem)
                            Try
                                menuBTN.Text = xDoc.DocumentElement.Item(Me.Name).Item(menuBTN.Name).InnerText
                            Catch ex As Exception
                            End Try

                            For SecondStrip As Integer = 0 To menuBTN.DropDownItems.Count - 1
                                If menuBTN.DropDownItems(SecondStrip).GetType IsNot GetType(ToolStripTextBox) And menuBTN.DropDownItems(SecondStrip).GetType IsNot GetType(ToolStripSeparator) Then
                                    Dim submenBTN As ToolStripMenuItem = CType(menuBTN.DropDownItems(SecondStrip), ToolStripMenuItem)
                                    Try
                                        submenBTN.Text = xDoc.DocumentElement.Item(Me.Name).Item(submenBTN.Name).InnerText
                                    Catch ex As Exception
                                    End Try

                                    ' The third and fourth levels are iterated as
                                    ' ToolStripMenuItem, so they are expected to hold only menu
                                    ' items.
                                    For Each sub2menBTN As ToolStripMenuItem In submenBTN.DropDownItems
                                        Try
                                            sub2menBTN.Text = xDoc.DocumentElement.Item(Me.Name).Item(sub2menBTN.Name).InnerText
                                        Catch ex As Exception
                                        End Try

                                        For Each sub3menBTN As ToolStripMenuItem In sub2menBTN.DropDownItems
                                            Try
                                                sub3menBTN.Text = xDoc.DocumentElement.Item(Me.Name).Item(sub3menBTN.Name).InnerText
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
                        ctl.Text = xDoc.DocumentElement.Item(Me.Name).Item(ctl.Name).InnerText
                    Catch ex As Exception
                    End Try
                End If
            Next

            Try
                ' The title comes from a "FormTitle" element rather than from a control name.
                Me.Text = xDoc.DocumentElement.Item(Me.Name).Item("FormTitle").InnerText
            Catch ex As Exception

            End Try

            ' Each name listed in VarNames becomes a LocalLanguage row holding the name and its
            ' translated text, which LanguageText later searches.
            For Count As Integer = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(Count).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = xDoc.DocumentElement.Item(Me.Name).Item(VarNames.Items(Count)).InnerText
                Catch ex As Exception

                End Try
            Next

            ' Column headers are matched by column Name, not by header text.
            For Col As Integer = 0 To DataGridView1.Columns.Count - 1

                Try
                    DataGridView1.Columns(Col).HeaderText = xDoc.DocumentElement.Item(Me.Name).Item(DataGridView1.Columns(Col).Name).InnerText
                Catch ex As Exception
                End Try
            Next

        End If
        'LanguagEND -------------------------------------------------------------------------------------------------------

        If Tag = "ADD" Then
            ' Tag "ADD" means the caller put APK file paths in the column 0 tooltips. Each
            ' existing file is resolved with RenameClass.Rename, and its pipe-separated result
            ' replaces the row in place: field 2 goes into column 0, field 0 into column 1, and
            ' the tooltip is cleared.
            For DGVSel As Integer = 0 To DataGridView1.Rows.Count - 1
                If My.Computer.FileSystem.FileExists(DataGridView1.Item(0, DGVSel).ToolTipText) Then
                    Dim RenameData() As String = RenameClass.Rename(DataGridView1.Item(0, DGVSel).ToolTipText).ToString.Split("|")
                    Dim exist As Boolean = False
                    ' The row is left unchanged when field 2 already appears in column 0 of any
                    ' row, or when it is empty, so no duplicate column 0 values are created.
                    For c As Integer = 0 To DataGridView1.Rows.Count - 1
                        If DataGridView1.Item(0, c).Value = RenameData(2) Then
                            exist = True
                        End If
                    Next
                    If exist = False Then
                        If Not RenameData(2) = Nothing Then
                            DataGridView1.Item(0, DGVSel).ToolTipText = Nothing
                            DataGridView1.Item(0, DGVSel).Value = RenameData(2)
                            DataGridView1.Item(1, DGVSel).Value = RenameData(0)
                        End If

                    End If
                End If

            Next
            ' Tag is cleared after the pass, and the title gets the "*" mark because the changes
            ' exist only in the grid.
            Tag = Nothing
            If Not Me.Text.StartsWith("*") Then Me.Text = "*" + Me.Text
        Else

            ' Otherwise the current list file, if its path is set and the file exists, is reloaded
            ' from disk, replacing all rows.
            If Not NothingToolStripMenuItem.Text = Nothing And My.Computer.FileSystem.FileExists(NothingToolStripMenuItem.Text) Then
                DataGridView1.Rows.Clear()
                Using str As New System.IO.StreamReader(NothingToolStripMenuItem.Text)
                    While Not str.EndOfStream
                        Dim RLine As String = str.ReadLine
                        ' Lines without a comma are skipped. The split is at the first comma, so
                        ' "a,b,c" gives "a" in column 0 and "b,c" in column 1.
                        If Not RLine = Nothing AndAlso InStr(RLine, ",") > 0 Then
                            DataGridView1.Rows.Add()
                            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Mid(RLine, 1, InStr(RLine, ",") - 1)
                            DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Mid(RLine, InStr(RLine, ",") + 1)
                        End If
                    End While
                End Using
                DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            End If
            ' Clearing and adding rows fired RowsRemoved and RowsAdded, which set the "*" mark;
            ' stripping it here shows the freshly loaded list as saved.
            Me.Text = Me.Text.Replace("*", "")
        End If
        ' Gray text marks the box as showing its placeholder; GotFocus and LostFocus use this
        ' color to tell the placeholder from a typed search.
        ToolStripTextBox1.ForeColor = Color.Gray
        ToolStripTextBox1.Text = LanguageText("SearchVar", "Search here")

        ' The check marks mirror the saved settings flags.
        If My.Settings.AutoManualU = True Then
            AutoReplaceManualNamesInUninstallerToolStripMenuItem.Checked = True
        Else
            AutoReplaceManualNamesInUninstallerToolStripMenuItem.Checked = False
        End If

        If My.Settings.AutoManualB = True Then
            AutoReplaceManualNamesInBackupRestoreToolStripMenuItem.Checked = True
        Else
            AutoReplaceManualNamesInBackupRestoreToolStripMenuItem.Checked = False
        End If


        ' With an empty grid the last row index is -1 and these calls throw, so the Try skips
        ' them. When the list is unsaved, the grid scrolls to the last row so newly added entries
        ' are in view.
        Try
            If Me.Text.StartsWith("*") Then
                DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
            End If

            DataGridView1.ClearSelection()
            DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Selected = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each selected APK is resolved with RenameClass.Rename: field 2 of the pipe-separated result
    ''' goes to column 0 and field 0 to column 1. Files whose field 2 is empty or already present in
    ''' column 0 are skipped. Unlike the folder add, the grid is not re-sorted afterwards.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Dim OpenFB As New OpenFileDialog
        OpenFB.Filter = "APK Files|*.apk"
        OpenFB.Multiselect = True
        If OpenFB.ShowDialog = Windows.Forms.DialogResult.OK Then

            For Each FSc As String In OpenFB.FileNames
                Dim RenameData() As String = RenameClass.Rename(FSc.ToString).ToString.Split("|")
                If Not RenameData(2) = Nothing Then
                    Dim exist As Boolean = False
                    For c As Integer = 0 To DataGridView1.Rows.Count - 1
                        If DataGridView1.Item(0, c).Value = RenameData(2) Then
                            exist = True
                        End If
                    Next
                    If exist = False Then
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = RenameData(2)
                        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = RenameData(0)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next makes a failing file or row step move on to the next statement instead
    ''' of stopping the batch.
    ''' </summary>
    Private Sub AddFromFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFromFolderToolStripMenuItem.Click
        On Error Resume Next
        Dim OpenFB As New FolderBrowserDialog
        If OpenFB.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only .apk files directly in the chosen folder are read; subfolders are not searched.
            For Each FSc As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(OpenFB.SelectedPath).GetFiles("*" + ".apk", IO.SearchOption.TopDirectoryOnly)
                Dim RenameData() As String = RenameClass.Rename(OpenFB.SelectedPath & "\" & FSc.Name).ToString.Split("|")
                If Not RenameData(2) = Nothing Then
                    Dim exist As Boolean = False
                    For c As Integer = 0 To DataGridView1.Rows.Count - 1
                        If DataGridView1.Item(0, c).Value = RenameData(2) Then
                            exist = True
                        End If
                    Next
                    If exist = False Then
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = RenameData(2)
                        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = RenameData(0)
                    End If
                End If

            Next

            DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole grid with the chosen text file, parsed the same way as in Load, and
    ''' records its path as the current list file so Save writes back to it.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim OpenFB As New OpenFileDialog
        OpenFB.Filter = "TXT Files|*.txt"

        If OpenFB.ShowDialog = Windows.Forms.DialogResult.OK Then
            DataGridView1.Rows.Clear()
            Using str As New System.IO.StreamReader(OpenFB.FileName)
                While Not str.EndOfStream
                    Dim RLine As String = str.ReadLine
                    If Not RLine = Nothing AndAlso InStr(RLine, ",") > 0 Then
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = Mid(RLine, 1, InStr(RLine, ",") - 1)
                        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = Mid(RLine, InStr(RLine, ",") + 1)
                    End If
                End While
            End Using

            NothingToolStripMenuItem.Text = OpenFB.FileName

            DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

            ' Rows.Clear and Rows.Add marked the list unsaved; removing the "*" shows it as
            ' matching the file.
            Me.Text = Me.Text.Replace("*", "")
        End If
    End Sub


    ''' <summary>
    ''' Overwrites the chosen file with column 0, a comma, then column 1 for each row. A row is kept
    ''' when either cell has a value, so an empty column 0 with "x" in column 1 writes ",x".
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim SaveFB As New SaveFileDialog
        SaveFB.Filter = "TXT Files|*.txt"
        If SaveFB.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim str As New System.IO.StreamWriter(SaveFB.FileName, False)
            For Val As Integer = 0 To DataGridView1.Rows.Count - 1
                If Not DataGridView1.Item(0, Val).Value = Nothing _
                Or Not DataGridView1.Item(1, Val).Value = Nothing Then
                    Dim valueColumn As String = Nothing
                    valueColumn = DataGridView1.Item(0, Val).Value
                    valueColumn += "," & DataGridView1.Item(1, Val).Value
                    str.WriteLine(valueColumn)
                End If

            Next
            str.Close()

            ' The saved path becomes the current list file, used by later saves and by the reload
            ' in Load.
            NothingToolStripMenuItem.Text = SaveFB.FileName
            If Me.Text.StartsWith("*") Then Me.Text = Me.Text.Replace("*", "")
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the current list file in place, in the same format as Save As. When the path is
    ''' empty or the file doesn't exist, it hands over to Save As so the user picks a location.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If My.Computer.FileSystem.FileExists(NothingToolStripMenuItem.Text) Then
            Dim str As New System.IO.StreamWriter(NothingToolStripMenuItem.Text, False)
            For Val As Integer = 0 To DataGridView1.Rows.Count - 1
                If Not DataGridView1.Item(0, Val).Value = Nothing _
                Or Not DataGridView1.Item(1, Val).Value = Nothing Then
                    Dim valueColumn As String = Nothing
                    valueColumn = DataGridView1.Item(0, Val).Value
                    valueColumn += "," & DataGridView1.Item(1, Val).Value
                    str.WriteLine(valueColumn)
                End If
            Next
            str.Close()

            If Me.Text.StartsWith("*") Then Me.Text = Me.Text.Replace("*", "")
        Else
            SaveAsToolStripMenuItem_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Any committed cell edit marks the list unsaved.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If Not Me.Text.StartsWith("*") Then Me.Text = "*" + Me.Text
    End Sub

    ''' <summary>
    ''' Handles only dropped file paths. Each path with an .apk extension, in any letter case, is
    ''' resolved and appended as in the Add menu, skipping empty or duplicate column 0 values.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        For Each FSc In e.Data.GetData(DataFormats.FileDrop)
            If System.IO.Path.GetExtension(FSc).ToLower = ".apk" Then
                Dim RenameData() As String = RenameClass.Rename(FSc.ToString).ToString.Split("|")
                Dim exist As Boolean = False
                For c As Integer = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Item(0, c).Value = RenameData(2) Then
                        exist = True
                    End If
                Next
                If exist = False Then
                    If Not RenameData(2) = Nothing Then
                        DataGridView1.Rows.Add()
                        DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = RenameData(2)
                        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = RenameData(0)
                    End If

                End If
            End If
        Next
    End Sub

    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        ' Accepting every effect lets any drag be dropped; DragDrop filters what it actually uses.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Marks the list unsaved. This also fires during programmatic fills, which is why the loading
    ''' code strips the mark afterwards.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        If Not Me.Text.StartsWith("*") Then Me.Text = "*" + Me.Text
    End Sub

    Private Sub DataGridView1_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Reuses the add handler, since a removal marks the list unsaved the same way; the handler
        ' ignores its arguments.
        DataGridView1_RowsAdded(Nothing, Nothing)
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click

    End Sub

    Private Sub ToolStripTextBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.GotFocus
        ' Clears the box only while it still shows the gray placeholder, so a real search for the
        ' same words in black text is kept.
        If ToolStripTextBox1.Text = LanguageText("SearchVar", "Search here") And ToolStripTextBox1.ForeColor = Color.Gray Then
            ToolStripTextBox1.ForeColor = Color.Black
            ToolStripTextBox1.Text = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Enter runs a find-next. All cell colours are reset to white, then the search starts at the
    ''' row index held in ToolStripTextBox1.Tag. The first row whose ManualName cell contains the
    ''' text, ignoring case, is highlighted and scrolled into view, and the next row index is
    ''' stored.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        On Error Resume Next
        If DataGridView1.Enabled = True Then
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True

                For r As Integer = 0 To DataGridView1.Rows.Count - 1
                    For c As Integer = 0 To DataGridView1.Rows(r).Cells.Count - 1
                        DataGridView1.Rows(r).Cells(c).Style.BackColor = Color.White
                    Next
                Next
                If ToolStripTextBox1.Text <> "" Then
                    ' Wraps the start back to row 0 when the stored index is past the last row,
                    ' for example after rows were removed.
                    If ToolStripTextBox1.Tag >= DataGridView1.Rows.Count Then ToolStripTextBox1.Tag = 0
                    For r As Integer = Convert.ToInt32(ToolStripTextBox1.Tag) To DataGridView1.Rows.Count - 1

                        If DataGridView1.Item("ManualName", r).Value.ToString.ToLower.Contains(ToolStripTextBox1.Text.ToLower) Then

                            For c As Integer = 0 To DataGridView1.Rows(r).Cells.Count - 1
                                DataGridView1.Rows(r).Cells(c).Style.BackColor = Color.Yellow
                            Next
                            DataGridView1.FirstDisplayedScrollingRowIndex = r
                            ToolStripTextBox1.Tag = r + 1
                            Exit For
                        Else
                            ' Reaching the last row without a match resets the start to the top.
                            ' Example with 5 rows, Tag 3 and a match only at row 1: rows 3 and 4
                            ' miss and Tag becomes 0; the next Enter finds row 1 and stores 2.
                            If r = DataGridView1.Rows.Count - 1 Then ToolStripTextBox1.Tag = 0
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty box gets the gray placeholder back; otherwise the typed text stays black.
    ''' </summary>
    Private Sub ToolStripTextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.LostFocus
        If ToolStripTextBox1.Text = Nothing Then
            ToolStripTextBox1.ForeColor = Color.Gray
            ToolStripTextBox1.Text = LanguageText("SearchVar", "Search here")
        Else
            ToolStripTextBox1.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Flips its own check mark, stores the new state in AutoManualU and saves the settings at
    ''' once. Turning it on shows a warning when My.Settings.ManualList does not name an existing
    ''' file.
    ''' </summary>
    Private Sub AutoReplaceManualNamesInUninstallerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoReplaceManualNamesInUninstallerToolStripMenuItem.Click

        AutoReplaceManualNamesInUninstallerToolStripMenuItem.Checked = Not AutoReplaceManualNamesInUninstallerToolStripMenuItem.Checked

        If AutoReplaceManualNamesInUninstallerToolStripMenuItem.Checked Then
            My.Settings.AutoManualU = True

            If Not My.Computer.FileSystem.FileExists(My.Settings.ManualList) Then
                ShowMessage(Me.Text, LanguageText("FirstLoadManualListVar", "Please load your Manual list in Rename window"))
            End If
        Else
            My.Settings.AutoManualU = False
        End If

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Works like the uninstaller toggle, but for the AutoManualB flag.
    ''' </summary>
    Private Sub AutoReplaceManualNamesInBackupRestoreToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoReplaceManualNamesInBackupRestoreToolStripMenuItem.Click

        AutoReplaceManualNamesInBackupRestoreToolStripMenuItem.Checked = Not AutoReplaceManualNamesInBackupRestoreToolStripMenuItem.Checked

        If AutoReplaceManualNamesInBackupRestoreToolStripMenuItem.Checked Then

            My.Settings.AutoManualB = True

            If Not My.Computer.FileSystem.FileExists(My.Settings.ManualList) Then
                ShowMessage(Me.Text, LanguageText("FirstLoadManualListVar", "Please load your Manual list in Rename window"))
            End If
        Else
            My.Settings.AutoManualB = False

        End If

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Returns the translated text of the first LocalLanguage row whose column 0 equals varName, or
    ''' defaultText when no row matches.
    ''' </summary>
    Private Function LanguageText(ByVal varName As String, ByVal defaultText As String) As Object
        For Count As Integer = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, Count).Value = varName Then
                Return LocalLanguage.Item(1, Count).Value
            End If
        Next
        Return defaultText
    End Function

    ''' <summary>
    ''' Shows the message modally over this form through the shared MessageForm, with Tag
    ''' "0,ManualRename" and this form's RightToLeft setting; closing it first lets it be shown
    ''' again with ShowDialog.
    ''' </summary>
    Private Sub ShowMessage(ByVal title As String, ByVal message As String)
        My.Forms.MessageForm.Close()
        My.Forms.MessageForm.RightToLeft = Me.RightToLeft
        My.Forms.MessageForm.Tag = "0,ManualRename"
        My.Forms.MessageForm.Text = title
        My.Forms.MessageForm.MessageBody.Text = message
        My.Forms.MessageForm.ShowDialog(Me)

    End Sub

End Class
