''' <summary>
''' Lets the user edit the list of patterns stored as one pipe-separated string in the Patterns
''' setting. On load it translates its captions from a language XML file, fixes the window size and
''' fills ListBox1 from the setting; the add, delete and reorder actions then change ListBox1 alone.
''' Adding and deleting put a "*" at the start of the title, and FormClosing treats that as the
''' unsaved-changes flag before asking whether to save. Saving writes the list back to the setting,
''' copies it into RenameForm.ComboBox1 and closes the form.
''' </summary>
Public Class PatternEditForm
    Private Sub PatternEditForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' MessageForm is reused as the prompt. It is closed first because ShowDialog fails on a
        ' form that is already visible. The answer is read back from ListBox1.Tag after the dialog
        ' returns.
        If Me.Text.StartsWith("*") Then
            MessageForm.Close()
            MessageForm.RightToLeft = Me.RightToLeft
            MessageForm.Tag = "3,PatternEdit"
            MessageForm.Text = Me.Text
            MessageForm.MessageBody.Text = ChangesNotSaved.Text & vbNewLine & SaveChanges.Text
            MessageForm.ShowDialog(Me)
            ' "Yes" saves, and saving also closes the form. "Cancel" stops the close. Any other
            ' value lets the form close and discards the edits.
            If ListBox1.Tag = "Yes" Then
                SaveBTN_Click(Nothing, Nothing)
            ElseIf ListBox1.Tag = "Cancel" Then
                e.Cancel = True
            End If
        End If
        ' Cleared so that a later close prompt does not act on a stale answer.
        ListBox1.Tag = Nothing
    End Sub

    Private Sub PatternEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsNothing(Me.Owner) Then Me.CenterToParent()
        Dim data As New System.Xml.XmlDocument
        ' Mid(..., 1, 2) keeps the drive part of the Windir path, so "C:\Windows" gives "C:".
        ' Captions are looked up as DocumentElement, then the element named after this form, then
        ' the element named after the control, and its InnerText becomes the control's text.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            ' If loading fails, DocumentElement stays Nothing and every lookup below throws. The
            ' empty Catch blocks then leave the designer text in place, as they do for any single
            ' missing element.
            Try
                data.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception

            End Try
            ' Controls inside a TableLayoutPanel are translated only one level deep. Any other
            ' top-level control has its own Text translated.
            For Each DynForm As Control In Me.Controls
                If DynForm.GetType = GetType(TableLayoutPanel) Then
                    For Each DynControl As Control In DynForm.Controls
                        Try
                            DynControl.Text = data.DocumentElement.Item(Me.Name).Item(DynControl.Name).InnerText
                        Catch ex As Exception

                        End Try
                    Next
                ElseIf DynForm.GetType = GetType(MenuStrip) Then
                    ' Menu items are walked up to four levels deep, and every level uses the same
                    ' flat lookup under this form's element. ToolStripComboBox entries are skipped
                    ' at the second and third levels and ToolStripTextBox entries at the fourth,
                    ' because each of those entries is cast to ToolStripMenuItem.
                    For Each DynControl As ToolStripMenuItem In Me.MainMenuStrip.Items
                        Try
                            DynControl.Text = data.DocumentElement.Item(Me.Name).Item(DynControl.Name).InnerText
                        Catch ex As Exception

                        End Try
                        For i = 0 To DynControl.DropDownItems.Count - 1
                            If DynControl.DropDownItems(i).GetType IsNot GetType(ToolStripComboBox) Then
                                Dim Dyn2 As ToolStripMenuItem = DynControl.DropDownItems(i)
                                Try
                                    Dyn2.Text = data.DocumentElement.Item(Me.Name).Item(Dyn2.Name).InnerText
                                Catch ex As Exception

                                End Try
                                For j = 0 To Dyn2.DropDownItems.Count - 1
                                    If Dyn2.DropDownItems(j).GetType IsNot GetType(ToolStripComboBox) Then
                                        Dim Dyn3 As ToolStripMenuItem = Dyn2.DropDownItems(j)
                                        Try
                                            Dyn3.Text = data.DocumentElement.Item(Me.Name).Item(Dyn3.Name).InnerText
                                        Catch ex As Exception

                                        End Try
                                        For k = 0 To Dyn3.DropDownItems.Count - 1
                                            If Dyn3.DropDownItems(k).GetType IsNot GetType(ToolStripTextBox) Then
                                                Dim Dyn4 As ToolStripMenuItem = Dyn3.DropDownItems(k)
                                                Try
                                                    Dyn4.Text = data.DocumentElement.Item(Me.Name).Item(Dyn4.Name).InnerText
                                                Catch ex As Exception

                                                End Try
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    Next
                Else
                    Try
                        DynForm.Text = data.DocumentElement.Item(Me.Name).Item(DynForm.Name).InnerText
                    Catch ex As Exception

                    End Try
                End If
            Next
            ' The context menu is not part of Me.Controls, so its items are translated here. The
            ' "FormTitle" element supplies the window caption.
            For Each SubDyn2 As ToolStripMenuItem In ContextMenuStrip1.Items
                Try
                    SubDyn2.Text = data.DocumentElement.Item(Me.Name).Item(SubDyn2.Name).InnerText
                Catch ex As Exception

                End Try
            Next
            Try
                Me.Text = data.DocumentElement.Item(Me.Name).Item("FormTitle").InnerText
            Catch ex As Exception

            End Try
        End If
        ' Equal minimum and maximum sizes keep the user from resizing the form.
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size
        If My.Settings.Patterns <> Nothing Then
            ' The saved string ends with a separator, so "A|B|" splits into "A", "B" and an empty
            ' piece, and the length test drops the empty piece.
            Dim Folders() As String = My.Settings.Patterns.Split("|"c)
            For i = 0 To Folders.Length - 1
                If Folders(i).Length > 0 Then ListBox1.Items.Add(Folders(i))
            Next
        End If
        ' The same expression runs again after every add and delete, so Delete stays enabled only
        ' while the list has entries.
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub BackBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackBTN.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles ListBox1.ControlAdded

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' Copies the item into TextBox1 so it can be edited and added as a new entry. The original
        ' stays in the list.
        If ListBox1.SelectedIndex >= 0 Then TextBox1.Text = ListBox1.SelectedItem.ToString
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Delete Then DeleteBTN_Click(Nothing, Nothing)
        ' The move already selects the item's new row. The selection is then pushed one row back,
        ' against the arrow, so that the list box's own arrow-key handling, which runs after this
        ' event, lands on the moved item. An out-of-range index is swallowed by the Catch.
        If e.Shift And e.KeyCode = Keys.Up Then
            MoveUpToolStripMenuItem_Click(Nothing, Nothing)
            Try
                ListBox1.SelectedIndex += 1
            Catch ex As Exception

            End Try
        End If
        If e.Shift And e.KeyCode = Keys.Down Then
            MoveDownToolStripMenuItem_Click(Nothing, Nothing)
            Try
                ListBox1.SelectedIndex -= 1
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown
        ' A right-click does not change the selection, so the menu acts on whatever is already
        ' selected. Moving up is disabled on the first row and moving down on the last. The menu
        ' appears only when an item is selected.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MoveUpToolStripMenuItem.Enabled = ListBox1.SelectedIndex > 0
            MoveDownToolStripMenuItem.Enabled = ListBox1.SelectedIndex < ListBox1.Items.Count - 1
            ContextMenuStrip1.RightToLeft = Me.RightToLeft
            If ListBox1.Items.Count > 0 And ListBox1.SelectedIndex >= 0 Then ContextMenuStrip1.Show(Control.MousePosition)
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    Private Sub DeleteBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteBTN.Click
        If ListBox1.SelectedIndex >= 0 Then
            Try
                Dim indexminus As Integer = ListBox1.SelectedIndex
                ListBox1.Items.RemoveAt(indexminus)
                ListBox1.Refresh()
                ' Count is read after the removal. With items A, B, C: deleting C (index 2) leaves
                ' Count 2 and selects B; deleting B (index 1) selects C, now at index 1. Case 0 is
                ' tested first, so deleting the only item selects nothing.
                Select Case indexminus
                    Case 0
                        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
                    Case ListBox1.Items.Count
                        ListBox1.SelectedIndex = indexminus - 1
                    Case Else
                        ListBox1.SelectedIndex = indexminus
                End Select
            Catch ex As Exception

            End Try
            ' A "*" at the start of the title marks unsaved changes, and it is added only once.
            If Not Me.Text.StartsWith("*") Then Me.Text = "*" & Me.Text
        End If
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Deletes the current selection in TextBox1, appends this label's caption and puts the
        ' caret at the end. Labels 2 to 6 repeat this with their own captions.
        TextBox1.SelectedText = Nothing
        TextBox1.Text &= Label1.Text
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.Focus()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        TextBox1.SelectedText = Nothing
        TextBox1.Text &= Label2.Text
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.Focus()
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        TextBox1.SelectedText = Nothing
        TextBox1.Text &= Label4.Text
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.Focus()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        TextBox1.SelectedText = Nothing
        TextBox1.Text &= Label3.Text
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.Focus()
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        TextBox1.SelectedText = Nothing
        TextBox1.Text &= Label5.Text
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.Focus()
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        Try
            ' Swaps the selected item with the one below it and keeps it selected. When nothing is
            ' selected or the last item is selected, an index falls out of range, the Catch
            ' swallows the error and the list is unchanged.
            Dim newindex As Integer = ListBox1.SelectedIndex + 1
            Dim oldindex As Integer = ListBox1.SelectedIndex
            Dim sel As String = ListBox1.Items(ListBox1.SelectedIndex)
            Dim otr As String = ListBox1.Items(ListBox1.SelectedIndex + 1)
            ListBox1.Items.Item(newindex) = sel
            ListBox1.Items.Item(oldindex) = otr
            ListBox1.SelectedIndex = newindex
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MoveUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpToolStripMenuItem.Click
        Try
            ' The mirror of moving down: the item swaps with the one above it. When the first item
            ' is selected or nothing is selected, the list is unchanged.
            Dim newindex As Integer = ListBox1.SelectedIndex - 1
            Dim oldindex As Integer = ListBox1.SelectedIndex
            Dim sel As String = ListBox1.Items(ListBox1.SelectedIndex)
            Dim otr As String = ListBox1.Items(ListBox1.SelectedIndex - 1)
            ListBox1.Items.Item(newindex) = sel
            ListBox1.Items.Item(oldindex) = otr
            ListBox1.SelectedIndex = newindex
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' Routed through DeleteBTN_Click so that the menu, the Delete key and the button share one
        ' set of selection and title-marker logic.
        DeleteBTN_Click(Nothing, Nothing)
    End Sub

    Private Sub SaveBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBTN.Click
        Dim patterns As String = Nothing
        ' The combo box is rebuilt from scratch so that it shows the saved entries in the list's
        ' current order.
        RenameForm.ComboBox1.Items.Clear()
        For i = 0 To ListBox1.Items.Count - 1
            ' Each entry is followed by "|", so entries A and B give "A|B|". AddBTN strips "|"
            ' from new entries, so the separator never appears inside one. An empty list leaves
            ' patterns as Nothing.
            patterns &= ListBox1.Items(i).ToString & "|"
            RenameForm.ComboBox1.Items.Add(ListBox1.Items(i))
        Next
        My.Settings.Patterns = patterns
        My.Settings.Save()
        If RenameForm.ComboBox1.Items.Count > 0 Then RenameForm.ComboBox1.SelectedIndex = 0
        ' Removing the marker before Close keeps FormClosing from prompting again.
        If Me.Text.StartsWith("*") Then Me.Text = Me.Text.Replace("*", "")
        Me.Close()
    End Sub

    Private Sub ListBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub AddBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBTN.Click
        ' Strips the characters that Windows forbids in file names, plus the apostrophe. For
        ' example, "a:b*c|d" becomes "abcd". Removing "|" also protects the pipe-separated
        ' setting.
        If Not TextBox1.Text = Nothing Then
            TextBox1.Text = TextBox1.Text.Replace("\", "")
            TextBox1.Text = TextBox1.Text.Replace("/", "")
            TextBox1.Text = TextBox1.Text.Replace("'", "")
            TextBox1.Text = TextBox1.Text.Replace(":", "")
            TextBox1.Text = TextBox1.Text.Replace("*", "")
            TextBox1.Text = TextBox1.Text.Replace("?", "")
            TextBox1.Text = TextBox1.Text.Replace("|", "")
            TextBox1.Text = TextBox1.Text.Replace("""", "")
            ListBox1.Items.Add(TextBox1.Text)
            If Not Me.Text.StartsWith("*") Then Me.Text = "*" & Me.Text
        End If
        TextBox1.Focus()
        ' Selecting all of the text lets the next typing replace it, which makes it quicker to
        ' enter several entries in a row.
        TextBox1.SelectAll()
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        ' Works the same way as the Label1 handler, inserting this label's caption into TextBox1.
        TextBox1.SelectedText = Nothing
        TextBox1.Text &= Label6.Text
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.Focus()
    End Sub
End Class
