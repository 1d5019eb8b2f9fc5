' Builds a one-off message dialog at run time from an XML description on disk, then translates its
' texts from a language file. Load reads Message.xml from the message folder under ProgramData on
' the Windows system drive. It turns each described element into a form setting or a new control,
' fixes the window at its described size, and applies the per-form texts from the selected
' language file; when Message.xml is missing, the form closes at once. Buttons built from the XML
' share one click handler that either closes the form or opens or copies the link held in their
' Tag. Closing records the message title in settings and deletes Message.xml.
Imports System.Xml
Imports System.IO
Public Class DevMessageForm

    ''' <summary>
    ''' Each array is redimensioned to a single slot whenever a control of its kind is built, so it
    ''' holds only the most recently created control of that kind; earlier ones live on only in the
    ''' form's Controls collection.
    ''' </summary>
    Private dynamicLabels() As Label
    Private dynamicTextBoxes() As TextBox
    Private dynamicButtons() As Button
    Private dynamicPictureBoxes() As PictureBox
    Private dynamicCheckBoxes() As CheckBox

    Private Sub DevMessageForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Tag carries the Title text read from the Form element in Load; if Load never set it,
            ' Nothing is stored.
            My.Settings.LastMessage = Tag
        Catch ex As Exception
        End Try
        Try
            ' Closing removes Message.xml, keeping the Update.xml that UpdateForm opens next. The
            ' next Load then finds no file and closes at once, so each message is shown only once.
            My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Message.xml")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mid(Environ("Windir"), 1, 2) yields the system drive, e.g. "C:" from "C:\Windows", so every
    ''' path here is rooted at that drive's ProgramData folder.
    ''' </summary>
    Private Sub DevMessageForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Message.xml") Then
            Dim doc As New XmlDocument
            doc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\Message.xml")
            ' The document is walked three levels deep: top-level nodes, their children (the
            ' element kinds matched below), and the children of those. The innermost loop ends
            ' after its first pass, so each element is handled once, and an element with no child
            ' nodes creates nothing.
            For Each node As XmlNode In doc
                For Each eachChildNode As XmlNode In node
                    For Each xp As XmlNode In eachChildNode
                        Select Case eachChildNode.Name
                            Case "Form"
                                Try
                                    ' Values arrive as strings and rely on implicit conversion;
                                    ' text such as "400" works, while non-numeric text throws and
                                    ' stops the rest of this block without undoing the assignments
                                    ' already made.
                                    Width = eachChildNode("Width").InnerText
                                    Height = eachChildNode("Height").InnerText
                                    ' Color.FromArgb takes the packed 32-bit value, e.g. -1 (all
                                    ' bits set) gives opaque white.
                                    BackColor = Color.FromArgb(eachChildNode("BackColor").InnerText)
                                    ' The Title goes to Tag, not Text; the caption shown comes
                                    ' only from the language file's FormTitle entry.
                                    Tag = eachChildNode("Title").InnerText
                                Catch ex As Exception
                                End Try
                            Case "Label"
                                ReDim dynamicLabels(0)
                                dynamicLabels(0) = New Label
                                ' A missing child element makes the lookup return Nothing and
                                ' throw; the catch then skips AddRange, so a control with an
                                ' incomplete description is never shown.
                                Try
                                    With dynamicLabels(0)
                                        .AutoSize = False
                                        .Name = eachChildNode("Name").InnerText
                                        .Text = eachChildNode("Text").InnerText
                                        .Height = eachChildNode("Height").InnerText
                                        .Width = eachChildNode("Width").InnerText
                                        .Left = eachChildNode("Left").InnerText
                                        .Top = eachChildNode("Top").InnerText
                                        .Tag = eachChildNode("Tag").InnerText
                                        ' Only the size comes from the XML, in points; the family
                                        ' is the form's own font.
                                        .Font = New Font(Font.FontFamily, eachChildNode("Font").InnerText)
                                        ' The enum is set from its numeric value, e.g. 32 for
                                        ' ContentAlignment.MiddleCenter; a member name such as
                                        ' MiddleCenter fails conversion and drops the label.
                                        .TextAlign = eachChildNode("TextAlign").InnerText
                                        .BackColor = Color.FromArgb(eachChildNode("BackColor").InnerText)
                                        .ForeColor = Color.FromArgb(eachChildNode("ForeColor").InnerText)
                                    End With
                                    Controls.AddRange({dynamicLabels(0)})
                                Catch ex As Exception

                                End Try
                            Case "CheckBox"
                                ReDim dynamicCheckBoxes(0)
                                dynamicCheckBoxes(0) = New CheckBox
                                Try
                                    With dynamicCheckBoxes(0)
                                        .AutoSize = False
                                        .Name = eachChildNode("Name").InnerText
                                        .Text = eachChildNode("Text").InnerText
                                        .Height = eachChildNode("Height").InnerText
                                        .Width = eachChildNode("Width").InnerText
                                        .Left = eachChildNode("Left").InnerText
                                        .Top = eachChildNode("Top").InnerText
                                        .Tag = eachChildNode("Tag").InnerText
                                        .Font = New Font(Font.FontFamily, eachChildNode("Font").InnerText)
                                        .TextAlign = eachChildNode("TextAlign").InnerText
                                        ' CheckAlign takes the same numeric ContentAlignment
                                        ' values as TextAlign on the label.
                                        .CheckAlign = eachChildNode("CheckAlign").InnerText

                                    End With
                                    Controls.AddRange({dynamicCheckBoxes(0)})
                                Catch ex As Exception
                                End Try
                            Case "TextBox"
                                ReDim dynamicTextBoxes(0)
                                dynamicTextBoxes(0) = New TextBox
                                Try
                                    With dynamicTextBoxes(0)
                                        ' Multiline is switched on before Height is read, since a
                                        ' single-line TextBox keeps a font-based height and would
                                        ' ignore the stored one.
                                        .Multiline = True
                                        .WordWrap = False
                                        .Name = eachChildNode("Name").InnerText
                                        .Text = eachChildNode("Text").InnerText
                                        .Height = eachChildNode("Height").InnerText
                                        .Width = eachChildNode("Width").InnerText
                                        .Left = eachChildNode("Left").InnerText
                                        .Top = eachChildNode("Top").InnerText
                                        .Tag = eachChildNode("Tag").InnerText
                                        .Multiline = eachChildNode("Multiline").InnerText
                                        .ReadOnly = eachChildNode("ReadOnly").InnerText
                                        ' HorizontalAlignment values are numeric here: 0 left, 1
                                        ' right, 2 center.
                                        .TextAlign = eachChildNode("TextAlign").InnerText
                                        ' ScrollBars values: 0 none, 1 horizontal, 2 vertical, 3
                                        ' both.
                                        .ScrollBars = eachChildNode("ScrollBars").InnerText
                                        .BackColor = Color.FromArgb(eachChildNode("BackColor").InnerText)
                                        .ForeColor = Color.FromArgb(eachChildNode("ForeColor").InnerText)
                                        .Font = New Font(Font.FontFamily, eachChildNode("Font").InnerText)
                                    End With
                                    Controls.AddRange({dynamicTextBoxes(0)})
                                Catch ex As Exception
                                End Try
                            Case "Button"
                                ReDim dynamicButtons(0)
                                dynamicButtons(0) = New Button
                                Try
                                    With dynamicButtons(0)
                                        .Name = eachChildNode("Name").InnerText
                                        .Text = eachChildNode("Text").InnerText
                                        .Height = eachChildNode("Height").InnerText
                                        .Width = eachChildNode("Width").InnerText
                                        .Left = eachChildNode("Left").InnerText
                                        .Top = eachChildNode("Top").InnerText
                                        .Tag = eachChildNode("Tag").InnerText
                                        .BackColor = Color.FromArgb(eachChildNode("BackColor").InnerText)
                                        .ForeColor = Color.FromArgb(eachChildNode("ForeColor").InnerText)
                                        .Font = New Font(Font.FontFamily, eachChildNode("Font").InnerText)
                                    End With
                                    ' Every XML button gets the same handler; what a click does is
                                    ' decided by the button's Name and Tag.
                                    AddHandler dynamicButtons(0).Click, AddressOf OnClickHandler
                                    Controls.AddRange({dynamicButtons(0)})
                                Catch ex As Exception

                                End Try
                            Case "PictureBox"
                                ReDim dynamicPictureBoxes(0)
                                dynamicPictureBoxes(0) = New PictureBox
                                Try
                                    With dynamicPictureBoxes(0)
                                        .SizeMode = PictureBoxSizeMode.StretchImage
                                        .Name = eachChildNode("Name").InnerText
                                        .Text = eachChildNode("Text").InnerText
                                        .Height = eachChildNode("Height").InnerText
                                        .Width = eachChildNode("Width").InnerText
                                        .Left = eachChildNode("Left").InnerText
                                        .Top = eachChildNode("Top").InnerText
                                        .Tag = eachChildNode("Tag").InnerText
                                        ' The image file is named after the control, e.g. a
                                        ' PictureBox named banner loads banner.jpg from the
                                        ' message folder; a missing or unreadable file leaves the
                                        ' box empty but still adds it.
                                        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & .Name & ".jpg") Then
                                            Try
                                                Using myimage As System.IO.FileStream = System.IO.File.OpenRead(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Message\" & .Name & ".jpg")
                                                    Using img As Image = Image.FromStream(myimage)
                                                        ' Copying into a new Bitmap lets both Using blocks
                                                        ' close the stream. An Image from FromStream needs
                                                        ' its stream kept open, so assigning img directly
                                                        ' would fail once the file closes; the copy also
                                                        ' leaves the jpg unlocked.
                                                        .Image = New Bitmap(img)
                                                    End Using
                                                End Using
                                            Catch ex As Exception
                                            End Try

                                        End If
                                    End With
                                    Controls.AddRange({dynamicPictureBoxes(0)})
                                Catch ex As Exception
                                End Try
                        End Select
                        Exit For
                    Next
                Next
            Next
            ' Pinning both limits to the size set from the Form element stops the user from
            ' resizing the dialog.
            MaximumSize = Size
            MinimumSize = Size
            ' Centering needs an owner; shown without one, the form keeps its default start
            ' position.
            If Not IsNothing(Owner) Then
                CenterToParent()
            End If

            Dim xmldoc As New XmlDocument()
            ' Comparing a String to Nothing with = treats an empty string the same, so no language
            ' file is tried until a language name is set.
            If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
                ' If the language file fails to load, xmldoc stays empty, DocumentElement is
                ' Nothing, and every lookup below throws into its own catch, leaving all texts
                ' unchanged.
                Try
                    xmldoc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
                Catch ex As Exception

                End Try
                ' Each entry is found as DocumentElement, then the form's Name, then the control's
                ' Name. A control without an entry keeps its text, so controls built from
                ' Message.xml are translated only when their names appear there.
                For Each ctl As Control In Controls
                    If ctl.GetType Is GetType(TableLayoutPanel) Then
                        For Each ctlx As Control In ctl.Controls
                            Try
                                ctlx.Text = xmldoc.DocumentElement(Name)(ctlx.Name).InnerText
                            Catch ex As Exception
                            End Try
                        Next
                    ElseIf ctl.GetType Is GetType(MenuStrip) Then
                        ' Menu items are read from MainMenuStrip rather than ctl, down three
                        ' levels below the top items. Combo boxes are skipped at the first two
                        ' levels and text boxes at the third, since the casts to ToolStripMenuItem
                        ' would fail for them.
                        For Each ms As ToolStripMenuItem In MainMenuStrip.Items
                            Try
                                ms.Text = xmldoc.DocumentElement(Name)(ms.Name).InnerText
                            Catch ex As Exception
                            End Try
                            For t = 0 To ms.DropDownItems.Count - 1
                                If Not ms.DropDownItems(t).GetType Is GetType(ToolStripComboBox) Then
                                    Dim ms1 = CType(ms.DropDownItems(t), ToolStripMenuItem)
                                    Try
                                        ms1.Text = xmldoc.DocumentElement(Name)(ms1.Name).InnerText
                                    Catch ex As Exception
                                    End Try
                                    For t1 = 0 To ms1.DropDownItems.Count - 1
                                        If Not ms1.DropDownItems(t1).GetType Is GetType(ToolStripComboBox) Then
                                            Dim ms2 = CType(ms1.DropDownItems(t1), ToolStripMenuItem)
                                            Try
                                                ms2.Text = xmldoc.DocumentElement(Name)(ms2.Name).InnerText
                                            Catch ex As Exception
                                            End Try
                                            For t2 = 0 To ms2.DropDownItems.Count - 1
                                                If Not ms2.DropDownItems(t2).GetType Is GetType(ToolStripTextBox) Then
                                                    Dim ms3 = CType(ms2.DropDownItems(t2), ToolStripMenuItem)
                                                    Try
                                                        ms3.Text = xmldoc.DocumentElement(Name)(ms3.Name).InnerText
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
                            ctl.Text = xmldoc.DocumentElement(Name)(ctl.Name).InnerText
                        Catch ex As Exception
                        End Try
                    End If
                Next
                Try
                    ' FormTitle is a fixed key under the form's entry, kept apart from the control
                    ' names.
                    Text = xmldoc.DocumentElement(Name)("FormTitle").InnerText
                Catch ex As Exception
                End Try
            End If
        Else
            ' With no message file there is nothing to show, so the form dismisses itself during
            ' Load.
            Me.Close()
        End If
    End Sub
    Private Sub OnClickHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim clickedButton As Button
        clickedButton = DirectCast(sender, Button)
        ' Buttons named okBTN or closeBTN only close the form, whatever their Tag holds.
        If clickedButton.Name = "okBTN" Or clickedButton.Name = "closeBTN" Then
            Me.Close()
        Else
            Dim link As String = CStr(clickedButton.Tag)
            Dim target As Uri = Nothing
            Try
                ' Only absolute http or https links are opened with the default handler. Anything
                ' else, e.g. ftp text or a relative path like docs/readme, is copied to the
                ' clipboard instead.
                If Uri.TryCreate(link, UriKind.Absolute, target) AndAlso (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
                    System.Diagnostics.Process.Start(target.AbsoluteUri)
                Else
                    Clipboard.SetText(link)
                End If
            Catch ex As Exception
                ' A failed launch falls back to copying the link, so the user can still reach it
                ' by pasting.
                Clipboard.SetText(link)
            End Try
        End If
    End Sub
End Class
