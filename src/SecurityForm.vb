' A settings form for choosing which entries of a checked list need confirmation, with a search
' box, a localized interface and saving. On load it replaces control, menu and title texts from a
' language XML file, then checks the items listed in the comma-separated ConfirmPer setting.
' Pressing Enter in the search box selects the next item containing the typed text. Save writes
' the checked items back to ConfirmPer, turns the security check off when nothing is checked, and
' persists the settings.
Imports System.Xml
Public Class SecurityForm

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            ' The search starts just after the current selection, so pressing Enter again moves on
            ' to the next match. For example, with item 3 selected and matches at 1 and 5, item 5
            ' is selected. When no later item matches, the selection is cleared to -1, so the next
            ' search starts again from item 0. InStr with CompareMethod.Text ignores case.
            For i As Integer = CheckedListBox1.SelectedIndex + 1 To CheckedListBox1.Items.Count - 1
                If InStr(CheckedListBox1.Items(i), TextBox1.Text, CompareMethod.Text) >= 1 Then
                    CheckedListBox1.SelectedIndex = i
                    Exit Sub
                End If
            Next
            CheckedListBox1.SelectedIndex = -1
        End If
    End Sub

    Private Sub SecurityForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting both limits to the designed size stops the user from resizing the form.
        MaximumSize = Size
        MinimumSize = Size
        If IsNothing(Owner) = False Then CenterToParent()
        Dim XmlDoc As New XmlDocument
        ' The first two characters of the Windir path give the system drive, so "C:\Windows" gives
        ' "C:".
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                XmlDoc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            ' If the file failed to load, DocumentElement is Nothing and every lookup throws. Each
            ' Try then leaves the designer text in place, as it does for any missing element. Only
            ' direct children of a TableLayoutPanel are visited.
            For Each ctrl As Control In Controls
                If ctrl.GetType Is GetType(TableLayoutPanel) Then
                    For Each sub_ctrl As Control In ctrl.Controls
                        Try
                            sub_ctrl.Text = XmlDoc.DocumentElement(Me.Name)(sub_ctrl.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                ElseIf ctrl.GetType Is GetType(MenuStrip) Then
                    ' This walks MainMenuStrip rather than ctrl and goes down four menu levels.
                    For Each it As ToolStripMenuItem In MainMenuStrip.Items
                        Try
                            it.Text = XmlDoc.DocumentElement(Me.Name)(it.Name).InnerText
                        Catch ex As Exception
                        End Try
                        For Each si As ToolStripMenuItem In it.DropDownItems
                            Try
                                si.Text = XmlDoc.DocumentElement(Me.Name)(si.Name).InnerText
                            Catch ex As Exception
                            End Try
                            For Each sii As ToolStripMenuItem In si.DropDownItems
                                Try
                                    sii.Text = XmlDoc.DocumentElement(Me.Name)(sii.Name).InnerText
                                Catch ex As Exception
                                End Try
                                For Each si_i As ToolStripMenuItem In sii.DropDownItems
                                    Try
                                        si_i.Text = XmlDoc.DocumentElement(Me.Name)(si_i.Name).InnerText
                                    Catch ex As Exception
                                    End Try
                                Next
                            Next
                        Next
                    Next
                Else
                    Try
                        ctrl.Text = XmlDoc.DocumentElement(Me.Name)(ctrl.Name).InnerText
                    Catch ex As Exception
                    End Try
                End If
            Next
            Try
                ' The window title comes from a FormTitle element under this form's node.
                Text = XmlDoc.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception
            End Try
        End If
        If IsNothing(My.Settings.ConfirmPer) = False Then
            ' Each saved name checks only the first list item equal to it.
            For Each per As String In My.Settings.ConfirmPer.Split(CChar(","))
                For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                    If per = CheckedListBox1.Items(i) Then
                        CheckedListBox1.SetItemChecked(i, True)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub SaveBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBTN.Click
        Dim perList As String = Nothing
        ' The checked names are joined with commas, so checking A and B gives "A,B". With nothing
        ' checked, perList stays Nothing.
        For i As Integer = 0 To CheckedListBox1.CheckedItems.Count - 1
            perList += CheckedListBox1.CheckedItems(i).ToString
            If i < CheckedListBox1.CheckedItems.Count - 1 Then
                perList += ","
            End If
        Next
        My.Settings.ConfirmPer = perList
        ' With nothing checked, the security check is switched off and the menu item on
        ' InstallForm is unchecked.
        If CheckedListBox1.CheckedItems.Count = 0 Then
            InstallForm.EnableToolStripMenuItem.Checked = False
            My.Settings.SecurityCheck = False
        End If
        My.Settings.Save()
        Close()
    End Sub

    Private Sub BackBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackBTN.Click
        ' Closes without saving, so any changes to the checks are lost.
        Close()
    End Sub
End Class
