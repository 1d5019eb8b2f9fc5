' Builds an update message window at run time from an XML file under the system drive's
' ProgramData folder, then translates its texts. The Load handler reads the file, sizes and
' colours the form from a Form element, and creates labels, check boxes, text boxes, buttons and
' picture boxes from the other elements, wiring check boxes and buttons to shared handlers. It
' then fixes the window size and applies texts from a language file chosen by a saved setting. A
' button click closes the form or opens or copies a link held in the button's tag, and the check
' box saves the form's title to a setting. If the XML file is absent the form closes at once.
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Public Class UpdateForm

    ''' <summary>
    ''' Each array is re-created with one slot for every element read, so it holds only the latest
    ''' control of its kind; the form's Controls collection is what keeps all of them.
    ''' </summary>
    Private labels() As Label
    Private textBoxes() As TextBox
    Private buttons() As Button
    Private pictureBoxes() As PictureBox
    Private checkBoxes() As CheckBox
    ''' <summary>
    ''' Bitmap copies made for picture boxes, kept so the Disposed handler can release them.
    ''' </summary>
    Private loadedImages As New List(Of Image)

    Private Sub UpdateForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Releases the bitmap copies the picture boxes were given; Clear leaves no disposed images in
    ''' the list.
    ''' </summary>
    Private Sub UpdateForm_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        For Each img As Image In loadedImages
            img.Dispose()
        Next
        loadedImages.Clear()
    End Sub
    Private Sub UpdateForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Mid takes the first two characters of the Windows folder, the drive letter and colon, so
        ' a Windir of C:\Windows gives C:\ProgramData\... as the root; image and language files
        ' below use the same root.
        If FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Update.xml") Then
            Dim doc As New Xml.XmlDocument
            doc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Update.xml")
            ' The document is walked three levels deep: top-level nodes, their child elements, and
            ' those elements' children. The Select tests the middle level's name, and the
            ' innermost loop exits after its first pass, so each middle element is handled once,
            ' and only if it has at least one child node.
            For Each oNode As Xml.XmlNode In doc
                For Each subnode As Xml.XmlNode In oNode
                    For Each subnode1 As Xml.XmlNode In subnode
                        Select Case subnode.Name
                            Case "Form"
                                ' Each value comes from a child element of that name; a missing
                                ' child makes the lookup return Nothing and InnerText throw,
                                ' ending the block with earlier assignments kept. BackColor is a
                                ' packed ARGB integer, so -1 gives opaque white. Title goes to
                                ' Tag, where the check box handler reads it.
                                Try
                                    Me.Width = CInt(subnode("Width").InnerText)
                                    Me.Height = CInt(subnode("Height").InnerText)
                                    Me.BackColor = Color.FromArgb(CInt(subnode("BackColor").InnerText))
                                    Me.Tag = subnode("Title").InnerText
                                Catch ex As Exception

                                End Try
                            Case "Label"
                                ' Properties are assigned inside the Try and the control is added
                                ' only after the last one, so any missing or unconvertible value
                                ' leaves the label off the form.
                                ReDim labels(0)
                                labels(0) = New Label
                                Try

                                    With labels(0)
                                        .AutoSize = False
                                        .Name = subnode("Name").InnerText
                                        .Text = subnode("Text").InnerText
                                        .Height = CInt(subnode("Height").InnerText)
                                        .Width = CInt(subnode("Width").InnerText)
                                        .Left = CInt(subnode("Left").InnerText)
                                        .Top = CInt(subnode("Top").InnerText)
                                        .Tag = subnode("Tag").InnerText
                                        ' Only the size comes from the XML; the family stays the
                                        ' form's own.
                                        .Font = New Font(Me.Font.FontFamily, CSng(subnode("Font").InnerText))
                                        ' The string is converted implicitly to ContentAlignment,
                                        ' so the element must hold text that converts to that
                                        ' enum, otherwise the label is dropped.
                                        .TextAlign = subnode("TextAlign").InnerText
                                        .BackColor = Color.FromArgb(CInt(subnode("BackColor").InnerText))
                                        .ForeColor = Color.FromArgb(CInt(subnode("ForeColor").InnerText))
                                    End With
                                    Me.Controls.AddRange({labels(0)})
                                Catch ex As Exception

                                End Try
                            Case "CheckBox"
                                ReDim checkBoxes(0)
                                checkBoxes(0) = New CheckBox
                                Try

                                    With checkBoxes(0)
                                        .AutoSize = False
                                        .Name = subnode("Name").InnerText
                                        .Text = subnode("Text").InnerText
                                        .Height = CInt(subnode("Height").InnerText)
                                        .Width = CInt(subnode("Width").InnerText)
                                        .Left = CInt(subnode("Left").InnerText)
                                        .Top = CInt(subnode("Top").InnerText)
                                        .Tag = subnode("Tag").InnerText
                                        .Font = New Font(Me.Font.FontFamily, CSng(subnode("Font").InnerText))
                                        .TextAlign = subnode("TextAlign").InnerText
                                        .CheckAlign = subnode("CheckAlign").InnerText
                                    End With
                                    ' The handler is attached before the control is added; the
                                    ' saved setting is not read back here, so the box starts
                                    ' unchecked.
                                    AddHandler checkBoxes(0).CheckedChanged, AddressOf CheckBox_CheckChanged
                                    Me.Controls.AddRange({checkBoxes(0)})
                                Catch ex As Exception

                                End Try
                            Case "TextBox"
                                ReDim textBoxes(0)
                                textBoxes(0) = New TextBox
                                Try
                                    With textBoxes(0)
                                        ' Multiline is set true first so the Height below is not
                                        ' replaced by the single-line automatic height; the XML's
                                        ' Multiline value then overrides it.
                                        .Multiline = True
                                        .WordWrap = False
                                        .Name = subnode("Name").InnerText
                                        .Text = subnode("Text").InnerText
                                        .Height = CInt(subnode("Height").InnerText)
                                        .Width = CInt(subnode("Width").InnerText)
                                        .Left = CInt(subnode("Left").InnerText)
                                        .Top = CInt(subnode("Top").InnerText)
                                        .Tag = subnode("Tag").InnerText
                                        .Multiline = CBool(subnode("Multiline").InnerText)
                                        .ReadOnly = CBool(subnode("ReadOnly").InnerText)
                                        .TextAlign = subnode("TextAlign").InnerText
                                        .ScrollBars = subnode("ScrollBars").InnerText
                                        .BackColor = Color.FromArgb(CInt(subnode("BackColor").InnerText))
                                        .ForeColor = Color.FromArgb(CInt(subnode("ForeColor").InnerText))
                                        .Font = New Font(Me.Font.FontFamily, CSng(subnode("Font").InnerText))
                                    End With

                                    Me.Controls.AddRange({textBoxes(0)})
                                Catch ex As Exception

                                End Try
                            Case "Button"
                                ReDim buttons(0)
                                buttons(0) = New Button
                                Try
                                    With buttons(0)
                                        .Name = subnode("Name").InnerText
                                        .Text = subnode("Text").InnerText
                                        .Height = CInt(subnode("Height").InnerText)
                                        .Width = CInt(subnode("Width").InnerText)
                                        .Left = CInt(subnode("Left").InnerText)
                                        .Top = CInt(subnode("Top").InnerText)
                                        ' The tag holds what Button_Click opens or copies, so
                                        ' every button other than okBTN and closeBTN depends on
                                        ' it.
                                        .Tag = subnode("Tag").InnerText
                                        .Font = New Font(Me.Font.FontFamily, CSng(subnode("Font").InnerText))
                                    End With
                                    AddHandler buttons(0).Click, AddressOf Button_Click
                                    Me.Controls.AddRange({buttons(0)})
                                Catch ex As Exception

                                End Try
                            Case "PictureBox"
                                ReDim pictureBoxes(0)
                                pictureBoxes(0) = New PictureBox
                                Try
                                    With pictureBoxes(0)
                                        .SizeMode = PictureBoxSizeMode.StretchImage
                                        .Name = subnode("Name").InnerText
                                        .Text = subnode("Text").InnerText
                                        .Height = CInt(subnode("Height").InnerText)
                                        .Width = CInt(subnode("Width").InnerText)
                                        .Left = CInt(subnode("Left").InnerText)
                                        .Top = CInt(subnode("Top").InnerText)
                                        .Tag = subnode("Tag").InnerText
                                        ' The image file is found by the control's Name, so an
                                        ' element named banner loads banner.jpg from the Message
                                        ' folder; a missing or unreadable file leaves the box
                                        ' empty but it is still added.
                                        If FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & .Name & ".jpg") Then
                                            Try

                                                ' Image.FromFile keeps the file open until the image
                                                ' is disposed, so a copy is shown instead.
                                                Using img As Image = Image.FromFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & .Name & ".jpg")
                                                    .Image = New Bitmap(img)
                                                End Using
                                                ' Recorded so the Disposed handler can release the
                                                ' copy.
                                                loadedImages.Add(.Image)
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    End With
                                    Me.Controls.AddRange({pictureBoxes(0)})
                                Catch ex As Exception

                                End Try
                        End Select
                        Exit For
                    Next
                Next
            Next
            ' Pinning both limits to the size set from the Form element stops the user resizing
            ' the window.
            MaximumSize = Size
            MinimumSize = Size
            ' Centring applies only when the form was shown with an owner.
            If Not IsNothing(Owner) Then
                CenterToParent()
            End If
            Dim language As New Xml.XmlDocument
            ' Translation runs only when a language name is saved and its file exists; each text
            ' is looked up as the element named after this form, then the element named after the
            ' control.
            If Not My.Settings.Language = Nothing And FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
                Try

                    ' If loading fails the document stays empty, DocumentElement is Nothing, and
                    ' every lookup below throws and is skipped, leaving the texts from the XML.
                    language.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
                Catch ex As Exception

                End Try
                ' Controls built from the XML are included, so a language entry matching one of
                ' their Names replaces the text it got from Update.xml.
                For Each control As Control In Controls
                    ' Only the direct children of a table layout panel are translated, not the
                    ' panel itself.
                    If control.GetType Is GetType(TableLayoutPanel) Then
                        For Each cc As Control In control.Controls
                            Try
                                cc.Text = language.DocumentElement(Name)(cc.Name).InnerText
                            Catch ex As Exception

                            End Try
                        Next
                    ElseIf control.GetType Is GetType(MenuStrip) Then
                        ' This branch walks MainMenuStrip rather than the control found,
                        ' descending four levels; text boxes are skipped at the first two levels,
                        ' while the For Each loops at the deeper levels cast every entry to
                        ' ToolStripMenuItem.
                        For i = 0 To MainMenuStrip.Items.Count - 1
                            If Not MainMenuStrip.Items(i).GetType Is GetType(ToolStripTextBox) Then
                                Dim item = DirectCast(MainMenuStrip.Items(i), ToolStripMenuItem)
                                Try
                                    item.Text = language.DocumentElement(Name)(item.Name).InnerText
                                Catch ex As Exception

                                End Try
                                For ii = 0 To item.DropDownItems.Count - 1
                                    If Not item.DropDownItems(ii).GetType Is GetType(ToolStripTextBox) Then
                                        Dim subitem = DirectCast(item.DropDownItems(ii), ToolStripMenuItem)
                                        Try
                                            subitem.Text = language.DocumentElement(Name)(subitem.Name).InnerText
                                        Catch ex As Exception

                                        End Try
                                        For Each subitem1 As ToolStripMenuItem In subitem.DropDownItems
                                            Try
                                                subitem1.Text = language.DocumentElement(Name)(subitem1.Name).InnerText
                                            Catch ex As Exception

                                            End Try
                                            For Each subitem2 As ToolStripMenuItem In subitem1.DropDownItems
                                                Try
                                                    subitem2.Text = language.DocumentElement(Name)(subitem2.Name).InnerText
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
                            control.Text = language.DocumentElement(Name)(control.Name).InnerText
                        Catch ex As Exception

                        End Try
                    End If
                Next
                Try
                    ' The window title comes from a FormTitle entry rather than from the form's
                    ' Name, replacing any title set earlier.
                    Me.Text = language.DocumentElement(Name)("FormTitle").InnerText
                Catch ex As Exception

                End Try
            End If
        Else
            ' Without the message file there is nothing to show, so the form closes during Load.
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Attached to every check box built from the XML; the assignment casts the sender to CheckBox.
    ''' Tag here is the form's own Tag, the Title read from the Form element, so the setting ends up
    ''' holding that title; if that element failed before Title, Tag is still unset.
    ''' </summary>
    Private Sub CheckBox_CheckChanged(e As Object, o As EventArgs)
        Dim sender As CheckBox = e
        If sender.Checked Then
            ' Checking stores the title, unchecking clears it, and Save
            ' persists it across runs.
            My.Settings.DontUpdate = Tag
            My.Settings.Save()
        Else
            My.Settings.DontUpdate = Nothing
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Shared by all buttons built from the XML. The names okBTN and closeBTN close the form; any
    ''' other button treats its Tag as a link.
    ''' </summary>
    Private Sub Button_Click(e As Object, o As EventArgs)
        Dim sender As Button = e
        If sender.Name = "okBTN" Or sender.Name = "closeBTN" Then
            Close()
        Else
            Dim link As Uri = Nothing
            ' Only absolute http or https addresses are opened with the default handler; relative
            ' text or another scheme such as ftp fails the test and the tag is copied to the
            ' clipboard instead.
            If Uri.TryCreate(CStr(sender.Tag), UriKind.Absolute, link) AndAlso (link.Scheme = Uri.UriSchemeHttp OrElse link.Scheme = Uri.UriSchemeHttps) Then
                Try
                    Process.Start(link.AbsoluteUri)
                Catch ex As Exception
                    ' If the handler cannot be started, the user still gets the address on the
                    ' clipboard.
                    Clipboard.SetText(sender.Tag)
                End Try
            Else
                Clipboard.SetText(sender.Tag)
            End If
        End If
    End Sub
End Class
