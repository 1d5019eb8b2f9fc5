' Lists the folders and .apk files on an Android device by piping adb commands through a hidden
' cmd.exe, and passes the chosen files to another form. On load the form localizes its controls
' from an XML language file and checks attached devices with "adb devices". If none is attached,
' it may try a wireless connect by host name, by saved address or by an address looked up from a
' MAC, and then it lists the shell's start directory. Each adb call restarts the shared process
' psi, rebinds the reader and writer, writes the command followed by "exit", and reads until end
' of stream. Double-clicking a folder extends newpath and relists it using the ls form that ls1ok
' records, and the add buttons copy names into InstallForm or RenameForm according to Tag.
Imports System.Text
Imports System.IO
Imports System.Xml

Public Class ExploreForm
    ''' <summary>
    ''' Output reader and input writer of the current shell run; they are reassigned after every
    ''' psi.Start because each start produces new streams.
    ''' </summary>
    Private adbnr As StreamReader
    Private adbnw As StreamWriter
    ''' <summary>
    ''' One Process is reused for every adb command, so its StartInfo must be set before the first
    ''' Start.
    ''' </summary>
    Private psi As New Process
    ''' <summary>
    ''' True once the device has rejected "ls -p1", so listings use "ls -F"; it persists across
    ''' folder navigation so later listings go straight to the accepted form.
    ''' </summary>
    Private ls1ok As Boolean

    Private Sub ExploreForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsNothing(Owner) Then
            Me.CenterToParent()
        End If
        'Language
        Dim xmlDoc As New XmlDocument()
        ' The path is the Windows drive (first two characters of Windir, e.g. "C:") plus a
        ' ProgramData folder; with no language set or no file, controls keep their designer text.
        If Not My.Settings.Language = Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Languages\" + My.Settings.Language + ".xml") Then
            Try
                ' A load failure is swallowed; xmlDoc stays empty, every lookup below throws and
                ' is caught, and all texts stay unchanged.
                xmlDoc.Load(Mid(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\Languages\" + My.Settings.Language + ".xml")
            Catch
            End Try
            ' Each lookup reads the element named after this form, then its child named after the
            ' control; a missing element yields Nothing, InnerText throws, and the catch leaves
            ' that control's text as it was.
            For Each c As Control In Me.Controls
                If c.GetType Is GetType(TableLayoutPanel) Then
                    For Each s As Control In c.Controls
                        Try
                            s.Text = xmlDoc.DocumentElement(Me.Name)(s.Name).InnerText
                        Catch
                        End Try
                    Next
                ElseIf c.GetType Is GetType(MenuStrip) Then
                    ' The menu walk goes through MainMenuStrip four levels deep; text box items
                    ' are skipped at the first two levels because the cast to ToolStripMenuItem
                    ' would fail.
                    For i As Integer = 0 To MainMenuStrip.Items.Count - 1
                        If Not MainMenuStrip.Items(i).GetType Is GetType(ToolStripTextBox) Then
                            With CType(MainMenuStrip.Items(i), ToolStripMenuItem)
                                Try
                                    .Text = xmlDoc.DocumentElement(Me.Name)(.Name).InnerText
                                Catch
                                End Try
                                For j As Integer = 0 To .DropDownItems.Count - 1
                                    If Not .DropDownItems(j).GetType Is GetType(ToolStripTextBox) Then
                                        With CType(.DropDownItems(j), ToolStripMenuItem)
                                            Try
                                                .Text = xmlDoc.DocumentElement(Me.Name)(.Name).InnerText
                                            Catch
                                            End Try
                                            For Each k As ToolStripMenuItem In .DropDownItems
                                                Try
                                                    k.Text = xmlDoc.DocumentElement(Me.Name)(k.Name).InnerText
                                                Catch
                                                End Try
                                                For Each l As ToolStripMenuItem In k.DropDownItems
                                                    Try
                                                        l.Text = xmlDoc.DocumentElement(Me.Name)(l.Name).InnerText
                                                    Catch
                                                    End Try
                                                Next
                                            Next
                                        End With
                                    End If
                                Next
                            End With
                        End If
                    Next
                Else
                    Try
                        c.Text = xmlDoc.DocumentElement(Me.Name)(c.Name).InnerText
                    Catch
                    End Try
                End If
            Next
            Try
                ' The window title comes from a fixed "FormTitle" element rather than from a
                ' control name.
                Me.Text = xmlDoc.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch
            End Try
        End If
        'False to cmd
        Dim conm As Boolean = False
        Dim connectdevice As Boolean = False
        ls1ok = False
        ' cmd.exe runs hidden in ADBpath so "adb" resolves there; output is read as UTF-8 so
        ' non-ASCII file names display correctly.
        psi.StartInfo.CreateNoWindow = True
        psi.StartInfo.FileName = Environ("Windir") + "\System32\cmd.exe"
        psi.StartInfo.WorkingDirectory = My.Settings.ADBpath
        psi.StartInfo.RedirectStandardInput = True
        psi.StartInfo.RedirectStandardOutput = True
        psi.StartInfo.StandardOutputEncoding = Encoding.UTF8
        psi.StartInfo.UseShellExecute = False
        ' Close releases the previous run's resources before Start; every adb call below repeats
        ' this Close, Start and rebind sequence.
        psi.Close()
        psi.Start()
        adbnr = psi.StandardOutput
        adbnw = psi.StandardInput
        Dim howmuchdevice As Single = 0
        ' The trailing "exit" ends cmd so EndOfStream becomes true; cmd also echoes typed lines,
        ' which is why a line ending in "exit" stops reading too.
        adbnw.WriteLine("adb devices")
        adbnw.WriteLine("exit")
        Dim device As String = "Not found"
        Dim adbdevice As String = Nothing
        ' Only lines ending in "device" count, e.g. "abc123<TAB>device"; the header and the echoed
        ' "adb devices" end differently, as do offline or unauthorized entries.
        While Not adbnr.EndOfStream
            adbdevice = adbnr.ReadLine()
            If adbdevice.EndsWith("device") Then
                howmuchdevice += 1
                device = adbdevice
            End If
            If adbdevice.EndsWith("exit") Then
                Exit While
            End If
        End While
        psi.WaitForExit()
        ' With more than one device nothing is listed here; the check at the end of the method
        ' reports it and closes the form.
        If howmuchdevice > 1 Then
        Else
            ' device keeps "Not found" unless a line matched, so this holds exactly when one
            ' device was counted.
            If device.EndsWith("device") Then
                connectdevice = True
            Else
                ' Mode 1 connects by host name; output starting with "already" or "connected"
                ' means success, while "unable" or the echoed exit ends the attempt as a failure.
                If My.Settings.ConnectMode = 1 And Not My.Settings.HostName = Nothing Then
                    'Try connect by hostname
                    psi.Close()
                    psi.Start()
                    adbnr = psi.StandardOutput
                    adbnw = psi.StandardInput
                    adbnw.WriteLine("adb connect """ + My.Settings.HostName + """")
                    adbnw.WriteLine("exit")
                    Dim result As String = Nothing
                    While Not adbnr.EndOfStream
                        result = adbnr.ReadLine()
                        If result.StartsWith("already") Or result.StartsWith("connected") Then
                            connectdevice = True
                            Exit While
                        End If
                        If result.StartsWith("unable") Or result.EndsWith("exit") Then
                            'connect fail
                            Exit While
                        End If
                    End While
                    psi.WaitForExit()
                Else
                    ' Mode 2 with a MAC sets conm so the address comes from
                    ' MacAddressClass.MacConnect; otherwise a saved adbWireless address is used if
                    ' there is one, which also covers mode 1 with no host name.
                    If My.Settings.ConnectMode = 2 And Not My.Settings.MacAddress = "" Then
                        'Try connect by MacAddress
                        conm = True
                    End If

                    If conm OrElse Not My.Settings.adbWireless = Nothing Then
                        'Try connect by IP
                        psi.Close()
                        psi.Start()
                        adbnr = psi.StandardOutput
                        adbnw = psi.StandardInput
                        Dim IPAddress As String = ""
                        If Not conm Then
                            IPAddress = My.Settings.adbWireless
                        Else
                            Dim macResult As String = MacAddressClass.MacConnect(My.Settings.MacAddress)
                            IPAddress = macResult
                        End If
                        adbnw.WriteLine("adb connect """ + IPAddress + """")
                        adbnw.WriteLine("exit")
                        Dim result As String = Nothing
                        While Not adbnr.EndOfStream
                            result = adbnr.ReadLine()
                            If result.StartsWith("already") Or result.StartsWith("connected") Then
                                connectdevice = True
                                Exit While
                            End If
                            If result.StartsWith("unable") Or result.EndsWith("exit") Then
                                'connect fail
                                Exit While
                            End If
                        End While
                        psi.WaitForExit()
                    End If
                End If
            End If

            ' Set when exactly one device was attached or a connect attempt succeeded.
            If connectdevice Then
2:
                psi.Close()
                psi.Start()
                adbnr = psi.StandardOutput
                adbnw = psi.StandardInput
                FolderList.Items.Clear()
                FileList.Items.Clear()
                ' With no path, ls lists the device shell's start directory; -p marks directories
                ' with a trailing "/", and -1 prints one name per line.
                Dim cmd As String = "adb shell ls -p1"
                adbnw.WriteLine(cmd)
                adbnw.WriteLine("exit")
                Dim listing1 As New List(Of String)
                While Not adbnr.EndOfStream
                    Dim dummy As String = adbnr.ReadLine()
                    ' A device whose ls rejects -p gets the -F listing instead. A -p failure
                    ' switches ls1ok and jumps to the -F form; a -F failure ends the listing.
                    If dummy.StartsWith("ls: Unknown option ") Then
                        ls1ok = True
                        GoTo 1
                    Else
                        ' Lines starting with ADBpath are echoed prompt lines and are excluded;
                        ' e.g. "sdcard/" becomes folder "sdcard" and "game.apk" becomes file
                        ' "game", while other files are ignored.
                        If Not dummy.StartsWith(My.Settings.ADBpath) And dummy.EndsWith("/") Then
                            FolderList.Items.Add(Mid(dummy, 1, dummy.Length - 1))
                        ElseIf dummy.EndsWith(".apk") Then
                            FileList.Items.Add(Mid(dummy, 1, dummy.Length - 4))
                        End If
                    End If
                End While
                psi.WaitForExit()
1:
                ' -F output prefixes entries: "d name" for a directory, "ld name" for a link to
                ' one, "- name" for a file; "- game.apk" becomes "- game" after dropping ".apk",
                ' then "game".
                If ls1ok Then
                    psi.Close()
                    psi.Start()
                    adbnr = psi.StandardOutput
                    adbnw = psi.StandardInput
                    FolderList.Items.Clear()
                    FileList.Items.Clear()
                    cmd = "adb shell ls -F"
                    adbnw.WriteLine(cmd)
                    adbnw.WriteLine("exit")
                    listing1.Clear()
                    While Not adbnr.EndOfStream
                        Dim dummy As String = adbnr.ReadLine()
                        ' If -F is rejected as well, ls1ok is reset and the lists keep only what
                        ' was read so far.
                        If dummy.StartsWith("ls: Unknown option ") Then
                            ls1ok = False
                            Exit While
                        Else
                            If Not dummy.StartsWith(My.Settings.ADBpath) And dummy.StartsWith("d ") Then
                                FolderList.Items.Add(Mid(dummy, 3))
                            ElseIf Not dummy.StartsWith(My.Settings.ADBpath) And dummy.StartsWith("ld ") Then
                                FolderList.Items.Add(Mid(dummy, 4))
                            ElseIf dummy.StartsWith("- ") And dummy.EndsWith(".apk") Then
                                FileList.Items.Add(Mid(Mid(dummy, 1, dummy.Length - 4), 3))
                            End If
                        End If
                    End While
                    psi.WaitForExit()
                End If
                ' Both add buttons work only when at least one .apk is listed.
                addBTN.Enabled = FileList.Items.Count > 0
                add1BTN.Enabled = addBTN.Enabled
                ' Preselecting the first folder gives a double-click a selected item to act on.
                If FolderList.Items.Count > 0 Then
                    FolderList.SelectedIndex = 0
                End If
            Else
                ShowMessage(Me.Text, "Device not found !" & vbCrLf & "Please connect your device")
                Me.Close()
            End If
        End If

        If howmuchdevice > 1 Then
            ShowMessage(Me.Text, MuchDevice.Text)
            Me.Close()
        End If
    End Sub

    Private Sub FileList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileList.DoubleClick

    End Sub

    ''' <summary>
    ''' Adds every listed file. Tag chooses the target: Install fills column 1 and Rename fills
    ''' column 0, with a tooltip such as "Phone/Download/game.apk" for path "Download/" and name
    ''' "game". Any other Tag adds nothing, but the form still closes.
    ''' </summary>
    Private Sub addBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addBTN.Click
        If FileList.Items.Count Then
            For Each a As Object In FileList.Items
                If Me.Tag = "Install" Then
                    With InstallForm
                        .DataGridView1.Rows.Add()
                        .DataGridView1.Item(1, .DataGridView1.Rows.Count - 1).ToolTipText = "Phone/" + PathBox.Text & a & ".apk"
                        .DataGridView1.Item(1, .DataGridView1.Rows.Count - 1).Value = a
                    End With
                ElseIf Me.Tag = "Rename" Then
                    With RenameForm
                        .DataGridView1.Rows.Add()
                        .DataGridView1.Item(0, .DataGridView1.Rows.Count - 1).ToolTipText = "Phone/" + PathBox.Text & a & ".apk"
                        .DataGridView1.Item(0, .DataGridView1.Rows.Count - 1).Value = a
                    End With
                End If
            Next
            Me.Close()
        End If
    End Sub

    Private Sub backBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backBTN.Click
        Close()
    End Sub

    Private Sub add1BTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles add1BTN.Click
        ' Same as addBTN_Click, but only for the selected files; with no selection the form stays
        ' open.
        If FileList.SelectedItems.Count Then
            For Each a As Object In FileList.SelectedItems
                If Me.Tag = "Install" Then
                    With InstallForm
                        .DataGridView1.Rows.Add()
                        .DataGridView1.Item(1, .DataGridView1.Rows.Count - 1).ToolTipText = "Phone/" + PathBox.Text & a & ".apk"
                        .DataGridView1.Item(1, .DataGridView1.Rows.Count - 1).Value = a
                    End With
                ElseIf Me.Tag = "Rename" Then
                    With RenameForm
                        .DataGridView1.Rows.Add()
                        .DataGridView1.Item(0, .DataGridView1.Rows.Count - 1).ToolTipText = "Phone/" + PathBox.Text & a & ".apk"
                        .DataGridView1.Item(0, .DataGridView1.Rows.Count - 1).Value = a
                    End With
                End If
            Next
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Device path relative to the shell's start directory, with each folder followed by "/"; it is
    ''' Nothing at that start directory.
    ''' </summary>
    Private newpath As String
    Private Sub FolderList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderList.DoubleClick
        ' Any runtime error moves on to the next statement instead of being raised.
        On Error Resume Next
        ' These locals shadow the fields, so the stream fields keep referring to the last run
        ' started in Load.
        Dim adbnr As StreamReader
        Dim adbnw As StreamWriter
        ' The clicked name is appended first, even "...", and the block below strips it again.
        newpath = newpath + FolderList.SelectedItem.ToString + "/"
        If FolderList.SelectedItem.ToString = "..." Then
            ' Dropping the last three parts goes up one level: "a/b/.../" splits into
            ' "a","b","...","" and keeps "a/", while "a/.../" keeps nothing, which returns to the
            ' start directory.
            Dim splitpath() As String = newpath.Split("/")
            newpath = Nothing
            For i As Integer = 0 To splitpath.Length - 4
                newpath = newpath + splitpath(i) + "/"
            Next
        End If
        PathBox.Text = newpath
        FolderList.Items.Clear()
        FileList.Items.Clear()
        ' "..." is offered only below the start directory, where the path box is not empty.
        If PathBox.TextLength > 1 Then
            FolderList.Items.Add("...")
        End If
        psi.StartInfo.CreateNoWindow = True
        psi.StartInfo.FileName = Environ("Windir") + "\System32\cmd.exe"
        psi.StartInfo.WorkingDirectory = My.Settings.ADBpath
        psi.StartInfo.RedirectStandardInput = True
        psi.StartInfo.RedirectStandardOutput = True
        psi.StartInfo.StandardOutputEncoding = Encoding.UTF8
        psi.StartInfo.UseShellExecute = False
        ' Jumps straight to the ls form the device is known to accept.
        If ls1ok Then
            GoTo Line1
        Else
            GoTo 2
        End If
2:
        psi.Close()
        psi.Start()
        adbnr = psi.StandardOutput
        adbnw = psi.StandardInput
        FileList.Items.Clear()
        ' DeviceListCommand quotes newpath so that names with spaces or shell characters survive
        ' both cmd.exe and the device shell.
        Dim cmd2 As String = DeviceListCommand("ls -p1", newpath)
        adbnw.WriteLine(cmd2)
        adbnw.WriteLine("exit")
        Dim listing As New List(Of String)
        While Not adbnr.EndOfStream
            Dim dummy As String = adbnr.ReadLine()
            ' A rejection switches to the -F block, and a rejection there jumps back here with
            ' ls1ok False.
            If dummy.StartsWith("ls: Unknown option ") Then
                ls1ok = True
                GoTo 1
            Else
                ' The prompt filter drops ADBpath's last character, so "C:\adb\" becomes "C:\adb",
                ' which still matches prompt lines such as "C:\adb>adb shell ...".
                If Not dummy.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And dummy.EndsWith("/") Then
                    FolderList.Items.Add(Mid(dummy, 1, dummy.Length - 1))
                ElseIf dummy.EndsWith(".apk") Then
                    FileList.Items.Add(Mid(dummy, 1, dummy.Length - 4))
                End If
            End If
        End While
        psi.WaitForExit()
1:
        ' Skips the -F block after a successful -p1 listing.
        GoTo Line3
Line1:
        psi.Close()
        psi.Start()
        adbnr = psi.StandardOutput
        adbnw = psi.StandardInput
        FileList.Items.Clear()
        Dim cmd1 As String = DeviceListCommand("ls -F", newpath)
        adbnw.WriteLine(cmd1)
        adbnw.WriteLine("exit")
        Dim listing1 As New List(Of String)
        While Not adbnr.EndOfStream
            Dim dummy As String = adbnr.ReadLine()
            If dummy.StartsWith("ls: Unknown option ") Then
                ls1ok = False
                GoTo 2
            Else
                If Not dummy.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And dummy.StartsWith("d ") Then
                    FolderList.Items.Add(Mid(dummy, 3))
                ElseIf Not dummy.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And dummy.StartsWith("ld ") Then
                    FolderList.Items.Add(Mid(dummy, 4))
                ElseIf dummy.EndsWith(".apk") Then
                    FileList.Items.Add(Mid(Mid(dummy, 1, dummy.Length - 4), 3))
                End If
            End If
        End While
        psi.WaitForExit()

Line3:
        ' The button and selection update is the same as at the end of the load listing.
        addBTN.Enabled = FileList.Items.Count > 0
        add1BTN.Enabled = addBTN.Enabled
        If FolderList.Items.Count > 0 Then
            FolderList.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds an "adb shell" line for cmd.exe in three layers: path quoting for the device shell,
    ''' argument quoting for adb, then caret escaping for cmd. An empty path returns the plain
    ''' command.
    ''' </summary>
    Private Shared Function DeviceListCommand(ByVal command As String, ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then
            Return "adb shell " + command
        End If
        ' Single quotes stop the device shell from expanding the path; an embedded quote closes,
        ' escapes and reopens, e.g. "it's/" becomes 'it'\''s/'.
        Dim remote As String = command + " '" + path.Replace("'", "'\''") + "'"
        Dim arg As New StringBuilder("""")
        Dim slashes As Integer = 0
        ' slashes counts the current run of backslashes; before a double quote the run is doubled
        ' and one more is added, so a\"b becomes a\\\"b.
        For Each ch As Char In remote
            If ch = "\"c Then
                slashes += 1
            ElseIf ch = """"c Then
                arg.Append("\"c, slashes + 1)
                slashes = 0
            Else
                slashes = 0
            End If
            arg.Append(ch)
        Next
        ' Trailing backslashes are doubled so the closing quote is not taken as escaped.
        arg.Append("\"c, slashes)
        arg.Append(""""c)
        Dim line As New StringBuilder("adb shell ")
        For Each ch As Char In arg.ToString()
            ' Every cmd metacharacter, including the quotes, gets a caret, so ls -F 'a&b/' becomes
            ' ^"ls -F 'a^&b/'^" and cmd passes it through literally.
            If "^&|<>()""%!".IndexOf(ch) >= 0 Then
                line.Append("^"c)
            End If
            line.Append(ch)
        Next
        Return line.ToString()
    End Function

    ''' <summary>
    ''' Closes any open MessageForm before reusing it, matches its layout direction to this form,
    ''' and shows it modally with this form as owner; callers that then call Close only do so after
    ''' the user dismisses it.
    ''' </summary>
    Private Sub ShowMessage(ByVal title As String, ByVal message As String)
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Explore"
        MessageForm.Text = title
        MessageForm.MessageBody.Text = message
        MessageForm.ShowDialog(Me)
    End Sub
End Class
