''' <summary>
''' Edits a list of favorite folder paths shown in ListBox1. The list is loaded from the
''' pipe-separated My.Settings.FavoriteFolders string on Load and written back by SaveBTN_Click.
''' Load also translates control texts from a per-language XML file. Adding, deleting and moving
''' items put an asterisk in front of the window title, and that asterisk is the only
''' unsaved-changes flag: FormClosing checks it and saving removes it. Keyboard and context-menu
''' actions call the same Click handlers with Nothing arguments, so those handlers never read sender
''' or e.
''' </summary>
Public Class FavoriteFoldersForm
    ''' <summary>
    ''' Add a new favgorite foöder
    ''' </summary>
    Private Sub AddBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBTN.Click
        Dim addFolder As New FolderBrowserDialog
        If addFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ListBox1.Items.Add(addFolder.SelectedPath)
            ' Marks the form as changed, adding the asterisk only once no matter how many edits
            ' follow.
            If Not Text.StartsWith("*") Then Text = "*" & Text
        End If
        ' Runs whether or not the dialog was confirmed, so the Delete button always matches
        ' whether the list has items.
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteBTN_Click(Nothing, Nothing)
    End Sub

    Private Sub DeleteBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteBTN.Click
        If ListBox1.SelectedIndex >= 0 Then
            Try
                Dim selectedIndexINT As Integer = ListBox1.SelectedIndex
                ListBox1.Items.RemoveAt(selectedIndexINT)
                ListBox1.Refresh()
                ' Items.Count has already dropped by one here, so the cases pick which item to
                ' select next. With three items, deleting index 2 leaves Count 2, which matches
                ' the second case and selects index 1. Deleting index 1 falls to Case Else and
                ' selects index 1, the item that moved up. Case 0 is tested first, so deleting the
                ' only item selects nothing.
                Select Case selectedIndexINT
                    Case 0
                        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
                    Case ListBox1.Items.Count
                        ListBox1.SelectedIndex = selectedIndexINT - 1
                    Case Else
                        ListBox1.SelectedIndex = selectedIndexINT
                End Select
            Catch ex As Exception

            End Try
            If Not Text.StartsWith("*") Then Text = "*" & Text
        End If
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Delete Then DeleteBTN_Click(Nothing, Nothing)
        ' The And is a Boolean test of Shift together with the key comparison, because = binds
        ' tighter than And.
        If e.Shift And e.KeyCode = Keys.Up Then
            MoveUpToolStripMenuItem_Click(Nothing, Nothing)
            Try
                ' Moves the selection one place down after the move. An out-of-range index raises
                ' an exception that the empty Catch ignores.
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

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
    End Sub

    Private Sub MoveUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpToolStripMenuItem.Click
        Try
            ' Swaps the selected item with the one above it and keeps it selected. For example,
            ' A,B,C with index 2 selected becomes A,C,B with index 1 selected. At index 0, or with
            ' no selection, the Items lookup throws, so nothing changes and the title is not
            ' marked.
            Dim previous As Integer = ListBox1.SelectedIndex - 1
            Dim index As Integer = ListBox1.SelectedIndex
            Dim selectedItem As String = ListBox1.Items(ListBox1.SelectedIndex)
            Dim previousItem As String = ListBox1.Items(ListBox1.SelectedIndex - 1)
            ListBox1.Items(previous) = selectedItem
            ListBox1.Items(index) = previousItem
            ListBox1.SelectedIndex = previous
            If Not Text.StartsWith("*") Then Text = "*" & Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        Try
            ' Mirrors the move-up handler. On the last item, Items(SelectedIndex + 1) is out of
            ' range, so the Catch leaves the list and title unchanged.
            Dim nextIndex As Integer = ListBox1.SelectedIndex + 1
            Dim index As Integer = ListBox1.SelectedIndex
            Dim selectedItem As String = ListBox1.Items(ListBox1.SelectedIndex)
            Dim nextItem As String = ListBox1.Items(ListBox1.SelectedIndex + 1)
            ListBox1.Items(nextIndex) = selectedItem
            ListBox1.Items(index) = nextItem
            ListBox1.SelectedIndex = nextIndex
            If Not Text.StartsWith("*") Then Text = "*" & Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown

        ' Enables each move entry only when its neighbor exists, and shows the menu only when an
        ' item is selected.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MoveUpToolStripMenuItem.Enabled = ListBox1.SelectedIndex > 0
            MoveDownToolStripMenuItem.Enabled = ListBox1.SelectedIndex < ListBox1.Items.Count - 1
            ContextMenuStrip1.RightToLeft = Me.RightToLeft
            If ListBox1.Items.Count > 0 And ListBox1.SelectedIndex >= 0 Then ContextMenuStrip1.Show(Control.MousePosition)
        End If
    End Sub

    Private Sub FavoriteFoldersForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Prompts only when the title carries the unsaved-changes asterisk.
        If Text.StartsWith("*") Then
            MessageForm.Close()
            MessageForm.RightToLeft = Me.RightToLeft
            MessageForm.Tag = "3,FavoriteFolder"
            MessageForm.Text = Text
            MessageForm.MessageBody.Text = ChangesNotSaved.Text & vbCrLf & SaveChanges.Text
            MessageForm.ShowDialog(Me)
            ' After the modal MessageForm closes, its answer is read from ListBox1.Tag. "Yes"
            ' saves first, "Cancel" keeps the form open, and any other value closes without
            ' saving.
            If ListBox1.Tag = "Yes" Then
                SaveBTN_Click(Nothing, Nothing)
            ElseIf ListBox1.Tag = "Cancel" Then
                e.Cancel = True
            End If
        End If
        ' Clears the answer so it cannot carry over to a later close.
        ListBox1.Tag = Nothing
    End Sub

    Private Sub FavoriteFoldersForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsNothing(Me.Owner) Then Me.CenterToParent()
        Dim doc As New Xml.XmlDocument
        ' Keeps the XML loader from resolving external resources referenced by the language file.
        doc.XmlResolver = Nothing
        ' The first two characters of the Windir variable give the system drive, for example "C:"
        ' from "C:\Windows". The language file lives under that drive's ProgramData folder.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try : doc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") : Catch ex As Exception : End Try
            Dim c As Control
            ' Each text comes from a child of the element named after this form, and the child is
            ' named after the control or menu item. A missing element, or a document that failed
            ' to load, makes the lookup throw, and the designer text stays in place.
            For Each c In Me.Controls
                If c.GetType Is GetType(TableLayoutPanel) Then
                    Dim c2 As Control
                    For Each c2 In c.Controls
                        Try : c2.Text = doc.DocumentElement(Me.Name)(c2.Name).InnerText : Catch ex As Exception : End Try
                    Next
                ElseIf c.GetType Is GetType(MenuStrip) Then
                    Dim ti As ToolStripMenuItem
                    ' Menu items are walked through MainMenuStrip rather than the control c, down
                    ' to four levels. Combo boxes are skipped at the second and third levels, and
                    ' text boxes at the fourth.
                    For Each ti In MainMenuStrip.Items
                        Try : ti.Text = doc.DocumentElement(Me.Name)(ti.Name).InnerText : Catch ex As Exception : End Try
                        Dim subIndex As Integer
                        For subIndex = 0 To ti.DropDownItems.Count - 1
                            If ti.DropDownItems(subIndex).GetType IsNot GetType(ToolStripComboBox) Then
                                Dim subItem As ToolStripMenuItem = CType(ti.DropDownItems(subIndex), ToolStripMenuItem)
                                Try : subItem.Text = doc.DocumentElement(Me.Name)(subItem.Name).InnerText : Catch ex As Exception : End Try
                                Dim subIndex2 As Integer
                                For subIndex2 = 0 To subItem.DropDownItems.Count - 1
                                    If subItem.DropDownItems(subIndex2).GetType IsNot GetType(ToolStripComboBox) Then
                                        Dim subSubItem As ToolStripMenuItem = CType(subItem.DropDownItems(subIndex2), ToolStripMenuItem)
                                        Try : subSubItem.Text = doc.DocumentElement(Me.Name)(subSubItem.Name).InnerText : Catch ex As Exception : End Try
                                        Dim subIndex3 As Integer
                                        For subIndex3 = 0 To subSubItem.DropDownItems.Count - 1
                                            If subSubItem.DropDownItems(subIndex3).GetType IsNot GetType(ToolStripTextBox) Then
                                                Dim subSubSubItem As ToolStripMenuItem = CType(subSubItem.DropDownItems(subIndex3), ToolStripMenuItem)
                                                Try : subSubSubItem.Text = doc.DocumentElement(Me.Name)(subSubSubItem.Name).InnerText : Catch ex As Exception : End Try
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    Next
                Else
                    Try : c.Text = doc.DocumentElement(Me.Name)(c.Name).InnerText : Catch ex As Exception : End Try
                End If
            Next
            Dim mI As ToolStripMenuItem
            For Each mI In ContextMenuStrip1.Items
                Try : mI.Text = doc.DocumentElement(Me.Name)(mI.Name).InnerText : Catch ex As Exception : End Try
            Next
            ' The title uses a fixed "FormTitle" element rather than a control name.
            Try : Me.Text = doc.DocumentElement(Me.Name)("FormTitle").InnerText : Catch ex As Exception : End Try
        End If
        ' Stops the user from shrinking the window below its size at load.
        Me.MinimumSize = Me.Size
        If My.Settings.FavoriteFolders <> Nothing Then
            ' Saving writes a trailing separator, so "C:\A|D:\B|" splits into two paths and one
            ' empty entry. The empty entry is skipped below.
            Dim folders() As String = My.Settings.FavoriteFolders.Split("|")
            For Each favorite As String In folders
                If favorite <> Nothing Then ListBox1.Items.Add(favorite)
            Next
        End If
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub SaveBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBTN.Click
        Dim newText As String = Nothing
        For index As Integer = 0 To ListBox1.Items.Count - 1
            ' Each path is followed by "|". An empty list leaves newText as Nothing, so the
            ' setting is cleared.
            newText = newText & ListBox1.Items(index).ToString & "|"
        Next
        My.Settings.FavoriteFolders = newText
        My.Settings.Save()
        ' Replace removes every asterisk in the title. The title then no longer starts with one,
        ' so the Close below does not trigger the unsaved-changes prompt.
        If Text.StartsWith("*") Then Text = Text.Replace("*", "")
        Me.Close()
    End Sub

    Private Sub BackBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackBTN.Click
        ' Closing goes through FormClosing, which asks to save if the title is still marked.
        Me.Close()
    End Sub
End Class
