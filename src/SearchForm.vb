' Lets the user scan a folder tree for .apk files, keep a list of wanted app names, match the two,
' and then copy, move, back up, install or otherwise hand the matched files on. A folder scan
' fills two parallel lists: lst1 holds the shown names and the hidden pathList holds the full path
' at the same index. lst2 holds the wanted names, and lst3 receives matched or hand-picked full
' paths. ScanBTN_Click links them by reducing each file name with getName and comparing names with
' case ignored, and UpdateButtons then enables actions by list counts. Long actions share one
' cancelWork flag and show that they are running by setting their button text to the localized
' Cancel label, so a second click on the same button raises the flag. A leading asterisk in the
' title marks lst2 as unsaved, and Me.Tag set to a single space tells FormClosing that another
' form took over.
Imports System.IO

Public Class SearchForm
    ''' <summary>
    ''' Used by this code only as item stores: searchList holds the wanted names during a scan, and
    ''' pathList holds each found file's full path at the same index as its short name in lst1,
    ''' which the context menu and the search box rely on.
    ''' </summary>
    Dim searchList As New ListBox, pathList As New ListBox

    ''' <summary>
    ''' Set by a second click on a running action's button or by FormClosing, and polled between
    ''' items by the scan loop, the hand-over loops and both background workers; each action clears
    ''' it when it starts.
    ''' </summary>
    Private cancelWork As Boolean

    Private Sub lst1_KeyDownDelete(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete And lst1.SelectedIndex >= 0 Then
            Call dltItem(lst1)
        End If
    End Sub

    ''' <summary>
    ''' Saves the window size, then decides what follows the close: with unsaved lst2 changes the
    ''' user may save, discard or cancel, and unless another form took over (Me.Tag is a single
    ''' space) MainForm is shown again.
    ''' </summary>
    Private Sub SearchForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stored as "Max" or "WIDTHxHEIGHT", e.g. "900x600", which SearchForm_Load splits on "x"
        ' to restore.
        If Me.WindowState = FormWindowState.Maximized Then
            My.Settings.FormSize = "Max"
        Else
            My.Settings.FormSize = Me.Width & "x" & Me.Height
        End If
        My.Settings.Save()
        ' A leading "*" marks lst2 as changed since it was last loaded or saved, so the user is
        ' asked before the list is lost.
        If Me.Text.StartsWith("*") Then
            ' Closed first so ShowDialog is not called on a visible form; the answer is then read
            ' from lst3.Tag as "Yes", "Cancel" or anything else for no.
            MessageForm.Close()
            With MessageForm
                .RightToLeft = Me.RightToLeft
                .Tag = "3,Search"
                .Text = Me.Text
                .MessageBody.Text = GetLangText("ChangesNotSavedVar", "Your changes have not been saved yet.") & vbNewLine & GetLangText("SaveChangesVar", "Do you want to save the current list?")
                .ShowDialog(Me)
                If Me.lst3.Tag = "Yes" Then
                    ' Raising the flag stops any loop that polls it, such as a scan still running
                    ' under DoEvents.
                    Me.cancelWork = True
                    Call SaveListBTN_Click(Nothing, Nothing)
                    ' Me.Tag is a single space when this form closes because it handed over to
                    ' another form; only otherwise does MainForm come back.
                    If Not Me.Tag = " " Then
                    With MainForm
                        .RightToLeft = Me.RightToLeft
                        .Owner = Me
                        .Show()
                        .Owner = Nothing
                    End With
                    My.Settings.Save()
                    End If
                Else
                    If Me.lst3.Tag = "Cancel" Then
                        ' Keeps the form open with lst2 and its title marker unchanged.
                        e.Cancel = True
                    Else
                        Me.cancelWork = True
                        If Not Me.Tag = " " Then
                            With MainForm
                                .RightToLeft = Me.RightToLeft
                                .Owner = Me
                                .Show()
                                .Owner = Nothing
                            End With
                            My.Settings.Save()
                        End If
                    End If
                End If
            End With
        Else
            If Not Me.Tag = " " Then
                With MainForm
                    .RightToLeft = Me.RightToLeft
                    .Owner = Me
                    .Show()
                    .Owner = Nothing
                End With
                My.Settings.Save()
            End If
        End If
        ' Cleared so a later close does not reuse this answer.
        Me.lst3.Tag = Nothing
    End Sub
    ''' <summary>
    ''' Restores the saved size, applies the chosen language, reopens the last folder, and loads the
    ''' banner, the favorites and the search placeholder. If a list file path was passed in Me.Tag,
    ''' it also loads that list and scans at once.
    ''' </summary>
    Private Sub SearchForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer size becomes the lower limit, so a smaller saved size is raised to it.
        Me.MinimumSize = Me.Size
        ' Sorting makes ScanBTN_Click walk the wanted names alphabetically.
        searchList.Sorted = True
        Try
            If My.Settings.FormSize = "Max" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' E.g. "900x600" gives 900 and 600; an empty or malformed setting throws, the
                ' Catch ignores it, and the designer size stays.
                Dim s() As String = My.Settings.FormSize.Split("x")
                Me.Width = s(0)
                Me.Height = s(1)
                If Not IsNothing(Me.Owner) Then
                    Me.CenterToParent()
                End If
            End If
        Catch ex As Exception
        End Try
        Dim doc As New Xml.XmlDocument
        doc.XmlResolver = Nothing
        ' The language file path is the Windows drive (the first two characters of the Windir
        ' variable, e.g. "C:") plus a fixed folder under ProgramData, with the file named after
        ' the Language setting.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' A load failure leaves doc empty, so every lookup below throws and is skipped,
                ' keeping the designer texts.
                doc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception
            End Try
            ' Each text is looked up as the child element named after the control, inside the
            ' element named after this form; a missing entry throws and the control keeps its
            ' current text.
            For Each l As Control In Me.Controls
                If l.GetType Is GetType(TableLayoutPanel) Then
                    For Each lb As Control In l.Controls
                        Try
                            lb.Text = doc.DocumentElement(Me.Name)(lb.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                Else
                    If l.GetType Is GetType(MenuStrip) Then
                        ' Menu items are walked four levels deep; text boxes in the strip or in
                        ' its first drop-down level are skipped because they cannot be cast to
                        ' ToolStripMenuItem.
                        For i = 0 To MainMenuStrip.Items.Count - 1
                            If Not MainMenuStrip.Items(i).GetType Is GetType(ToolStripTextBox) Then
                                Dim tb As ToolStripMenuItem = MainMenuStrip.Items(i)
                                Try
                                    tb.Text = doc.DocumentElement(Me.Name)(tb.Name).InnerText
                                Catch ex As Exception
                                End Try
                                For ii = 0 To tb.DropDownItems.Count - 1
                                    If Not tb.DropDownItems(ii).GetType Is GetType(ToolStripTextBox) Then
                                        Dim ttb As ToolStripMenuItem = tb.DropDownItems(ii)
                                        Try
                                            ttb.Text = doc.DocumentElement(Me.Name)(ttb.Name).InnerText
                                        Catch ex As Exception
                                        End Try
                                        For Each tttb As ToolStripMenuItem In ttb.DropDownItems
                                            Try
                                                tttb.Text = doc.DocumentElement(Me.Name)(tttb.Name).InnerText
                                            Catch ex As Exception
                                            End Try
                                            For Each ttttb As ToolStripMenuItem In tttb.DropDownItems
                                                Try
                                                    ttttb.Text = doc.DocumentElement(Me.Name)(ttttb.Name).InnerText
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
                            l.Text = doc.DocumentElement(Me.Name)(l.Name).InnerText
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
            ' Context menu items are walked three levels deep.
            For Each tb As ToolStripMenuItem In ContextMenuStrip1.Items
                Try
                    tb.Text = doc.DocumentElement(Me.Name)(tb.Name).InnerText
                Catch ex As Exception
                End Try
                For Each ttb As ToolStripMenuItem In tb.DropDownItems
                    Try
                        ttb.Text = doc.DocumentElement(Me.Name)(ttb.Name).InnerText
                    Catch ex As Exception
                    End Try
                    For Each tttb As ToolStripMenuItem In ttb.DropDownItems
                        Try
                            tttb.Text = doc.DocumentElement(Me.Name)(tttb.Name).InnerText
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Next
            ' Copies each name listed in VarNames, with its translation, into the LocalLanguage
            ' grid, the table GetLangText reads for every message and button label later in this
            ' form.
            For i = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(i).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = doc.DocumentElement(Me.Name)(VarNames.Items(i)).InnerText
                Catch ex As Exception
                End Try
            Next
            Try
                Me.Text = doc.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception
            End Try
            Try
                Me.Text = doc.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception
            End Try
        End If
        ' Reopens the last folder: files directly in it come first, then those in each subfolder,
        ' with full paths in pathList and extension-less names in lst1 at matching indices.
        If My.Settings.LastPath <> Nothing And My.Computer.FileSystem.DirectoryExists(My.Settings.LastPath) Then
            pth1.Text = My.Settings.LastPath
            lst1.Items.Clear()
            pathList.Items.Clear()
            ' Any failure, such as an unreadable subfolder, ends the listing with what was found
            ' so far.
            Try
                For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(pth1.Text).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                    pathList.Items.Add(pth1.Text & "\" & foundFile.Name)
                    lst1.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
                Next
                For Each foundDirectory As String In My.Computer.FileSystem.GetDirectories(pth1.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(foundDirectory).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                        pathList.Items.Add(foundDirectory.ToString & "\" & foundFile.Name)
                        lst1.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
                    Next
                Next
            Catch ex As Exception
            End Try
            ' The Scan label reads "<files found> <label> <wanted names>", e.g. "12 < &Scan > 3".
            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
        End If
        ' The banner starts just past the right edge, and DayScroll_Tick slides it left.
        Me.DayMessage.Left = Me.Width
        ' An unset setting or the literal "Nothing" blanks the banner, and the timer is not
        ' started here.
        If My.Settings.DayMessage = Nothing Or My.Settings.DayMessage = "Nothing" Then
            Me.DayMessage.Text = Nothing
        Else
            Me.DayMessage.Text = My.Settings.DayMessage
            Me.DayScroll.Enabled = True
        End If
        If Not My.Settings.FavoriteFolders = Nothing Then
            ' Favorite folders are stored as one "|"-separated string; empty pieces, e.g. from a
            ' trailing "|", are skipped.
            For Each s In My.Settings.FavoriteFolders.Split("|")
                If Not s = Nothing Then ComboBox1.Items.Add(s)
            Next
        End If
        ' Gray placeholder text; the focus handlers swap it with the user's input.
        ToolStripTextBox1.ForeColor = Color.Gray
        ToolStripTextBox1.Text = GetLangText("SearchVar", "Search Here")
        ' When Me.Tag names an existing list file, its non-empty lines replace lst2.
        If My.Computer.FileSystem.FileExists(Me.Tag) Then
            lst2.Items.Clear()
            Dim sr As New IO.StreamReader(Me.Tag.ToString)
            Do Until sr.EndOfStream
                Dim l As String = sr.ReadLine()
                If l <> Nothing Then lst2.Items.Add(l)
            Loop
            sr.Close()
            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
            ' Clearing Tag keeps it from being read as the single-space hand-over marker in
            ' FormClosing.
            Me.Tag = Nothing
            ' Scans at once only when there are both folder files and wanted names.
            If lst1.Items.Count > 0 And lst2.Items.Count > 0 Then
                Call ScanBTN_Click(Nothing, Nothing)
            End If
        End If
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Moves the banner 5 pixels per tick; once its right edge reaches x=0 it jumps back to the
    ''' form's right edge, e.g. a 300-pixel label wraps on the tick after Left reaches -300.
    ''' </summary>
    Private Sub DayScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayScroll.Tick
        If (DayMessage.Left + DayMessage.Width) > 0 Then
            DayMessage.Left -= 5
        Else
            DayMessage.Left = Me.Width
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick a new root folder and rebuilds lst1 and pathList from it; the old listing
    ''' is dropped only after OK.
    ''' </summary>
    Private Sub ChoosePathBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChoosePathBTN.Click
        Dim fo As New FolderBrowserDialog
        fo.ShowNewFolderButton = False
        ' Opens the dialog at the current folder when there is one.
        If Not pth1.Text = Nothing Then fo.SelectedPath = pth1.Text
        If fo.ShowDialog = Windows.Forms.DialogResult.OK Then
            pth1.Text = fo.SelectedPath
            lst1.Items.Clear()
            pathList.Items.Clear()
            ' Files directly in the folder come first, each full path added to pathList at the
            ' same index as its short name in lst1.
            For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(pth1.Text).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                pathList.Items.Add(pth1.Text & "\" & foundFile.Name)
                lst1.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
            Next
            ' An unreadable subfolder, as under a drive root, ends the listing there; the files
            ' found so far stay listed.
            Try
                For Each foundDirectory As String In My.Computer.FileSystem.GetDirectories(pth1.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(foundDirectory).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                        pathList.Items.Add(foundDirectory.ToString & "\" & foundFile.Name)
                        lst1.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
                    Next
                Next
            Catch ex As Exception
            End Try
            ' Remembered so SearchForm_Load can reopen it.
            My.Settings.LastPath = pth1.Text
            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
        End If
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Reduces a file name to the app name used for matching: it returns the text before the first
    ''' " v" that is followed by a digit, e.g. "My App v2.1.apk" gives "My App"; with no such marker
    ''' it drops only the extension, e.g. "Tool.apk" gives "Tool".
    ''' </summary>
    Function getName(ByVal name As String)
        ' Stops five characters before the end, so name(i2 + 2) stays in range; names shorter than
        ' five characters skip the loop and only lose their extension.
        For i2 As Integer = 0 To (name.Length - 5)
            If name(i2) = " " Then
                If name(i2 + 1) = "v" And IsNumeric(name(i2 + 2)) = True Then
                    ' Mid is 1-based, so taking i2 characters ends just before the space.
                    Return Mid(name, 1, i2)
                End If
            End If
        Next
        Return Path.GetFileNameWithoutExtension(name)
    End Function
    ''' <summary>
    ''' Removes the selected item and keeps a selection near it: the same index when an item is
    ''' still there, or the new last item when the last one was removed. E.g. deleting index 2 of 3
    ''' selects index 1, and deleting the only item sets the index to -1, which clears the
    ''' selection.
    ''' </summary>
    Sub dltItem(ByVal ListBox As ListBox)
        ' Callers check SelectedIndex >= 0 first, since RemoveAt(-1) would throw.
        Dim selI As Integer = ListBox.SelectedIndex
        ListBox.Items.RemoveAt(selI)
        ListBox.Refresh()
        If selI > 0 And selI < ListBox.Items.Count Then ListBox.SelectedIndex = selI
        If selI = 0 And selI < ListBox.Items.Count Then ListBox.SelectedIndex = 0
        If selI = ListBox.Items.Count Then ListBox.SelectedIndex = selI - 1
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Adds each dropped .apk file's reduced name to lst2 unless an equal entry, ignoring case, is
    ''' already there, then marks the title as changed.
    ''' </summary>
    Private Sub lst2_FileDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim File As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        For i As Integer = 0 To File.Length - 1
            Dim FileName As String = getName(Path.GetFileName(File(i)))
            Dim FileExists As Boolean = False
            If Path.GetExtension(File(i).ToLower) = ".apk" Then
                For i3 As Integer = 0 To lst2.Items.Count - 1
                    If StrComp(lst2.Items(i3), FileName, CompareMethod.Text) = 0 Then
                        FileExists = True
                    End If
                Next
                If FileExists = False Then
                    lst2.Items.Add(FileName)
                    If Not Mid(Me.Text, Me.Text.Length, 1) = "*" Then
                        Me.Text &= "*"
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes the selected lst3 path; the button states then follow the new count.
    ''' </summary>
    Private Sub lst3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst3.KeyDown
        If e.KeyCode = Keys.Delete And lst3.SelectedIndex >= 0 Then
            Call dltItem(lst3)
        End If
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Adds the reduced name of each chosen .apk file to lst2, skipping names already present
    ''' ignoring case; e.g. choosing "Game v1.0.apk" and "game v2.0.apk" adds the single entry
    ''' "Game".
    ''' </summary>
    Private Sub AddBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBTN.Click
        Dim f As New OpenFileDialog
        f.FileName = Nothing
        f.Filter = "apk Files | *.apk"
        f.Multiselect = True
        If f.ShowDialog = DialogResult.OK Then
            For i As Integer = 0 To f.FileNames.Length - 1
                Dim FileName As String = getName(Path.GetFileName(f.FileNames(i)))
                Dim FileExists As Boolean = False

                ' Only paths ending in .apk, compared in lower case, are taken.
                If Path.GetExtension(f.FileNames(i).ToLower) = ".apk" Then
                    For i3 As Integer = 0 To lst2.Items.Count - 1
                        If StrComp(lst2.Items(i3), FileName, CompareMethod.Text) = 0 Then
                            FileExists = True
                        End If
                    Next
                    If FileExists = False Then
                        lst2.Items.Add(FileName)
                        ' The "*" prefix records unsaved changes for FormClosing and is removed by
                        ' SaveListBTN_Click.
                        If Not Me.Text.StartsWith("*") Then
                            Me.Text = "*" & Me.Text
                        End If
                    End If
                End If
            Next
            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
        End If
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Writes lst2 to a text file, one name per line, the format that SelectListBTN_Click and
    ''' SearchForm_Load read back; FormClosing also calls it with Nothing arguments.
    ''' </summary>
    Private Sub SaveListBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveListBTN.Click
        Dim f As New SaveFileDialog

        f.Filter = "Text Files | *.txt"
        f.FileName = Nothing
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim sr As New StreamWriter(f.FileName)
            For i As Integer = 0 To lst2.Items.Count - 1
                sr.WriteLine(lst2.Items(i))
            Next
            sr.Close()
            ' Saving clears the changed marker, so FormClosing no longer asks.
            If Me.Text.StartsWith("*") Then
                Me.Text = Me.Text.Replace("*", "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces lst2 with the non-empty lines of a chosen text file; no title marker is set because
    ''' the list then matches its file.
    ''' </summary>
    Private Sub SelectListBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectListBTN.Click
        Dim fo As New OpenFileDialog

        fo.Filter = "Text Files | *.txt"
        fo.FileName = Nothing
        If fo.ShowDialog = DialogResult.OK Then
            lst2.Items.Clear()
            Dim sr As New StreamReader(fo.FileName)
            Do Until sr.EndOfStream
                Dim l As String = sr.ReadLine()
                If l <> Nothing Then lst2.Items.Add(l)
            Loop
            sr.Close()

            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
        End If
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' While the button reads Cancel, a click only raises cancelWork and disables the other
    ''' buttons. Otherwise the lst3 paths are passed to InstallForm and this form closes.
    ''' </summary>
    Private Sub InstallBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallBTN.Click
        If InstallBTN.Text = GetLangText("CancelBTN", "Cancel") Then
            Me.cancelWork = True
            ChoosePathBTN.Enabled = False
            AddBTN.Enabled = False
            SelectListBTN.Enabled = False
            SaveListBTN.Enabled = False
            ScanBTN.Enabled = False
            CopyBTN.Enabled = False
            MoveBTN.Enabled = False
            BackupBTN.Enabled = False
        Else
            InstallBTN.Text = GetLangText("CancelBTN", "Cancel")
            Me.cancelWork = False
            ' Each lst3 path becomes an InstallForm row, with the full path as its tooltip and the
            ' file name without extension as the shown value.
            For Each item In lst3.Items
                If Not Me.cancelWork Then
                    With InstallForm.DataGridView1
                        .Rows.Add()
                        .Item(1, .Rows.Count - 1).ToolTipText = item.ToString
                        .Item(1, .Rows.Count - 1).Value = Path.GetFileNameWithoutExtension(item.ToString)
                    End With
                Else
                    Exit For
                End If
            Next
            InstallForm.RightToLeft = Me.RightToLeft
            ' LocationSizeClass.SaveSizeLocation is told whether this form is maximized.
            If Me.WindowState = FormWindowState.Maximized Then
                Call LocationSizeClass.SaveSizeLocation(Me, True)
            Else
                Call LocationSizeClass.SaveSizeLocation(Me, False)
            End If
            ' Owner is set only across Show: while it is set, the new form's Load can see this
            ' form as its owner, and clearing it keeps the new form open once this form closes,
            ' since WinForms closes owned forms with their owner.
            InstallForm.Owner = Me
            InstallForm.Show()
            InstallForm.Owner = Nothing
            ' A single space in Tag tells FormClosing that another form took over, so MainForm is
            ' not shown.
            Me.Tag = " "
            Me.Close()
        End If
        ' Runs after either branch, restoring the label and enabling every button.
        InstallBTN.Text = "&Install | Uninstall " & lst3.Items.Count.ToString
        ChoosePathBTN.Enabled = True
        AddBTN.Enabled = True
        SelectListBTN.Enabled = True
        SaveListBTN.Enabled = True
        ScanBTN.Enabled = True
        CopyBTN.Enabled = True
        MoveBTN.Enabled = True
        BackupBTN.Enabled = True
        InstallBTN.Enabled = True
    End Sub
    ''' <summary>
    ''' Closed first so ShowDialog is not called on a form that is already open.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        HelpForm.Close()
        With HelpForm
            .RightToLeft = Me.RightToLeft
            .HelpTXT.Text = GetLangText("HelpTextVar", "")
            .Tag = "Search Help"
            .ShowDialog(Me)
        End With
    End Sub
    ''' <summary>
    ''' Accepts only file drops: each .apk is reduced by getName and added to lst2 unless it is
    ''' already there, ignoring case, and the title is marked as changed.
    ''' </summary>
    Private Sub lst2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lst2.DragDrop
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        For Each f In e.Data.GetData(DataFormats.FileDrop)
            If Path.GetExtension(f).ToLower = ".apk" Then
                Dim FileName As String = getName(Path.GetFileName(f))
                Dim FileExists As Boolean = False
                For i As Integer = 0 To lst2.Items.Count - 1
                    If StrComp(lst2.Items(i), FileName, CompareMethod.Text) = 0 Then
                        FileExists = True
                    End If
                Next
                If FileExists = False Then
                    lst2.Items.Add(FileName)
                    If Not Me.Text.StartsWith("*") Then
                        Me.Text = "*" & Me.Text
                    End If
                End If
                ' Refreshed for each dropped .apk, so the wanted-name count in the Scan label
                ' follows lst2.
                ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
            End If
        Next
    End Sub
    Private Sub lst2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lst2.DragEnter
        ' Allows any drop effect for whatever is dragged; lst2_DragDrop filters the data.
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Deleting a wanted name changes lst2, so the title gets the unsaved marker and the Scan label
    ''' count is refreshed.
    ''' </summary>
    Private Sub lst2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst2.KeyDown
        If e.KeyCode = Keys.Delete And lst2.SelectedIndex >= 0 Then
            Call dltItem(lst2)
            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
            If Not Me.Text.StartsWith("*") Then
                Me.Text = "*" & Me.Text
            End If
            UpdateButtons()
        End If
    End Sub
    ''' <summary>
    ''' Applies the folder picked from the favorites list that HistoryBTN_Click dropped open,
    ''' rescanning it as ChoosePathBTN_Click does, then hides the list.
    ''' </summary>
    Private Sub ComboBox1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed
        ' With no pick, Items(-1) raises an error that this skips, leaving folderPath empty, so
        ' DirectoryExists is false and only the hide and the button update run.
        On Error Resume Next
        Dim folderPath As String = ComboBox1.Items(ComboBox1.SelectedIndex).ToString
        If My.Computer.FileSystem.DirectoryExists(folderPath) Then
            ' The gray help entry, shown when there are no favorites, is never treated as a
            ' folder.
            If ComboBox1.SelectedIndex >= 0 And Not folderPath = Nothing And Not folderPath = GetLangText("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings") Then
                pth1.Text = folderPath
                lst1.Items.Clear()
                pathList.Items.Clear()
                For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(pth1.Text).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                    pathList.Items.Add(pth1.Text & "\" & foundFile.Name)
                    lst1.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
                Next
                For Each foundDirectory As String In My.Computer.FileSystem.GetDirectories(pth1.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(foundDirectory).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                        pathList.Items.Add(foundDirectory.ToString & "\" & foundFile.Name)
                        lst1.Items.Add(Path.GetFileNameWithoutExtension(foundFile.ToString))
                    Next
                Next
                My.Settings.LastPath = pth1.Text
                ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
            End If
        End If
        ComboBox1.Visible = False

        UpdateButtons()
    End Sub
    ''' <summary>
    ''' While the button reads Cancel, a click raises cancelWork. Otherwise each lst3 path goes
    ''' through RenameClass.Rename, whose "|"-separated result fills a BackupForm row, and this form
    ''' then hands over to BackupForm and closes.
    ''' </summary>
    Private Sub BackupBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupBTN.Click
        If BackupBTN.Text = GetLangText("CancelBTN", "Cancel") Then
            Me.cancelWork = True
            ChoosePathBTN.Enabled = False
            AddBTN.Enabled = False
            SelectListBTN.Enabled = False
            SaveListBTN.Enabled = False
            ScanBTN.Enabled = False
            CopyBTN.Enabled = False
            MoveBTN.Enabled = False
            InstallBTN.Enabled = False
        Else
            BackupBTN.Text = GetLangText("CancelBTN", "Cancel")
            Me.cancelWork = False
            For Each item In lst3.Items
                If Me.cancelWork = False Then
                    ' Field 0 of the result is shown and field 2 is the tooltip. A path is listed
                    ' only when field 2 is non-empty, and a result with fewer than three fields
                    ' throws.
                    Dim Name As String = RenameClass.Rename(item.ToString)
                    Dim Name2() As String = Name.Split("|")
                    If Not Name2(2) = Nothing Then
                        With BackupForm.DataGridView1
                            .Rows.Add()
                            .Item(0, .Rows.Count - 1).Value = Name2(0)
                            .Item(0, .Rows.Count - 1).ToolTipText = Name2(2)
                        End With
                    End If
                Else
                    Exit For
                End If
            Next
            BackupForm.Tag = "Search"
            BackupForm.RightToLeft = Me.RightToLeft
            If Me.WindowState = FormWindowState.Maximized Then
                Call LocationSizeClass.SaveSizeLocation(Me, True)
            Else
                Call LocationSizeClass.SaveSizeLocation(Me, False)
            End If
            BackupForm.Owner = Me
            BackupForm.Show()
            BackupForm.Owner = Nothing
            Me.Tag = " "
            Me.Close()
        End If
        BackupBTN.Text = GetLangText("BackupVarBTN", "&Backup | Restore ") & " " & lst3.Items.Count.ToString
        ChoosePathBTN.Enabled = True
        AddBTN.Enabled = True
        SelectListBTN.Enabled = True
        SaveListBTN.Enabled = True
        ScanBTN.Enabled = True
        CopyBTN.Enabled = True
        MoveBTN.Enabled = True
        BackupBTN.Enabled = True
        InstallBTN.Enabled = True
    End Sub

    ''' <summary>
    ''' Matches the wanted names in lst2 against the files found under the chosen folder and fills
    ''' lst3 with the full path of the first matching file for each name; names with no match are
    ''' listed in LogForm afterwards. While it runs the button reads Cancel, and a second click,
    ''' handled during DoEvents, raises cancelWork so the loop stops before the next name.
    ''' </summary>
    Private Sub ScanBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanBTN.Click
        If ScanBTN.Text = GetLangText("CancelBTN", "Cancel") Then
            Me.cancelWork = True
            ChoosePathBTN.Enabled = False
            AddBTN.Enabled = False
            SelectListBTN.Enabled = False
            SaveListBTN.Enabled = False
            CopyBTN.Enabled = False
            MoveBTN.Enabled = False
            BackupBTN.Enabled = False
            InstallBTN.Enabled = False
        Else
            ScanBTN.Text = GetLangText("CancelBTN", "Cancel")
            Me.cancelWork = False
            ' Each scan starts fresh, so lst3 entries added by hand earlier are dropped too.
            lst3.Items.Clear()
            searchList.Items.Clear()
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = lst2.Items.Count
            For i As Integer = 0 To lst2.Items.Count - 1
                ' A " v" suffix is added to each wanted name and to each candidate below, so whole
                ' strings are compared with case ignored, e.g. "Game v" against "game v". Because
                ' searchList is sorted, lst3 and the not-found report follow alphabetical order,
                ' not lst2's order.
                searchList.Items.Add(lst2.Items(i).ToString & " v")
            Next
            ' Only collects the not-found lines for LogForm.
            Dim ListNotFounds As New TextBox
            For i As Integer = 0 To searchList.Items.Count - 1
                Dim FOUND As Boolean = False
                If Not Me.cancelWork Then
                    ' A linear search over every found file for each wanted name that takes only
                    ' the first match; when several versions of one app exist, the one listed
                    ' first in pathList wins, and files in the top folder come before those in
                    ' subfolders.
                    For i4 As Integer = 0 To pathList.Items.Count - 1
                        ' getName is given the file name from the full path in pathList, with its
                        ' extension, as it expects. lst1 holds names without it.
                        Dim Nme As String = getName(Path.GetFileName(pathList.Items(i4).ToString))
                        If Nme.ToLower & " v" = searchList.Items(i).ToString.ToLower Then
                            lst3.Items.Add(pathList.Items(i4).ToString)
                            FOUND = True
                            Exit For
                        End If
                    Next
                    ' One progress step per wanted name; DoEvents lets the Cancel click and
                    ' repaints through during the loop.
                    ProgressBar1.Value += 1
                    My.Application.DoEvents()
                Else
                    Exit For
                End If
                If FOUND = False Then
                    ' Mid drops the two-character " v" suffix, e.g. "Game v" becomes "Game".
                    ListNotFounds.Text += Mid(searchList.Items(i).ToString, 1, searchList.Items(i).ToString.Length - 2) & " " & GetLangText("NotFoundVar", "Not found !") & vbNewLine
                End If
            Next
            ' Restores the Scan label with the counts and re-enables the buttons; UpdateButtons
            ' then disables those the list counts do not allow.
            ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
            ChoosePathBTN.Enabled = True
            AddBTN.Enabled = True
            SelectListBTN.Enabled = True
            SaveListBTN.Enabled = True
            ScanBTN.Enabled = True
            CopyBTN.Enabled = True
            MoveBTN.Enabled = True
            BackupBTN.Enabled = True
            InstallBTN.Enabled = True
            UpdateButtons()
            ' The not-found report appears only when at least one name was missing.
            If ListNotFounds.Text.Length > 0 Then
                With LogForm
                    .logText.Text = ListNotFounds.Text
                    .RightToLeft = Me.RightToLeft
                    .Text = GetLangText("NotFoundsVar", "Not Founds")
                    .ShowDialog(Me)
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lays ComboBox1 over TableLayoutPanel1 and drops it open as a favorites picker;
    ''' ComboBox1_DropDownClosed acts on the choice and hides it again.
    ''' </summary>
    Private Sub HistoryBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryBTN.Click
        ComboBox1.Top = TableLayoutPanel1.Top
        ComboBox1.Left = TableLayoutPanel1.Left
        ComboBox1.Width = TableLayoutPanel1.Width
        ComboBox1.Tag = "1"
        ComboBox1.SendToBack()
        ' With no favorites, one gray help entry is shown instead. Once added it stays, so later
        ' opens skip this.
        If ComboBox1.Items.Count = 0 Then
            Try
                ComboBox1.Items.Add(GetLangText("FavoriteHelp", "For adding favorite folders goto Main Form - More - Settings"))
                ComboBox1.ForeColor = Color.Gray
            Catch ex As Exception
            End Try
        End If
        ' Nothing is preselected, so closing without a pick leaves SelectedIndex at -1.
        ComboBox1.SelectedIndex = -1
        ComboBox1.Visible = True
        ComboBox1.DroppedDown = True
    End Sub
    Private Sub BackBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackBTN.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' FastPushBTN is enabled and disabled together with CopyBTN, so UpdateButtons' rule of a
    ''' non-empty lst3 applies to it too.
    ''' </summary>
    Private Sub CopyBTN_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyBTN.EnabledChanged
        FastPushBTN.Enabled = CopyBTN.Enabled
    End Sub
    ''' <summary>
    ''' The first click asks for a target folder and starts CopyWorker. While the button reads
    ''' Cancel, a second click raises cancelWork, which the worker checks before each file.
    ''' </summary>
    Private Sub CopyBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyBTN.Click
        If CopyBTN.Text = GetLangText("CancelBTN", "Cancel") Then
            Me.cancelWork = True
            ChoosePathBTN.Enabled = False
            AddBTN.Enabled = False
            SelectListBTN.Enabled = False
            SaveListBTN.Enabled = False
            ScanBTN.Enabled = False
            MoveBTN.Enabled = False
            BackupBTN.Enabled = False
            InstallBTN.Enabled = False
        Else
            Dim f As New FolderBrowserDialog
            If f.ShowDialog = DialogResult.OK Then
                ' The target folder reaches the worker through CopyBTN.Tag.
                CopyBTN.Tag = f.SelectedPath
                CopyBTN.Text = GetLangText("CancelBTN", "Cancel")
                Me.cancelWork = False
                ' The other buttons wait for the run, so that no scan or second run changes lst3
                ' while the worker goes through it.
                ChoosePathBTN.Enabled = False
                AddBTN.Enabled = False
                SelectListBTN.Enabled = False
                SaveListBTN.Enabled = False
                ScanBTN.Enabled = False
                MoveBTN.Enabled = False
                BackupBTN.Enabled = False
                InstallBTN.Enabled = False
                CopyWorker.RunWorkerAsync()
            End If
        End If
    End Sub
    Private Sub MoveBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveBTN.Click
        If MoveBTN.Text = GetLangText("CancelBTN", "Cancel") Then
            Me.cancelWork = True
            ChoosePathBTN.Enabled = False
            AddBTN.Enabled = False
            SelectListBTN.Enabled = False
            SaveListBTN.Enabled = False
            ScanBTN.Enabled = False
            CopyBTN.Enabled = False
            BackupBTN.Enabled = False
            InstallBTN.Enabled = False
        Else
            Dim f As New FolderBrowserDialog
            If f.ShowDialog = DialogResult.OK Then
                MoveBTN.Tag = f.SelectedPath
                MoveBTN.Text = GetLangText("CancelBTN", "Cancel")
                Me.cancelWork = False
                ' The other buttons wait for the run, so that no scan or second run changes lst3
                ' while the worker goes through it.
                ChoosePathBTN.Enabled = False
                AddBTN.Enabled = False
                SelectListBTN.Enabled = False
                SaveListBTN.Enabled = False
                ScanBTN.Enabled = False
                CopyBTN.Enabled = False
                BackupBTN.Enabled = False
                InstallBTN.Enabled = False
                MoveWorker.RunWorkerAsync()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and copies each lst3 file into the target folder under its own name.
    ''' AllDialogs shows the system progress and overwrite prompts, and DoNothing makes a cancel in
    ''' those prompts skip the file without an error. On Error Resume Next moves on past any other
    ''' failing file.
    ''' </summary>
    Private Sub CopyWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CopyWorker.DoWork
        On Error Resume Next
        Dim counter As Integer
        For i = 0 To lst3.Items.Count - 1
            ' cancelWork is read only between files, so a copy already started completes.
            If Me.cancelWork = False Then
                counter = i
                FileIO.FileSystem.CopyFile(lst3.Items(i).ToString, CopyBTN.Tag & "\" & Path.GetFileName(lst3.Items(i).ToString), FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
            Else
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs back on the UI thread. If this form has closed meanwhile nothing is updated; otherwise
    ''' the finish message shows and UpdateButtons puts back the labels, replacing the Cancel text.
    ''' </summary>
    Private Sub CopyWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CopyWorker.RunWorkerCompleted
        If Me.Visible Then
            ManageMessage(Me.Text, GetLangText("FinishVar", "Finish"))
            CopyBTN.Tag = Nothing
            ChoosePathBTN.Enabled = True
            AddBTN.Enabled = True
            SelectListBTN.Enabled = True
            SaveListBTN.Enabled = True
            ScanBTN.Enabled = True
            MoveBTN.Enabled = True
            CopyBTN.Enabled = True
            BackupBTN.Enabled = True
            InstallBTN.Enabled = True
            UpdateButtons()
        End If
    End Sub
    ''' <summary>
    ''' The same loop as CopyWorker_DoWork, but it moves each file, with the target folder taken
    ''' from MoveBTN.Tag.
    ''' </summary>
    Private Sub MoveWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles MoveWorker.DoWork
        On Error Resume Next
        Dim counter As Integer
        For i = 0 To lst3.Items.Count - 1
            If Me.cancelWork = False Then
                counter = i
                My.Computer.FileSystem.MoveFile(lst3.Items(i).ToString, MoveBTN.Tag & "\" & Path.GetFileName(lst3.Items(i).ToString), FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
            Else
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' The moved paths in lst3 no longer exist, so lst3 is emptied and the current folder is
    ''' rescanned.
    ''' </summary>
    Private Sub MoveWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MoveWorker.RunWorkerCompleted
        If Me.Visible Then
            ManageMessage(Me.Text, GetLangText("FinishVar", "Finish"))
            lst3.Items.Clear()
            MoveBTN.Tag = Nothing
            If pth1.Text <> Nothing Then
                lst1.Items.Clear()
                pathList.Items.Clear()
                For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(pth1.Text).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                    pathList.Items.Add(pth1.Text & "\" & foundFile.Name)
                    ' In this rescan lst1 gets file names with their extension, and for files in
                    ' subfolders the path relative to pth1, e.g. "sub\App v1.apk". ScanBTN_Click
                    ' reads names from pathList, so matching is the same as after the other
                    ' listings.
                    lst1.Items.Add(foundFile.Name)
                Next
                For Each foundDirectory As String In My.Computer.FileSystem.GetDirectories(pth1.Text, FileIO.SearchOption.SearchAllSubDirectories)
                    For Each foundFile As System.IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(foundDirectory).GetFiles("*.apk", IO.SearchOption.TopDirectoryOnly)
                        pathList.Items.Add(foundDirectory.ToString & "\" & foundFile.Name)
                        lst1.Items.Add(foundDirectory.ToString.Replace(pth1.Text & IO.Path.DirectorySeparatorChar, "") & "\" & foundFile.Name)
                    Next
                Next
                My.Settings.LastPath = pth1.Text
                ScanBTN.Text = lst1.Items.Count.ToString & " " & GetLangText("ScanVarBTN", "< &Scan >") & " " & lst2.Items.Count.ToString
            End If
            ChoosePathBTN.Enabled = True
            AddBTN.Enabled = True
            SelectListBTN.Enabled = True
            SaveListBTN.Enabled = True
            ScanBTN.Enabled = True
            MoveBTN.Enabled = True
            CopyBTN.Enabled = True
            BackupBTN.Enabled = True
            InstallBTN.Enabled = True
            UpdateButtons()
        End If
    End Sub

    ''' <summary>
    ''' Derives button states and labels from list counts: Scan needs files in lst1 and names in
    ''' lst2, while Copy, Move, Backup and Install need lst3 entries. The labels carry the lst3
    ''' count, e.g. "&amp;Move 3", or no number when lst3 is empty.
    ''' </summary>
    Private Sub UpdateButtons()
        ScanBTN.Enabled = lst1.Items.Count > 0 And lst2.Items.Count > 0
        CopyBTN.Enabled = lst3.Items.Count > 0
        MoveBTN.Enabled = CopyBTN.Enabled
        BackupBTN.Enabled = MoveBTN.Enabled
        InstallBTN.Enabled = BackupBTN.Enabled
        Dim s As String = " " & lst3.Items.Count.ToString
        ' A zero count leaves the labels bare.
        If s = " 0" Then s = Nothing
        MoveBTN.Text = GetLangText("MoveVarBTN", "&Move") & s
        CopyBTN.Text = GetLangText("CopyVarBTN", "&Copy") & s
        InstallBTN.Text = GetLangText("InstallVarBTN", "&Install | Uninstall") & s
        BackupBTN.Text = GetLangText("BackupVarBTN", "&Backup | Restore") & s
    End Sub
    ''' <summary>
    ''' Looks up a message by variable name in column 0 of the LocalLanguage grid and returns column
    ''' 1; with no row for the name, as when no language file was loaded, the English text passed in
    ''' is returned. The action buttons compare their text with its "CancelBTN" result to tell
    ''' whether an action is running.
    ''' </summary>
    Private Function GetLangText(name As String, text As String)
        For i = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, i).Value = name Then Return LocalLanguage.Item(1, i).Value
        Next
        Return text
    End Function
    ''' <summary>
    ''' Shows a modal message with title t and body bd, closing MessageForm first so ShowDialog is
    ''' not called on an open form.
    ''' </summary>
    Private Sub ManageMessage(ByVal t As String, ByVal bd As String)
        MessageForm.Close()
        With MessageForm
            .RightToLeft = Me.RightToLeft
            .Tag = "0,Search"
            .Text = t
            .MessageBody.Text = bd
            .ShowDialog(Me)
        End With
    End Sub
    ''' <summary>
    ''' Hands over to CompareForm as the action buttons do: the single-space Tag stops FormClosing
    ''' from showing MainForm, the size is saved, the new form is owned only during Show, and this
    ''' form then closes.
    ''' </summary>
    Private Sub CompareToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompareToolStripMenuItem1.Click
        Me.Tag = " "
        CompareForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            Call LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            Call LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        CompareForm.Owner = Me
        CompareForm.Show()
        CompareForm.Owner = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' The same hand-over, to BackupForm, without passing any rows.
    ''' </summary>
    Private Sub BackupRestoreToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupRestoreToolStripMenuItem1.Click
        Me.Tag = " "
        BackupForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            Call LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            Call LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        BackupForm.Owner = Me
        BackupForm.Show()
        BackupForm.Owner = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' The same hand-over, to InstallForm, without passing any rows.
    ''' </summary>
    Private Sub InstallUninstallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallUninstallToolStripMenuItem.Click
        Me.Tag = " "
        InstallForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            Call LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            Call LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        InstallForm.Owner = Me
        InstallForm.Show()
        InstallForm.Owner = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' The same hand-over, to RenameForm.
    ''' </summary>
    Private Sub RenameToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem1.Click
        Me.Tag = " "
        RenameForm.RightToLeft = Me.RightToLeft
        If Me.WindowState = FormWindowState.Maximized Then
            Call LocationSizeClass.SaveSizeLocation(Me, True)
        Else
            Call LocationSizeClass.SaveSizeLocation(Me, False)
        End If
        RenameForm.Owner = Me
        RenameForm.Show()
        RenameForm.Owner = Nothing
        Me.Close()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click
    End Sub
    ''' <summary>
    ''' Clears the gray placeholder on focus so typing starts in an empty box; text the user typed
    ''' stays.
    ''' </summary>
    Private Sub ToolStripTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.GotFocus
        If ToolStripTextBox1.Text = GetLangText("SearchVar", "Search here") And ToolStripTextBox1.ForeColor = Color.Gray Then
            ToolStripTextBox1.ForeColor = Color.Black
            ToolStripTextBox1.Text = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Enter searches lst1 for the next name containing the text, ignoring case, while Shift+Enter
    ''' with a selected file adds it to lst3 instead; both do nothing while a copy or move runs.
    ''' Ctrl+A selects all of the text.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            If Not CopyWorker.IsBusy And Not MoveWorker.IsBusy Then
                e.SuppressKeyPress = True
                ' Shift+Enter puts the selected file's full path, taken from pathList at the same
                ' index, into the context menu's Tag and reuses AddToListToolStripMenuItem_Click.
                If e.Shift = True Then
                    ContextMenuStrip1.Tag = ""
                    If lst1.SelectedIndex >= 0 Then
                        ContextMenuStrip1.Tag = pathList.Items(lst1.SelectedIndex).ToString
                        Call AddToListToolStripMenuItem_Click(Nothing, Nothing)
                        Exit Sub
                    End If
                End If
                lst1.ClearSelected()
                ' Tag holds where the next search starts, one past the last hit; past the end it
                ' wraps to 0.
                If ToolStripTextBox1.Tag >= lst1.Items.Count Then
                    ToolStripTextBox1.Tag = "0"
                End If
                If Not Trim(ToolStripTextBox1.Text) = "" Then
                    ' E.g. with "alpha", "beta" and "alphabet" and the text "alp", Enter selects
                    ' index 0 (Tag 1), then index 2 (Tag 3), then wraps and selects 0 again.
                    For i = Convert.ToInt32(ToolStripTextBox1.Tag) To lst1.Items.Count - 1
                        Dim t As String = lst1.Items(i).ToString.ToLower
                        If t.Contains(ToolStripTextBox1.Text.ToLower) Then
                            lst1.SelectedIndex = i
                            ToolStripTextBox1.Tag = i + 1
                            Exit For
                        End If
                    Next
                    ' With no hit from the start index, the next Enter begins at the top.
                    If lst1.SelectedIndex < 0 Then ToolStripTextBox1.Tag = 0
                End If
            End If
        Else
            If e.KeyCode = Keys.A And e.Control = True Then
                e.SuppressKeyPress = True
                ToolStripTextBox1.SelectAll()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Puts the gray placeholder back when the box is left empty.
    ''' </summary>
    Private Sub ToolStripTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.LostFocus
        If ToolStripTextBox1.Text = Nothing Then
            ToolStripTextBox1.ForeColor = Color.Gray
            ToolStripTextBox1.Text = GetLangText("SearchVar", "Search here")
        Else
            ToolStripTextBox1.ForeColor = Color.Black
        End If
    End Sub
    Private Sub lst1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst1.SelectedIndexChanged

    End Sub
    Private Sub lst2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst2.SelectedIndexChanged

    End Sub
    Private Sub lst1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst1.KeyDown

    End Sub
    ''' <summary>
    ''' Right-click opens the context menu for the selected lst1 file and stores its full path from
    ''' pathList in ContextMenuStrip1.Tag, which every menu handler below reads. With no selection
    ''' the Tag stays empty and the menu does not open; nothing happens while a copy or move runs.
    ''' </summary>
    Private Sub lst1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst1.MouseDown
        If Not CopyWorker.IsBusy And Not MoveWorker.IsBusy Then
            ContextMenuStrip1.RightToLeft = Me.RightToLeft
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip1.Tag = ""
                If lst1.SelectedIndex >= 0 Then
                    ContextMenuStrip1.Tag = pathList.Items(lst1.SelectedIndex).ToString
                    ContextMenuStrip1.Show(Control.MousePosition)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds the path held in the menu's Tag to lst3 when one is set.
    ''' </summary>
    Private Sub AddToListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToListToolStripMenuItem.Click
        On Error Resume Next
        If Not ContextMenuStrip1.Tag = "" Then
            lst3.Items.Add(ContextMenuStrip1.Tag)
            UpdateButtons()
        End If
    End Sub
    Private Sub pth1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pth1.TextChanged

    End Sub
    ''' <summary>
    ''' Shows HandleForm as a dialog, with the file's path in its Tag.
    ''' </summary>
    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        If Not ContextMenuStrip1.Tag = "" Then
            HandleForm.Close()
            With HandleForm
                .Tag = ContextMenuStrip1.Tag
                .LabelName.Tag = 1
                .RightToLeft = Me.RightToLeft
                .ShowDialog(Me)
            End With
        End If
    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub
    ''' <summary>
    ''' Takes field 2 of RenameClass.Rename's "|"-separated result for the file as the package id
    ''' and opens the app's store web page with the default handler; with fewer than three fields
    ''' nothing opens.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim url As String = "https://play.google.com/store/apps/details?id="
        Dim PackageID As String = ""
        If PackageID = "" Then
            Dim ap() As String = RenameClass.Rename(ContextMenuStrip1.Tag).ToString.Split("|")
            If ap.Length > 2 Then PackageID = ap(2)
        End If
        If Not PackageID = "" Then
            Process.Start(url & PackageID)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same package id lookup, but puts the page address on the clipboard; errors are
    ''' skipped.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        On Error Resume Next
        Dim url As String = "https://play.google.com/store/apps/details?id="
        Dim v As String = ""
        Dim PackageID As String = ""
        If PackageID = "" Then
            Dim ap() As String = RenameClass.Rename(ContextMenuStrip1.Tag).ToString.Split("|")
            If ap.Length > 2 Then PackageID = ap(2)
        End If
        If Not PackageID = "" Then
            v = url + PackageID
            Clipboard.SetText(v)
        End If
    End Sub
    ''' <summary>
    ''' Opens the folder that holds the selected file; errors are skipped.
    ''' </summary>
    Private Sub OpenDirectoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDirectoryToolStripMenuItem.Click
        On Error Resume Next
        Process.Start(My.Computer.FileSystem.GetParentPath(ContextMenuStrip1.Tag))
    End Sub
    ''' <summary>
    ''' Reads a helper program's path from a registry key under the current user and starts it once
    ''' for each lst3 file, passing the path in quotes with "|Choose" appended, e.g.
    ''' "C:\apks\App.apk|Choose". If the key is missing the reads fail and On Error Resume Next
    ''' leaves f empty, so FileExists is false and the not-installed message shows.
    ''' </summary>
    Private Sub FastPushBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FastPushBTN.Click
        On Error Resume Next
        Dim d As String = ""
        Dim f As String = ""
        f = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\ZENMEVEL\FastPush\", True).GetValue("Path").ToString
        d = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\ZENMEVEL\FastPush\", True).GetValue("Version").ToString
        If My.Computer.FileSystem.FileExists(f) Then
            For i = 0 To lst3.Items.Count - 1
                Process.Start(f, """" & lst3.Items(i) & "|Choose" & """")
            Next
        Else
            MsgBox(GetLangText("FastPushNotInstalled", "Make sure FastPush 1.4.2 or above is installed on your system"))
        End If
    End Sub
End Class
