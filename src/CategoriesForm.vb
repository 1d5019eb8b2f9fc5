' Lets the user rename a set of numbered category text boxes and toggle four category check boxes,
' all held in My.Settings. Load first translates the form's texts from an optional language XML
' file, then fills the check boxes and the boxes from settings. FormClosing cleans each box's
' text, joins the texts with "|" and saves them back. Both events build the same list of numbered
' boxes in the same sorted order, so the Nth saved name always returns to the Nth box. Each check
' box writes its setting as soon as it changes.
Imports System.Xml

Public Class CategoriesForm
    Private Sub CategoriesForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any failure in this handler skips to the next statement, so closing the form is never
        ' blocked.
        On Error Resume Next
        Dim names As String
        Dim List As New List(Of Control)
        For Each Control As Control In Controls
            ' Only text boxes whose name after its first character is a number count, e.g. "T3"
            ' gives 3.
            If CType(Control.GetType, Type).ToString.EndsWith("TextBox") Then
                If IsNumeric(Mid(Control.Name, 2)) Then List.Add(Control)
            End If
        Next
        Dim Temp As Control
        ' Exchange sort by that number, so T2 comes before T10, unlike the text order where "10"
        ' sorts before "2".
        For i As Integer = 0 To List.Count - 2
            For k As Integer = i + 1 To List.Count - 1
                If Convert.ToInt32(Mid(List(i).Name, 2)) > Convert.ToInt32(Mid(List(k).Name, 2)) Then
                    Temp = List(i)
                    List(i) = List(k)
                    List(k) = Temp
                End If
            Next
        Next
        names = ""
        Dim index As Integer = 0
        For Each Control As Control In List
            ' Strips characters that are not allowed in Windows file names. Removing "|" also
            ' keeps the joined string splittable, and the cleaned text is written back into the
            ' box.
            Control.Text = Control.Text.Replace("\", "")
            Control.Text = Control.Text.Replace("/", "")
            Control.Text = Control.Text.Replace("'", "")
            Control.Text = Control.Text.Replace(":", "")
            Control.Text = Control.Text.Replace("*", "")
            Control.Text = Control.Text.Replace("?", "")
            Control.Text = Control.Text.Replace("|", "")
            Control.Text = Control.Text.Replace("""", "")
            Control.Text = Control.Text.Replace("<", "")
            Control.Text = Control.Text.Replace(">", "")
            ' Every box but the last gets a trailing separator, so "A", "B", "C" become "A|B|C".
            If index < List.Count - 1 Then
                names &= Control.Text & "|"
                index += 1
            Else : names &= Control.Text
            End If
        Next
        My.Settings.CategoriesName = names
        My.Settings.Save()
    End Sub
    Private Sub CategoriesForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setting both limits to the current size stops the user from resizing the form.
        MaximumSize = Size
        MinimumSize = Size
        If Not IsNothing(Owner) Then CenterToParent()
        Dim languageDoc As New XmlDocument
        languageDoc.XmlResolver = Nothing
        ' The first two characters of the Windows folder path give the drive, e.g. "C:\Windows"
        ' gives "C:". Translation runs only when a language is set and its file exists.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                languageDoc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            For Each Item As Control In Controls
                If Item.GetType Is GetType(TableLayoutPanel) Then
                    For Each c As Control In Item.Controls
                        ' Each text is looked up under the element named after the form, then its
                        ' child named after the control.
                        c.Text = languageDoc.DocumentElement(Name).Item(c.Name).InnerText
                    Next
                ElseIf Item.GetType Is GetType(MenuStrip) Then
                    ' Walks the menu up to four levels deep. Each lookup has its own Try, so an
                    ' item with no entry keeps its text.
                    For Each i As ToolStripMenuItem In MainMenuStrip.Items
                        Try
                            i.Text = languageDoc.DocumentElement(Name).Item(i.Name).InnerText
                        Catch ex As Exception
                        End Try
                        For Each i0 As ToolStripMenuItem In i.DropDownItems
                            Try
                                i0.Text = languageDoc.DocumentElement(Name).Item(i0.Name).InnerText
                            Catch ex As Exception
                            End Try
                            For Each i1 As ToolStripMenuItem In i0.DropDownItems
                                Try
                                    i1.Text = languageDoc.DocumentElement(Name).Item(i1.Name).InnerText
                                Catch ex As Exception
                                End Try
                                For Each i2 As ToolStripMenuItem In i1.DropDownItems
                                    Try
                                        i2.Text = languageDoc.DocumentElement(Name).Item(i2.Name).InnerText
                                    Catch ex As Exception
                                    End Try
                                Next
                            Next
                        Next
                    Next
                Else
                    Try
                        Item.Text = languageDoc.DocumentElement(Name).Item(Item.Name).InnerText
                    Catch ex As Exception
                    End Try
                End If
            Next
            Try
                Text = languageDoc.DocumentElement(Name)("FormTitle").InnerText
            Catch ex As Exception
            End Try
        End If
        ' Assigning Checked here raises the CheckedChanged handlers, which write the same values
        ' straight back to the settings.
        With My.Settings
            AppMainCheck.Checked = .MainAppCat
            AppSubCheck.Checked = .SubAppCat
            GameMainCheck.Checked = .MainGameCat
            GameSubCheck.Checked = .SubGameCat
        End With
        Dim List As New List(Of Control)
        For Each Control As Control In Controls
            If CType(Control.GetType, Type).ToString.EndsWith("TextBox") Then
                If IsNumeric(Mid(Control.Name, 2)) Then List.Add(Control)
            End If
        Next
        Dim Temp As Control
        For i As Integer = 0 To List.Count - 2
            For k As Integer = i + 1 To List.Count - 1
                If Convert.ToInt32(Mid(List(i).Name, 2)) > Convert.ToInt32(Mid(List(k).Name, 2)) Then
                    Temp = List(i)
                    List(i) = List(k)
                    List(k) = Temp
                End If
            Next
        Next
        ' The saved string needs at least as many "|"-separated parts as there are numbered boxes.
        ' Parts are matched to boxes by sorted position.
        Dim names As String() = My.Settings.CategoriesName.Split("|"c)
        For i As Integer = 0 To List.Count - 1
            List(i).Text = names(i)
        Next
    End Sub
#Region "Game"
    Private Sub GameMainCheck_CheckedChanged(sender As Object, e As EventArgs) Handles GameMainCheck.CheckedChanged
        ' Changes only the in-memory setting. This form saves settings only when it closes.
        My.Settings.MainGameCat = GameMainCheck.Checked
    End Sub
    Private Sub GameSubCheck_CheckedChanged(sender As Object, e As EventArgs) Handles GameSubCheck.CheckedChanged
        My.Settings.SubGameCat = GameSubCheck.Checked
    End Sub
#End Region
#Region "Application"
    Private Sub AppMainCheck_CheckedChanged(sender As Object, e As EventArgs) Handles AppMainCheck.CheckedChanged
        My.Settings.MainAppCat = AppMainCheck.Checked
    End Sub
    Private Sub AppSubCheck_CheckedChanged(sender As Object, e As EventArgs) Handles AppSubCheck.CheckedChanged
        My.Settings.SubAppCat = AppSubCheck.Checked
    End Sub
#End Region
End Class
