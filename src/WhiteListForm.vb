''' <summary>
''' Lets the user review and prune a comma-separated whitelist stored in application settings.
''' Form_Load translates control texts from an optional language XML file, then splits the stored
''' setting into list entries. Deleting an entry, by button or the Delete key, prefixes the title
''' with an asterisk as an unsaved-changes flag. On closing, that flag opens a shared message dialog
''' whose answer comes back through ListBox1.Tag. SaveBTN_Click joins the entries back into the
''' setting and clears the flag before closing, so the closing handler then skips the prompt.
''' </summary>
Public Class WhiteListForm

    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' DeleteBTN_Click never reads its arguments, so passing Nothing reuses the same
            ' removal and reselection logic.
            DeleteBTN_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
    Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The leading asterisk is set only by DeleteBTN_Click and removed by SaveBTN_Click.
        If Me.Text.StartsWith("*") Then
            My.Forms.MessageForm.Close()
            My.Forms.MessageForm.RightToLeft = Me.RightToLeft
            My.Forms.MessageForm.Tag = "3,WhiteList"
            My.Forms.MessageForm.Text = Me.Text
            My.Forms.MessageForm.MessageBody.Text = ChangesNotSaved.Text + vbNewLine + SaveChanges.Text
            My.Forms.MessageForm.ShowDialog(Me)
            ' The dialog is expected to write its answer into this form's ListBox1.Tag. "Yes"
            ' saves, "Cancel" keeps the form open, and any other value, including Nothing, closes
            ' without saving.
            If ListBox1.Tag = "Yes" Then
                SaveBTN_Click(Nothing, Nothing)
            ElseIf ListBox1.Tag = "Cancel" Then
                e.Cancel = True
            Else
                ' do nothing
            End If
        End If
        ' The tag is cleared so that an answer left over from a cancelled close cannot decide the
        ' next close attempt.
        ListBox1.Tag = Nothing
    End Sub

    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Setting both limits to the current size stops the user from resizing the form.
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size
        If Not IsNothing(Me.Owner) Then
            Me.CenterToParent()
        End If
        Dim xmllanguage As New Xml.XmlDocument
        ' Mid takes the drive part of the Windows directory, for example "C:" from "C:\Windows",
        ' to build the language file path. And evaluates both operands.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Languages\" + My.Settings.Language + ".xml") Then
            Try
                xmllanguage.Load(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Languages\" + My.Settings.Language + ".xml")
            Catch ex As Exception
            End Try
            ' If the load failed, or an element is missing, each lookup throws and is swallowed,
            ' leaving that control's designer text. TableLayoutPanels are searched one level deep,
            ' and menus four levels deep.
            For Each ctl As Control In Me.Controls
                If ctl.GetType = GetType(TableLayoutPanel) Then
                    For Each ctl2 As Control In ctl.Controls
                        Try
                            ctl2.Text = xmllanguage.DocumentElement.Item(Me.Name).Item(ctl2.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                ElseIf ctl.GetType = GetType(MenuStrip) Then
                    ' This walks the form's MainMenuStrip rather than ctl, so it assumes the found
                    ' MenuStrip is the main one.
                    For Each tsi As ToolStripMenuItem In Me.MainMenuStrip.Items
                        Try
                            tsi.Text = xmllanguage.DocumentElement.Item(Me.Name).Item(tsi.Name).InnerText
                        Catch ex As Exception
                        End Try
                        For Each tsi1 As ToolStripMenuItem In tsi.DropDownItems
                            Try
                                tsi1.Text = xmllanguage.DocumentElement.Item(Me.Name).Item(tsi1.Name).InnerText
                            Catch ex As Exception
                            End Try
                            For Each tsi2 As ToolStripMenuItem In tsi1.DropDownItems
                                Try
                                    tsi2.Text = xmllanguage.DocumentElement.Item(Me.Name).Item(tsi2.Name).InnerText
                                Catch ex As Exception
                                End Try
                                For Each tsi3 As ToolStripMenuItem In tsi2.DropDownItems
                                    Try
                                        tsi3.Text = xmllanguage.DocumentElement.Item(Me.Name).Item(tsi3.Name).InnerText
                                    Catch ex As Exception
                                    End Try

                                Next
                            Next
                        Next
                    Next
                Else
                    Try
                        ctl.Text = xmllanguage.DocumentElement.Item(Me.Name).Item(ctl.Name).InnerText
                    Catch ex As Exception
                    End Try
                End If
            Next
            Try
                Me.Text = xmllanguage.DocumentElement.Item(Me.Name).Item("FormTitle").InnerText
            Catch ex As Exception
            End Try
        End If
        If Not IsNothing(My.Settings.WhiteList) Then
            Dim temparr() As String = Nothing
            ' Empty pieces are skipped, so "a,,b" yields the two entries a and b.
            temparr = My.Settings.WhiteList.Split(",")
            For i = 0 To temparr.Length - 1
                If Not String.IsNullOrEmpty(temparr(i).ToString) Then
                    ListBox1.Items.Add(temparr(i).ToString)
                End If
            Next
        End If
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub SaveBTN_Click(sender As System.Object, e As System.EventArgs) Handles SaveBTN.Click
        Dim temparr1 As String = Nothing
        For i = 0 To ListBox1.Items.Count - 1
            ' For items a and b, the loop builds "a,b". With no items, temparr1 stays Nothing and
            ' the setting is cleared.
            temparr1 += ListBox1.Items.Item(i).ToString
            If i < ListBox1.Items.Count - 1 Then
                temparr1 += ","
            End If
        Next
        My.Settings.WhiteList = temparr1
        My.Settings.Save()
        If Me.Text.StartsWith("*") Then
            ' Replace removes every asterisk in the title, not only the leading flag.
            Me.Text = Me.Text.Replace("*", "")
        End If
        Me.Close()
    End Sub

    Private Sub BackBTN_Click(sender As System.Object, e As System.EventArgs) Handles BackBTN.Click
        Me.Close()
    End Sub

    Private Sub DeleteBTN_Click(sender As Object, e As EventArgs) Handles DeleteBTN.Click
        If ListBox1.SelectedIndex >= 0 Then
            Dim index As Integer
            Try
                index = ListBox1.SelectedIndex
                ListBox1.Items.RemoveAt(index)
                ListBox1.Refresh()
                ' Cases are tested in order against the new count. Example with three items:
                ' deleting index 2 leaves a count of 2, which matches the second case, so index 1
                ' is selected. Deleting index 1 keeps index 1 selected, which is the next item.
                ' Deleting the only item selects nothing.
                Select Case index
                    Case 0
                        If ListBox1.Items.Count > 0 Then
                            ListBox1.SelectedIndex = 0
                        End If
                    Case ListBox1.Items.Count
                        ListBox1.SelectedIndex = (index - 1)
                    Case Else
                        ListBox1.SelectedIndex = index
                End Select
            Catch ex As Exception
            End Try
            If Not Me.Text.StartsWith("*") Then
                Me.Text = "*" + Me.Text
            End If
        End If
        ' Disabling the button when the list is empty also makes the Delete key do nothing,
        ' because the handler requires a selection.
        DeleteBTN.Enabled = ListBox1.Items.Count > 0
    End Sub

End Class
