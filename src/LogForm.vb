''' <summary>
''' Form showing a log in a text box, with a menu command that saves that log to a text file. On
''' load it fixes the current size as the minimum, centres itself on an owner if it has one, and
''' relabels its controls from a language XML file chosen by My.Settings.Language. Inside that file,
''' texts are looked up under the root element, then an element named after the form, then an
''' element named after each control or menu item. Saving writes the text box contents to a file
''' picked in a save dialog.
''' </summary>
Public Class LogForm

    Private Sub LogForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MinimumSize = Me.Size
        If Not IsNothing(Me.Owner) Then
            Me.CenterToParent()
        End If
        Dim xmlLng As New Xml.XmlDocument
        ' The file path starts with the first two characters of the Windows directory, its drive,
        ' so "C:\Windows" gives "C:\ProgramData\...". An empty language setting also equals
        ' Nothing here, so no file is loaded.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' If loading fails, the document stays empty, every later lookup throws and is
                ' caught, and all controls keep their designer text.
                xmlLng.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            For Each c As Control In Me.Controls
                If c.GetType Is GetType(TableLayoutPanel) Then
                    For Each p As Control In c.Controls
                        Try
                            ' A missing element makes the lookup throw, which is swallowed, so
                            ' untranslated controls simply keep their current text.
                            p.Text = xmlLng.DocumentElement(Me.Name)(p.Name).InnerText
                        Catch ex As Exception

                        End Try
                    Next
                ElseIf c.GetType Is GetType(MenuStrip) Then
                    ' Walks the form's MainMenuStrip to translate menu items up to four levels
                    ' deep; text boxes are skipped because they cannot be treated as menu items.
                    For i As Integer = 0 To Me.MainMenuStrip.Items.Count - 1
                        If Not Me.MainMenuStrip.Items(i).GetType Is GetType(ToolStripTextBox) Then
                            Dim tItem As ToolStripMenuItem = Me.MainMenuStrip.Items(i)
                            Try
                                tItem.Text = xmlLng.DocumentElement(Me.Name)(tItem.Name).InnerText
                            Catch ex As Exception

                            End Try
                            For t As Integer = 0 To tItem.DropDownItems.Count - 1
                                If Not tItem.DropDownItems(t).GetType Is GetType(ToolStripTextBox) Then
                                    Dim tItem2 As ToolStripMenuItem = tItem.DropDownItems(t)
                                    Try
                                        tItem2.Text = xmlLng.DocumentElement(Me.Name)(tItem2.Name).InnerText
                                    Catch ex As Exception

                                    End Try
                                    For Each tItem3 As ToolStripMenuItem In tItem2.DropDownItems
                                        Try
                                            tItem3.Text = xmlLng.DocumentElement(Me.Name)(tItem3.Name).InnerText
                                        Catch ex As Exception

                                        End Try
                                        For Each tItem4 As ToolStripMenuItem In tItem3.DropDownItems
                                            Try
                                                tItem4.Text = xmlLng.DocumentElement(Me.Name)(tItem4.Name).InnerText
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
                        c.Text = xmlLng.DocumentElement(Me.Name)(c.Name).InnerText
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    Dim cSaveLogToolStripMenuItem As New SaveLogDelegate(AddressOf SaveLogClick)
    Sub SaveLogClick(sender As Object, e As EventArgs) Handles SaveLogToolStripMenuItem.Click
        Dim svFD As New SaveFileDialog
        svFD.Filter = "txt files|*.txt"
        Dim sWriter As IO.StreamWriter
        ' An empty log opens no dialog and writes nothing.
        If Not logText.Text = String.Empty Then
            If svFD.ShowDialog = DialogResult.OK Then
                ' False overwrites any existing file; the text is written as UTF-8.
                sWriter = New IO.StreamWriter(svFD.FileName, False, System.Text.Encoding.UTF8)
                sWriter.Write(logText.Text)
                sWriter.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches the Click handler signature so SaveLogClick can be wrapped.
    ''' </summary>
    Public Delegate Sub SaveLogDelegate(ByVal sender As Object, ByVal e As EventArgs)

End Class
