''' <summary>
''' Fills an about dialog when it loads: it shows the product name and a shortened version string.
''' When a language file for the saved language setting exists, it swaps the text of controls whose
''' names match child elements of the element named after this form. Label, button and link clicks
''' all go through OpenNewBrowser, which passes the link to Process.Start. If that throws, it copies
''' the link to the clipboard and shows the OpenFailed label's text in the shared MessageForm. The
''' licence labels reuse the shared ChangeLogForm to show bundled notice text, and the form's size
''' is locked at the end of loading.
''' </summary>
Public Class AboutForm
    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Versions
        NameVersionLBL.Text = Application.ProductName & vbNewLine & Mid(Application.ProductVersion, 1, Application.ProductVersion.ToString.Length - 2)
        'XML Language
        Dim XMLREADER As New Xml.XmlDocument
        ' The path starts with the first two characters of Windir, the system drive such as C:,
        ' followed by a fixed ProgramData folder and the language name plus .xml. With no saved
        ' language or no file, the whole block is skipped, and the form keeps its designer text
        ' and height.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' If loading fails, the error is swallowed and DocumentElement stays empty, so
                ' every lookup below throws into its own Catch and changes nothing.
                XMLREADER.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception

            End Try
            ' Only top-level controls are visited. Children of a TableLayoutPanel get one extra
            ' level, and menu strips are walked separately. For any other control, only its own
            ' Text is translated, not its children.
            For Each XX As Control In Me.Controls
                If XX.GetType Is GetType(TableLayoutPanel) Then
                    For Each X As Control In XX.Controls
                        Try
                            X.Text = XMLREADER.DocumentElement(Me.Name)(X.Name).InnerText
                        Catch ex As Exception

                        End Try
                    Next
                ElseIf XX.GetType Is GetType(MenuStrip) Then
                    ' This branch walks MainMenuStrip rather than XX, so it translates the form's
                    ' main menu. Text boxes are skipped before the cast to ToolStripMenuItem.
                    For iiiii = 0 To MainMenuStrip.Items.Count - 1
                        If MainMenuStrip.Items.Item(iiiii).GetType IsNot GetType(ToolStripTextBox) Then
                            Dim XXX As ToolStripMenuItem = MainMenuStrip.Items.Item(iiiii)
                            Try
                                XXX.Text = XMLREADER.DocumentElement(Me.Name)(XXX.Name).InnerText
                            Catch ex As Exception

                            End Try
                            ' Menu items are translated four levels deep, from the top item down
                            ' to grandchildren of its drop-down, and anything nested further keeps
                            ' its designer text.
                            For index As Integer = 0 To XXX.DropDownItems.Count - 1
                                If XXX.DropDownItems.Item(index).GetType IsNot GetType(ToolStripTextBox) Then
                                    Dim i As ToolStripMenuItem = XXX.DropDownItems.Item(index)
                                    Try
                                        i.Text = XMLREADER.DocumentElement(Me.Name)(i.Name).InnerText
                                    Catch ex As Exception

                                    End Try
                                    For Each item As ToolStripMenuItem In i.DropDownItems
                                        Try
                                            item.Text = XMLREADER.DocumentElement(Me.Name)(item.Name).InnerText
                                        Catch ex As Exception

                                        End Try
                                        For Each item1 As ToolStripMenuItem In item.DropDownItems
                                            Try
                                                item1.Text = XMLREADER.DocumentElement(Me.Name)(item1.Name).InnerText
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
                        XX.Text = XMLREADER.DocumentElement(Me.Name)(XX.Name).InnerText
                    Catch ex As Exception

                    End Try
                End If
            Next
            Try
                ' The credit reads as label, " : ", name, then the contact on the next line. If
                ' any of the three elements is missing, the label keeps its designer text.
                TranslateInfo.Text = XMLREADER.DocumentElement("Language")("Translator").InnerText & " : " & XMLREADER.DocumentElement("Language")("TranslatorName").InnerText & vbNewLine & XMLREADER.DocumentElement("Language")("TranslatorMail").InnerText
            Catch ex As Exception

            End Try
            Try
                ' The translator page is kept in Tag so TranslateInfo_Click can open it.
                TranslateInfo.Tag = XMLREADER.DocumentElement("Language")("TranslatorPage").InnerText
            Catch ex As Exception

            End Try
            ' A credit longer than five characters in a language other than English stretches the
            ' form to 50 pixels below the credit label. Otherwise the height is set to 350.
            If TranslateInfo.Text.Length > 5 And My.Settings.Language <> "English" Then
                Me.Height = TranslateInfo.Top + TranslateInfo.Height + 50
            Else
                Me.Height = 350
            End If
            Try
                Me.Text = XMLREADER.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception

            End Try
            ' This runs after the loop, so the second licence label always ends up with the first
            ' label's text, whatever was looked up for it.
            ViewLicence2LBL.Text = ViewLicenceLBL.Text
        End If
        ' Equal minimum and maximum sizes stop the user from resizing. Setting them here captures
        ' the height chosen above, or the designer size when no language file was used.
        Me.MinimumSize = Me.Size
        Me.MaximumSize = Me.Size
        Try
            ' The picture shows the form's own icon, and a failed conversion leaves the designer
            ' image.
            PictureBox1.Image = Me.Icon.ToBitmap
        Catch ex As Exception

        End Try
    End Sub
    Private Sub NameVersionLBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameVersionLBL.Click
        OpenNewBrowser("http://forum.example/showthread.php?t=1000")
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        OpenNewBrowser("http://forum.example/member.php?u=1001")
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        OpenNewBrowser("http://forum.example/member.php?u=1002")
    End Sub

    Private Sub TranslateInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TranslateInfo.Click
        ' Tag holds the translator page read during loading.
        OpenNewBrowser(TranslateInfo.Tag)
    End Sub

    Private Sub authorNameLBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles authorNameLBL.Click, authorLBL.Click
        OpenNewBrowser("http://forum.example/member.php?u=1003")
    End Sub

    Private Sub ShowMailNotice(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub HideMailNotice(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Closes the shared MessageForm before setting its direction, tag, title Q and body A, then
    ''' shows it modally over this form.
    ''' </summary>
    Private Sub OpenMessage(ByVal Q As String, ByVal A As String)
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,About"
        MessageForm.Text = Q
        MessageForm.MessageBody.Text = A
        MessageForm.ShowDialog(Me)
    End Sub
    Private Sub TwitterBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwitterBTN.Click
        OpenNewBrowser("https://twitter.example/sample_author")
    End Sub

    Private Sub gPlusBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gPlusBTN.Click
        OpenNewBrowser("https://plus.example/+SampleAuthor")
    End Sub

    Private Sub fbBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fbBTN.Click
        OpenNewBrowser("https://facebook.example/sample.author")
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        OpenNewBrowser("https://store.example/developer?id=Pat+Morgan")
    End Sub
    ''' <summary>
    ''' Process.Start opens the link with the system's default handler. If it throws, the user can
    ''' still paste the copied link by hand after reading the OpenFailed message.
    ''' </summary>
    Private Sub OpenNewBrowser(ByVal linx As String)
        Try
            Process.Start(linx)
        Catch ex As Exception
            Clipboard.SetText(linx)
            OpenMessage(Me.Text, OpenFailed.Text)
        End Try
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenNewBrowser("http://nunrar.codeplex.com/")
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        OpenNewBrowser("http://dotnetzip.codeplex.com/")
    End Sub
    Private Sub ViewLicenceLBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLicenceLBL.Click
        ' With On Error Resume Next, a failing step is skipped and the rest still run, so the
        ' dialog is still shown.
        On Error Resume Next
        ChangeLogForm.Close()
        ChangeLogForm.Tag = "About"
        ChangeLogForm.ChangeLogBox.Text = Global.ApkOrganize.AppResources.UnrarNotice()
        ChangeLogForm.VersionLBL.Text = LinkLabel1.Text
        ChangeLogForm.ChangeLogBox.ScrollBars = ScrollBars.Both
        ChangeLogForm.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Works like ViewLicenceLBL_Click, but with a different notice resource and the second link
    ''' label's text as the caption.
    ''' </summary>
    Private Sub ViewLicence2LBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLicence2LBL.Click
        On Error Resume Next
        ChangeLogForm.Close()
        ChangeLogForm.Tag = "About"
        ChangeLogForm.ChangeLogBox.Text = Global.ApkOrganize.AppResources.DotNetZipNotice()
        ChangeLogForm.VersionLBL.Text = LinkLabel2.Text
        ChangeLogForm.ChangeLogBox.ScrollBars = ScrollBars.Both
        ChangeLogForm.ShowDialog(Me)
    End Sub

    Private Sub fastPushLBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fastPushLBL.Click
        OpenNewBrowser("http://forum.example/showthread.php?p=2000")
    End Sub
End Class
