Imports Ionic.Zip

Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExcludeToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ExcludeDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractWithFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeDiscriptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeSize As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ExcludeSizeDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveStringsFromVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The handler sets _cancelRequested first, then stores the window size, returns to MainForm
    ''' unless told not to, and saves settings last.
    ''' </summary>
    Private Sub RenameForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _cancelRequested = True

        If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
            My.Settings.FormSize = "Max"
        Else
            ' Stored as width "x" height, so an 800 by 600 window gives "800x600". A maximized
            ' window stores "Max" instead of a size.
            My.Settings.FormSize = Me.Width & "x" & Me.Height
        End If



        ' A Tag of exactly one space skips returning to MainForm. Any other Tag shows MainForm
        ' again with this form's RightToLeft setting.
        If Not Me.Tag = " " Then
            ' MainForm is the default instance of the form class named MainForm, and using it
            ' creates that instance if none exists.
            MainForm.RightToLeft = Me.RightToLeft
            MainForm.Owner = Me
            MainForm.Show()
            ' Owner is cleared right after Show so MainForm is not closed along with this closing
            ' form.
            MainForm.Owner = Nothing
        End If
        ' Saved last so the FormSize written above is persisted.
        My.Settings.Save()
    End Sub

    Private Sub RenameForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The designer size becomes the minimum, so a smaller stored size is raised to it when
        ' Width and Height are set below.
        MinimumSize = Size
        ' A malformed FormSize is swallowed here and the form keeps its designer size. For
        ' example, "" splits to one empty part and CInt fails. "1024x768" gives Width 1024 and
        ' Height 768.
        Try
            If My.Settings.FormSize = "Max" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim GetSize() As String = My.Settings.FormSize.Split("x")
                Me.Width = CInt(GetSize(0))
                Me.Height = CInt(GetSize(1))
                ' Centering runs after resizing, so it uses the restored size, and it happens only
                ' when the form has an owner.
                If Not IsNothing(Owner) Then CenterToParent()
            End If
        Catch ex As Exception
        End Try

        Dim XD As New Xml.XmlDocument()
        ' With no resolver, Load fetches no external DTDs or entities named in the language file.
        XD.XmlResolver = Nothing
        ' Mid(..., 1, 2) keeps the Windows drive, so "C:\Windows" gives "C:". An empty Language
        ' fails this test the same way as Nothing.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") = True Then
            ' If loading fails, XD has no DocumentElement. Every lookup below then throws and is
            ' caught, so the designer texts stay.
            Try
                XD.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            ' Texts are looked up as <FormName><ControlName>text</ControlName></FormName>. A
            ' missing element gives Nothing, and InnerText then throws, which is caught. Only
            ' direct children of a TableLayoutPanel are reached, and the panel's own Text is not
            ' set. MenuStrips are skipped here because their items are handled by LoadMenuTexts.
            For Each Control As Control In Controls
                If Control.GetType Is GetType(TableLayoutPanel) Then
                    For Each Con As Control In Control.Controls
                        Try : Con.Text = XD.DocumentElement(Name).Item(Con.Name).InnerText : Catch : End Try
                    Next
                ElseIf Control.GetType IsNot GetType(MenuStrip) Then
                    Try : Control.Text = XD.DocumentElement(Name).Item(Control.Name).InnerText : Catch : End Try
                End If
            Next
            LoadMenuTexts(XD, MenuStrip1.Items)
            LoadMenuTexts(XD, ContextMenuStrip1.Items)
            ' Each name in VarNames gets a LocalLanguage row: the name in column 0 and its
            ' translation in column 1. The row is added before the lookup, so a missing
            ' translation still leaves a row with an empty column 1. These rows exist only when a
            ' language file was found.
            For I As Integer = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(I).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = XD.DocumentElement(Name).Item(VarNames.Items(I)).InnerText
                Catch : End Try
            Next
            ' Column headers are keyed by the column's Name, not by its header text.
            For I As Integer = 0 To DataGridView1.Columns.Count - 1
                Try : DataGridView1.Columns(I).HeaderText = XD.DocumentElement(Name).Item(DataGridView1.Columns(I).Name).InnerText : Catch : End Try
            Next
            Try : Text = XD.DocumentElement(Name).Item("FormTitle").InnerText : Catch : End Try
        End If

        If Not My.Settings.Patterns = Nothing Then
            ' Patterns are stored "|"-separated and empty segments are skipped, so "a||b|" adds
            ' "a" and "b".
            For Each Pattern As String In My.Settings.Patterns.Split("|")
                If Not Pattern = Nothing Then ComboBox1.Items.Add(Pattern)
            Next
        End If
        ' An index past the end throws and is caught, leaving no selection.
        Try : ComboBox1.SelectedIndex = My.Settings.LastPattern : Catch : End Try
        If Not My.Settings.FavoriteFolders = Nothing Then
            For Each Flavor As String In My.Settings.FavoriteFolders.Split("|")
                If Not Flavor = Nothing Then ComboBox2.Items.Add(Flavor)
            Next
        End If

        AddFromSubFoldersToolStripMenuItem.Checked = My.Settings.RenameSub
        RemovevFromVersionToolStripMenuItem.Checked = My.Settings.vversion
        RemoveStringsFromVersionToolStripMenuItem.Checked = My.Settings.RemoveStringVersion
        ReplaceSpacesWithToolStripMenuItem.Checked = My.Settings.ReplaceSpace
        ReplaceSpaceTextBox.Text = My.Settings.ReplaceSpaceWith
        AutoScrollToolStripMenuItem.Checked = My.Settings.AutoScroll
        AutoExtractZipFilesToolStripMenuItem.Checked = My.Settings.AutoExtract
        OverwriteToolStripMenuItem.Checked = My.Settings.OverwriteExtract
        RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.Checked = My.Settings.RemoveAfterExtract
        ExtractWithFoldersToolStripMenuItem.Checked = My.Settings.ExtractWithFolder
        ExcludeToolStripTextBox1.Text = My.Settings.ZipExcludes
        ExcludeSize.Text = My.Settings.ExcludeSize
        ExcludeDirectoryToolStripMenuItem.Checked = My.Settings.ZipExcludeDirectory
        AskForOverwriteToolStripMenuItem.Checked = My.Settings.Overwrite
        EnableToolStripMenuItem.Checked = My.Settings.Monitoring
        ' Monitoring can be toggled only when the saved directory still exists. Otherwise the menu
        ' keeps its designer text and enabled state.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.MonitoringDirectory) Then
            ChooseDirectoryToolStripMenuItem.Text = My.Settings.MonitoringDirectory
            EnableToolStripMenuItem.Enabled = True
        End If
        CustomTextBox.Text = My.Settings.CustomText
        ' FileExist 1 checks the custom-text option and 2 checks replace. Any other value leaves
        ' both unchecked.
        AddCustomTextToolStripMenuItem.Checked = My.Settings.FileExist = 1
        ReplaceToolStripMenuItem.Checked = My.Settings.FileExist = 2
        If My.Computer.FileSystem.FileExists(My.Settings.ManualList) Then LoadToolStripMenuItem.Text = My.Settings.ManualList
        ' A missing Run key makes OpenSubKey return Nothing, and the catch then leaves the menu
        ' item's designer state.
        Try : AutoStartToolStripMenuItem.Checked = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").GetValue(Application.ProductName) IsNot Nothing : Catch : End Try

        Label1.Text = Nothing
        ' The message starts at x equal to the form width, on the right edge. Timer1 runs only
        ' when a message is set, and the literal text "Nothing" counts as no message.
        DayMessage.Left = Width
        If My.Settings.DayMessage = Nothing Or My.Settings.DayMessage = "Nothing" Then
            DayMessage.Text = Nothing
        Else
            DayMessage.Text = My.Settings.DayMessage
            Timer1.Enabled = True
        End If

        ' Only the Tags "Rename" and "DragRename" start Timer2.
        If Tag = "Rename" Or Tag = "DragRename" Then Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Each ToolStripMenuItem is translated and then its drop-down is walked recursively.
    ''' Separators and toolstrip text boxes are not ToolStripMenuItems, so they keep their text.
    ''' </summary>
    Private Sub LoadMenuTexts(ByVal XD As Xml.XmlDocument, ByVal Items As ToolStripItemCollection)
        For Each Item As ToolStripItem In Items
            If TypeOf Item Is ToolStripMenuItem Then
                Try : Item.Text = XD.DocumentElement(Name).Item(Item.Name).InnerText : Catch : End Try
                LoadMenuTexts(XD, CType(Item, ToolStripMenuItem).DropDownItems)
            End If
        Next
    End Sub

    Private Sub BackBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackBTN.Click
        ' Closing runs RenameForm_FormClosing, so Back returns to MainForm unless Tag is a single
        ' space.
        Me.Close()
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ' ShowDialog throws on a form that is already visible, so any open help window is closed
        ' first.
        HelpForm.Close()
        HelpForm.RightToLeft = Me.RightToLeft
        HelpForm.HelpTXT.Text = GetLocalizedText("HelpTextVar", "")
        HelpForm.Tag = "Rename Help"
        HelpForm.ShowDialog(Me)
    End Sub

    Private Sub SaveLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveLogToolStripMenuItem.Click
        LogForm.RightToLeft = Me.RightToLeft
        LogForm.Text = GetLocalizedText("LogsTitle", "Log")
        LogForm.logText.Text = _logTextBox.Text
        ' The dialog opens with the caret at the start and no text selected.
        LogForm.logText.SelectionStart = 0
        LogForm.logText.SelectionLength = 0
        LogForm.logText.Select()
        LogForm.ShowDialog(Me)
    End Sub

End Class
