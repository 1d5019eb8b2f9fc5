''' <summary>
''' A reusable prompt dialog whose Tag, set by the caller before showing it as "mode,origin",
''' decides which buttons appear and where the answer goes. Load sizes and centres a single column
''' of buttons for the mode, locks the form size, and then, if a language XML file exists, replaces
''' control texts with translated ones. Each of Yes, No and Cancel writes its word into the Tag of a
''' list or grid on the form named by the origin field and then closes. OK closes without writing an
''' answer.
''' </summary>
Public Class MessageForm

    ''' <summary>
    ''' Tag split on commas: element 0 is the button mode and element 1 names the calling form, so
    ''' Tag must hold at least two fields before any Yes, No or Cancel click.
    ''' </summary>
    Private _langFile() As String

    ''' <summary>
    ''' Set before Load to relabel Yes, No and Cancel with the texts of MoveBTN, CopyBTN and
    ''' NothingBTN.
    ''' </summary>
    Public ScanDelete As Boolean

    Private Sub MessageForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 145
        Me.Width = 200
        ' Fixing the minimum here keeps the form at least 200 by 145 even when MessageBody.Width +
        ' 30 is smaller.
        Me.MinimumSize = Me.Size
        'Set the width of the form to allow the largest button to fit
        Me.Width = MessageBody.Width + 30

        'Position Center Buttons 
        MessageBody.Left = (Me.Width / 2) - (MessageBody.Width / 2)

        'Position Right Buttons 
        YesBTN.Top = MessageBody.Height + MessageBody.Top + 30
        ' Yes sits 30 pixels below the message and each following button 10 pixels below the
        ' previous one.
        NoBTN.Top = YesBTN.Height + YesBTN.Top + 10
        CancelBTN.Top = NoBTN.Height + NoBTN.Top + 10
        'Position Left Buttons 
        OkBTN.Top = MessageBody.Height + MessageBody.Top + 30

        _langFile = Me.Tag.ToString.Split(",")
        ' The string field is matched against numbers. Modes 1 and 2 show Yes and No, 3 adds
        ' Cancel, and 0 shows only OK. The height ends 60 pixels below the last visible button,
        ' e.g. No at top 120 with height 23 gives 203. Any other value keeps all buttons and the
        ' starting height.
        Select Case _langFile(0)
            Case 1
                OkBTN.Visible = False
                CancelBTN.Visible = False
                Me.Height = NoBTN.Height + NoBTN.Top + 60
            Case 2
                OkBTN.Visible = False
                CancelBTN.Visible = False
                Me.Height = NoBTN.Height + NoBTN.Top + 60
            Case 3
                OkBTN.Visible = False
                Me.Height = CancelBTN.Height + CancelBTN.Top + 60
            Case 0
                YesBTN.Visible = False
                NoBTN.Visible = False
                CancelBTN.Visible = False
                Me.Height = OkBTN.Top + OkBTN.Height + 60
        End Select

        'Position Center Buttons 
        YesBTN.Left = (Me.Width / 2) - (YesBTN.Width / 2)
        ' Every button shares Yes's centred left edge, and OK shares Yes's top, so OK alone sits
        ' where Yes would be.
        NoBTN.Left = YesBTN.Left
        CancelBTN.Left = YesBTN.Left
        'Position Left Buttons 
        OkBTN.Left = YesBTN.Left

        '*** Added this to prevent the user from resizing the Form
        Me.MinimumSize = Me.Size
        ' Equal minimum and maximum lock the size computed above.
        Me.MaximumSize = Me.Size

        'place Form in Center of Parent
        If Not IsNothing(Me.Owner) Then
            CenterToParent()
        End If


        Dim doc As New System.Xml.XmlDocument
        ' Without a resolver, loading the file will not fetch external resources it references.
        doc.XmlResolver = Nothing

        ' The path starts with the first two characters of Windir, the drive such as "C:".
        ' Translation is skipped when no language is set or the file is absent.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' A failed load is ignored and leaves the document empty, so the lookups below
                ' fail inside their own Try blocks and designer texts remain.
                doc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try

            For Each ctrl As Control In Controls
                If ctrl.GetType Is GetType(TableLayoutPanel) Then
                    For Each innerCtrl As Control In ctrl.Controls
                        Try
                            ' Looks up an element named after the form, then a child named after
                            ' the control; a missing element throws, which is caught so that
                            ' control keeps its text.
                            innerCtrl.Text = doc.DocumentElement.Item(Me.Name).Item(innerCtrl.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                ElseIf ctrl.GetType Is GetType(MenuStrip) Then
                    ' Menus are walked through MainMenuStrip, up to four levels deep, using the
                    ' same form-then-item lookup.
                    For Each menu As ToolStripMenuItem In Me.MainMenuStrip.Items
                        Try
                            menu.Text = doc.DocumentElement.Item(Me.Name).Item(menu.Name).InnerText
                        Catch ex As Exception

                        End Try
                        For Each subMenu As ToolStripMenuItem In menu.DropDownItems
                            Try
                                subMenu.Text = doc.DocumentElement.Item(Me.Name).Item(subMenu.Name).InnerText
                            Catch ex As Exception

                            End Try
                            For Each subMenu2 As ToolStripMenuItem In subMenu.DropDownItems
                                Try
                                    subMenu2.Text = doc.DocumentElement.Item(Me.Name).Item(subMenu2.Name).InnerText
                                Catch ex As Exception

                                End Try
                                For Each subMenu3 As ToolStripMenuItem In subMenu2.DropDownItems
                                    Try
                                        subMenu3.Text = doc.DocumentElement.Item(Me.Name).Item(subMenu3.Name).InnerText
                                    Catch ex As Exception

                                    End Try
                                Next
                            Next
                        Next
                    Next
                Else
                    Try
                        ctrl.Text = doc.DocumentElement.Item(Me.Name).Item(ctrl.Name).InnerText
                    Catch ex As Exception

                    End Try
                End If
            Next
            ' This runs only inside the language branch, after translation, so the borrowed labels
            ' are the translated ones. Without a language file, ScanDelete changes nothing.
            If ScanDelete = True Then
                YesBTN.Text = MoveBTN.Text
                NoBTN.Text = CopyBTN.Text
                CancelBTN.Text = NothingBTN.Text
            End If
        End If


    End Sub

    Private Sub OKBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBTN.Click
        ' No Tag is written, so the caller's control keeps whatever Tag it already had.
        Me.Close()
    End Sub

    Private Sub CancelBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBTN.Click
        ' An origin that matches none of these names writes nothing, and the form still closes.
        If _langFile(1) = "Backup" Then
            BackupForm.DataGridView1.Tag = "Cancel"
        ElseIf _langFile(1) = "Compare" Then
            CompareForm.DataGridView1.Tag = "Cancel"
        ElseIf _langFile(1) = "Install" Then
            InstallForm.DataGridView1.Tag = "Cancel"
        ElseIf _langFile(1) = "ManualRename" Then
            ManualRenameForm.DataGridView1.Tag = "Cancel"
        ElseIf _langFile(1) = "Search" Then
            SearchForm.lst3.Tag = "Cancel"
        ElseIf _langFile(1) = "PatternEdit" Then
            PatternEditForm.ListBox1.Tag = "Cancel"
        ElseIf _langFile(1) = "WhiteList" Then
            WhiteListForm.ListBox1.Tag = "Cancel"
        ElseIf _langFile(1) = "FavoriteFolder" Then
            FavoriteFoldersForm.ListBox1.Tag = "Cancel"
        End If
        Me.Close()
    End Sub

    Private Sub YesBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles YesBTN.Click
        ' Same origin-to-control mapping as Cancel, writing "Yes".
        If _langFile(1) = "Backup" Then
            BackupForm.DataGridView1.Tag = "Yes"
        ElseIf _langFile(1) = "Compare" Then
            CompareForm.DataGridView1.Tag = "Yes"
        ElseIf _langFile(1) = "Install" Then
            InstallForm.DataGridView1.Tag = "Yes"
        ElseIf _langFile(1) = "ManualRename" Then
            ManualRenameForm.DataGridView1.Tag = "Yes"
        ElseIf _langFile(1) = "Search" Then
            SearchForm.lst3.Tag = "Yes"
        ElseIf _langFile(1) = "PatternEdit" Then
            PatternEditForm.ListBox1.Tag = "Yes"
        ElseIf _langFile(1) = "WhiteList" Then
            WhiteListForm.ListBox1.Tag = "Yes"
        ElseIf _langFile(1) = "FavoriteFolder" Then
            FavoriteFoldersForm.ListBox1.Tag = "Yes"
        End If
        ' The answer is written before closing so it is already in place when the dialog goes
        ' away.
        Me.Close()
    End Sub

    Private Sub NoBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoBTN.Click
        ' Same mapping again, writing "No".
        If _langFile(1) = "Backup" Then
            BackupForm.DataGridView1.Tag = "No"
        ElseIf _langFile(1) = "Compare" Then
            CompareForm.DataGridView1.Tag = "No"
        ElseIf _langFile(1) = "Install" Then
            InstallForm.DataGridView1.Tag = "No"
        ElseIf _langFile(1) = "ManualRename" Then
            ManualRenameForm.DataGridView1.Tag = "No"
        ElseIf _langFile(1) = "Search" Then
            SearchForm.lst3.Tag = "No"
        ElseIf _langFile(1) = "PatternEdit" Then
            PatternEditForm.ListBox1.Tag = "No"
        ElseIf _langFile(1) = "WhiteList" Then
            WhiteListForm.ListBox1.Tag = "No"
        ElseIf _langFile(1) = "FavoriteFolder" Then
            FavoriteFoldersForm.ListBox1.Tag = "No"

        End If

        Me.Close()
    End Sub

End Class
