''' <summary>
''' Lets the user pick what to act on: application, data, or both. It also offers a check box to
''' apply that choice to every remaining item, and translates its own captions from a language file.
''' Each button stores an odd code (1, 3 or 5) in doForAllCheck.Tag and closes the form. FormClosing
''' then adds 1 when the box is checked, so Tag ends as one of 1 to 6. For example, data with the
''' box checked gives 4. The Load handler sets control captions from XML elements found by form name
''' and then control name.
''' </summary>
Public Class SelectBackupRestoreForm
    Private Sub appTBN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles appTBN.Click
        doForAllCheck.Tag = 1
        Me.Close()
    End Sub

    Private Sub dataBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dataBTN.Click
        doForAllCheck.Tag = 3
        Me.Close()
    End Sub

    Private Sub appDataBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles appDataBTN.Click
        doForAllCheck.Tag = 5
        Me.Close()
    End Sub

    Private Sub SelectBackupRestoreForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If doForAllCheck.Checked Then
            ' Tag is an Object holding the Integer set by a button, so this is late-bound
            ' addition. For example, 5 becomes 6.
            doForAllCheck.Tag += 1
        Else
            doForAllCheck.Tag += 0
        End If
    End Sub

    Private Sub doForAllCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles doForAllCheck.CheckedChanged

    End Sub

    Private Sub SelectBackupRestoreForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Centering needs an owner, so it only happens when the form was shown with one.
        If Not IsNothing(Me.Owner) Then

            Me.CenterToParent()

        End If

        Dim languageFile As New Xml.XmlDocument
        ' Clearing the resolver stops the XML loader from fetching external DTDs or entities.
        languageFile.XmlResolver = Nothing

        ' Mid of Windir keeps its first two characters, for example "C:" from "C:\Windows", so the
        ' path is built on the system drive.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Strings.Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then

            Try
                ' If loading fails, the document stays empty, every lookup below throws and is
                ' swallowed, and the designer captions remain.
                languageFile.Load(Strings.Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try

            For Each control As Control In Me.Controls

                If control.GetType Is GetType(TableLayoutPanel) Then

                    For Each thing As Control In control.Controls

                        Try
                            ' Looks up the element named after the form, then its child named
                            ' after the control. A missing element gives Nothing, and the
                            ' resulting exception leaves the caption unchanged.
                            thing.Text = languageFile.DocumentElement(Me.Name).Item(thing.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next

                ElseIf control.GetType Is GetType(MenuStrip) Then

                    ' Walks the form's MainMenuStrip through four menu levels. Text box items are
                    ' skipped and all other items are cast to ToolStripMenuItem.
                    For c As Integer = 0 To Me.MainMenuStrip.Items.Count - 1

                        If Not Me.MainMenuStrip.Items(c).GetType Is GetType(ToolStripTextBox) Then

                            Dim TS As ToolStripMenuItem = Me.MainMenuStrip.Items(c)

                            Try
                                TS.Text = languageFile.DocumentElement(Me.Name).Item(TS.Name).InnerText
                            Catch ex As Exception
                            End Try

                            For i As Integer = 0 To TS.DropDownItems.Count - 1

                                If Not TS.DropDownItems(i).GetType Is GetType(ToolStripTextBox) Then

                                    Dim mTS As ToolStripMenuItem = TS.DropDownItems(i)

                                    Try
                                        mTS.Text = languageFile.DocumentElement(Me.Name).Item(mTS.Name).InnerText
                                    Catch ex As Exception
                                    End Try

                                    For Each m2TS As ToolStripMenuItem In mTS.DropDownItems

                                        Try
                                            m2TS.Text = languageFile.DocumentElement(Me.Name).Item(m2TS.Name).InnerText
                                        Catch ex As Exception
                                        End Try

                                        For Each m3TS As ToolStripMenuItem In m2TS.DropDownItems

                                            Try
                                                m3TS.Text = languageFile.DocumentElement(Me.Name).Item(m3TS.Name).InnerText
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
                        ' Controls outside panels and menus are translated directly by their own
                        ' name.
                        control.Text = languageFile.DocumentElement(Me.Name).Item(control.Name).InnerText
                    Catch ex As Exception
                    End Try

                End If

            Next

        End If

    End Sub
End Class
