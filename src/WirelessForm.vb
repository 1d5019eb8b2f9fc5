' Dialog that connects an Android device to adb over the network and disconnects it, by host name,
' by IPv4 address and port, or by an address that MacAddressClass.MacConnect returns for a MAC.
' The connect and disconnect handlers each start a hidden cmd.exe in the adb folder. They write an
' adb command and "exit" to its input, then scan its output for a known line and report it through
' ShowMessage. Load translates the controls from a language XML file, fills the LocalLanguage grid
' that LocalText reads, and restores the last address, mode and auto-connect choice from
' My.Settings. FormClosing writes these back.
Imports System.IO
Imports System.Xml

Public Class WirelessForm
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Any runtime error in this handler, such as cmd failing to start or MacConnect throwing,
        ' jumps to ConnectFailed and is reported as a failed connection.
        On Error GoTo ConnectFailed
        Dim IsMacAddress As Boolean = False
        ' Only the main field of the selected mode is checked for emptiness; in IP mode that is
        ' just the first octet box.
        If (HostNameRadio.Checked = True And TextBox1.Text <> "") Or (IpRadio.Checked = True And IpText1.Text <> "") Or (MacRadio.Checked = True And MacText.Text <> "") Then

            ' Connecting is refused while the AutoConnect worker on InstallForm or on BackupForm
            ' reports busy; the user is told to wait.
            If Not InstallForm.AutoConnect.IsBusy And Not BackupForm.AutoConnect.IsBusy = True Then
                Dim UnableConnectProcess As New Process

                UnableConnectProcess.StartInfo.CreateNoWindow = True
                UnableConnectProcess.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
                ' cmd starts in the configured adb folder, so the bare "adb" written below is
                ' found there.
                UnableConnectProcess.StartInfo.WorkingDirectory = My.Settings.ADBpath
                ' Both streams are redirected so the adb command can be typed into cmd and its
                ' reply read back; this requires UseShellExecute to be False.
                UnableConnectProcess.StartInfo.RedirectStandardInput = True
                UnableConnectProcess.StartInfo.RedirectStandardOutput = True
                UnableConnectProcess.StartInfo.UseShellExecute = False
                UnableConnectProcess.Close()
                UnableConnectProcess.Start()
                Dim UnableConnectSR As StreamReader = UnableConnectProcess.StandardOutput

                Dim UnableConnectSW As StreamWriter = UnableConnectProcess.StandardInput

                If HostNameRadio.Checked = True Then
                    Dim HostName As String = TextBox1.Text

                    ' SafeArg keeps only letters, digits and . - : _, so the host name cannot add
                    ' further shell syntax to the line.
                    UnableConnectSW.WriteLine("adb connect " & SafeArg(HostName))
                    ' Writing "exit" makes cmd end after adb returns, so EndOfStream eventually
                    ' becomes true and WaitForExit does not hang.
                    UnableConnectSW.WriteLine("exit")
                    Dim UnableConnectLine As String = Nothing
                    ' Lines are read until one matches: "already…" or "connected…" counts as
                    ' success and "unable…" counts as failure. A line ending in "exit" means the
                    ' echoed exit command came through without a recognised adb result. The first
                    ' match wins and stops the scan.
                    Do While UnableConnectSR.EndOfStream = False
                        UnableConnectLine = UnableConnectSR.ReadLine
                        If UnableConnectLine.StartsWith("already") Or UnableConnectLine.StartsWith("connected") Then
                            ShowMessage(Me.Text, LocalText("ConnectedVar", "Connected"))
                            Exit Do
                        ElseIf UnableConnectLine.StartsWith("unable") Then
                            ShowMessage(Me.Text, LocalText("UnableConnectVar", "Unable to connect!"))
                            Exit Do
                        ElseIf UnableConnectLine.EndsWith("exit") Then
                            ShowMessage(Me.Text, LocalText("TryAgainVar", "Please try again"))
                            Exit Do
                        End If
                    Loop
                    ' Wait for cmd to finish processing "exit" before Close releases the process.
                    UnableConnectProcess.WaitForExit()
                Else
                    ' MAC mode keeps the default port 5555 and ignores PortText.
                    If MacRadio.Checked = True Then IsMacAddress = True Else IsMacAddress = False
                    Dim IpAddress As String = ""
                    Dim PortAddress As String = "5555"
                    If IsMacAddress = False Then
                        IpAddress = IpText1.Text & "." & IpText2.Text & "." & IpText3.Text & "." & IpText4.Text
                        PortAddress = PortText.Text
                    Else
                        ' The string MacConnect returns is used directly as the address part of
                        ' the adb target.
                        Dim MacAddress As String = MacAddressClass.MacConnect(MacText.Text)
                        IpAddress = MacAddress
                    End If
                    ' Spaces are removed from the port, e.g. " 5555 " becomes "5555".
                    PortAddress = PortAddress.Replace(" ", "")
                    UnableConnectSW.WriteLine("adb connect " & SafeArg(IpAddress) & ":" & SafeArg(PortAddress))
                    UnableConnectSW.WriteLine("exit")
                    Dim UnableConnectLine As String = Nothing
                    Do While UnableConnectSR.EndOfStream = False
                        UnableConnectLine = UnableConnectSR.ReadLine
                        If UnableConnectLine.StartsWith("already") Or UnableConnectLine.StartsWith("connected") Then
                            ShowMessage(Me.Text, LocalText("ConnectedVar", "Connected"))
                            Exit Do
                        ElseIf UnableConnectLine.StartsWith("unable") Then
                            ShowMessage(Me.Text, LocalText("UnableConnectVar", "Unable to connect!"))
                            Exit Do
                        ElseIf UnableConnectLine.EndsWith("exit") Then
                            ShowMessage(Me.Text, LocalText("TryAgainVar", "Please try again"))
                            Exit Do
                        End If
                    Loop
                    UnableConnectProcess.WaitForExit()
                End If
                UnableConnectProcess.Close()
            Else
                ShowMessage(Me.Text, LocalText("ConnectWaitVar", "Please wait"))
            End If
        End If
        Exit Sub
ConnectFailed:
        ' Reached only through On Error. The Exit Sub above keeps the normal path from falling
        ' into it.
        ShowMessage(Me.Text, LocalText("UnableConnectVar", "Unable to connect!"))

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closing raises FormClosing, which saves the current fields to My.Settings.
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Errors are skipped here and execution continues at the next statement, so a failure
        ' produces no message of its own.
        On Error Resume Next
        ' The same busy guard as Connect, so a disconnect does not overlap an automatic connection
        ' running on the other forms.
        If Not InstallForm.AutoConnect.IsBusy And Not BackupForm.AutoConnect.IsBusy = True Then
            Dim UnableConnectProcess As New Process

            UnableConnectProcess.StartInfo.CreateNoWindow = True
            UnableConnectProcess.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            UnableConnectProcess.StartInfo.WorkingDirectory = My.Settings.ADBpath
            UnableConnectProcess.StartInfo.RedirectStandardInput = True
            UnableConnectProcess.StartInfo.RedirectStandardOutput = True
            UnableConnectProcess.StartInfo.UseShellExecute = False
            UnableConnectProcess.Start()

            Dim UnableConnectSR As StreamReader = UnableConnectProcess.StandardOutput

            Dim UnableConnectSW As StreamWriter = UnableConnectProcess.StandardInput
            If HostNameRadio.Checked = True Then
                UnableConnectSW.WriteLine("adb disconnect " & SafeArg(TextBox1.Text))
                UnableConnectSW.WriteLine("exit")

                Dim UnableConnectLine As String = Nothing
                ' adb's "No such device" reply is reported as such. Otherwise the echoed exit line
                ' is treated as a successful disconnect, since adb printed nothing recognised
                ' before it.
                Do While UnableConnectSR.EndOfStream = False
                    UnableConnectLine = UnableConnectSR.ReadLine
                    If UnableConnectLine.StartsWith("No such device ") Then
                        ShowMessage(Me.Text, LocalText("NoSuchDeviceVar", "No such device !"))
                        Exit Do
                    ElseIf UnableConnectLine.EndsWith("exit") Then
                        ShowMessage(Me.Text, LocalText("DisconnectedVar", "Disconnected"))
                        Exit Do
                    End If
                Loop
                UnableConnectProcess.WaitForExit()
            Else
                ' MAC mode disconnects the address MacConnect finds, on port 5555, as Connect does;
                ' IP mode uses the IP boxes.
                Dim ipAddress As String = If(MacRadio.Checked, MacAddressClass.MacConnect(MacText.Text), IpText1.Text & "." & IpText2.Text & "." & IpText3.Text & "." & IpText4.Text)
                Dim PortAddress As String = If(MacRadio.Checked, "5555", PortText.Text)
                PortAddress = PortAddress.Replace(" ", "")
                ' Builds "adb disconnect address:port" with the same address and port rules as
                ' Connect, so a disconnect targets exactly what Connect used.
                UnableConnectSW.WriteLine("adb disconnect " & SafeArg(ipAddress) & ":" & SafeArg(PortAddress))
                UnableConnectSW.WriteLine("exit")

                Dim UnableConnectLine As String = Nothing
                Do While UnableConnectSR.EndOfStream = False
                    UnableConnectLine = UnableConnectSR.ReadLine
                    If UnableConnectLine.StartsWith("No such device ") Then
                        ShowMessage(Me.Text, LocalText("NoSuchDeviceVar", "No such device !"))
                        Exit Do
                    ElseIf UnableConnectLine.EndsWith("exit") Then
                        ShowMessage(Me.Text, LocalText("DisconnectedVar", "Disconnected"))
                        Exit Do
                    End If
                Loop
                UnableConnectProcess.WaitForExit()
            End If
            UnableConnectProcess.Close()

        Else
            ShowMessage(Me.Text, LocalText("ConnectWaitVar", "Please wait"))
        End If


    End Sub


    Private Sub WirelessForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Black text means the user typed a host name; gray means the placeholder is showing, and
        ' that is saved as empty.
        If TextBox1.ForeColor = Color.Black Then
            My.Settings.HostName = TextBox1.Text
        Else
            My.Settings.HostName = ""
        End If

        ' Stored as "a.b.c.d:port". Load splits this format back into the five boxes.
        My.Settings.adbWireless = IpText1.Text & "." & IpText2.Text & "." & IpText3.Text & "." & IpText4.Text & ":" & PortText.Text
        If MacText.ForeColor = Color.Black Then
            My.Settings.MacAddress = MacText.Text
        Else
            My.Settings.MacAddress = ""
        End If
        ' ConnectMode is 1 for host name, 2 for MAC and 0 for IP. Load maps any other value to IP
        ' as well.
        If HostNameRadio.Checked = True Then
            My.Settings.ConnectMode = 1
        ElseIf MacRadio.Checked = True Then
            My.Settings.ConnectMode = 2
        Else
            My.Settings.ConnectMode = 0
        End If
        My.Settings.Save()
    End Sub

    Private Sub WirelessForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setting both size limits to the current size keeps the dialog fixed in size.
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size
        If Not IsNothing(Me.Owner) Then CenterToParent()

        Dim xmlDoc As New XmlDocument
        ' The language file is looked up on the drive that holds Windows, e.g. "C:" from Mid of
        ' Windir. A missing file leaves the designer texts in place.
        If My.Settings.Language <> Nothing And My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml") Then
            Try
                ' A load failure is swallowed. Every lookup below then throws and is caught, so
                ' the designer texts stay.
                xmlDoc.Load(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\Languages\" & My.Settings.Language & ".xml")
            Catch ex As Exception

            End Try
            ' Translations come from the child element named after this form, then from its child
            ' named after each control. A missing element throws a NullReferenceException, which
            ' is caught, leaving that control unchanged.
            For Each form As Control In Me.Controls
                If form.GetType = GetType(TableLayoutPanel) Then
                    For Each ctl As Control In form.Controls
                        Try
                            ctl.Text = xmlDoc.DocumentElement(Me.Name)(ctl.Name).InnerText
                        Catch ex As Exception

                        End Try
                    Next
                ElseIf form.GetType = GetType(MenuStrip) Then
                    ' Menu items are translated three levels deep beneath the top-level items;
                    ' ToolStripTextBox items are skipped because they cannot be treated as menu
                    ' items.
                    For i1 = 0 To MainMenuStrip.Items.Count - 1
                        If MainMenuStrip.Items(i1).GetType IsNot GetType(ToolStripTextBox) Then
                            Dim i2 As ToolStripMenuItem = MainMenuStrip.Items(i1)
                            Try
                                i2.Text = xmlDoc.DocumentElement(Me.Name)(i2.Name).InnerText
                            Catch ex As Exception

                            End Try
                            For i3 = 0 To i2.DropDownItems.Count - 1
                                If i2.DropDownItems(i3).GetType IsNot GetType(ToolStripTextBox) Then
                                    Dim i4 As ToolStripMenuItem = i2.DropDownItems(i3)
                                    Try
                                        i4.Text = xmlDoc.DocumentElement(Me.Name)(i4.Name).InnerText
                                    Catch ex As Exception

                                    End Try
                                    For Each i5 As ToolStripMenuItem In i4.DropDownItems
                                        Try
                                            i5.Text = xmlDoc.DocumentElement(Me.Name)(i5.Name).InnerText
                                        Catch ex As Exception

                                        End Try
                                        For Each i6 As ToolStripMenuItem In i5.DropDownItems
                                            Try
                                                i6.Text = xmlDoc.DocumentElement(Me.Name)(i6.Name).InnerText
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
                        form.Text = xmlDoc.DocumentElement(Me.Name)(form.Name).InnerText
                    Catch ex As Exception

                    End Try
                End If
            Next
            Try
                Me.Text = xmlDoc.DocumentElement(Me.Name)("FormTitle").InnerText
            Catch ex As Exception

            End Try
            ' Each VarNames entry becomes a grid row of (key, translated text). LocalText searches
            ' these rows for message and placeholder strings.
            For i1 = 0 To VarNames.Items.Count - 1
                Try
                    LocalLanguage.Rows.Add()
                    LocalLanguage.Item(0, LocalLanguage.Rows.Count - 1).Value = VarNames.Items(i1).ToString
                    LocalLanguage.Item(1, LocalLanguage.Rows.Count - 1).Value = xmlDoc.DocumentElement(Me.Name)(VarNames.Items(i1)).InnerText
                Catch ex As Exception

                End Try
            Next
        End If
        ' Both boxes are cleared first, so the placeholder logic below always sets their final
        ' text and color.
        TextBox1.Text = ""
        MacText.Text = ""
        If Not My.Settings.adbWireless = Nothing Then
            Dim Ip() As String = My.Settings.adbWireless.Replace(":", ".").Split(".")
            If Ip.Length > 4 Then
                IpText1.Text = Ip(0)
                IpText2.Text = Ip(1)
                IpText3.Text = Ip(2)
                IpText4.Text = Ip(3)
                PortText.Text = Ip(4)
            End If
        End If
        ' A saved value equal to the localized prompt is treated as empty, so the placeholder is
        ' not restored as if it were a real host name.
        If Not My.Settings.HostName = Nothing And Not My.Settings.HostName = LocalText("EnterHostNameVar", "Enter Your HostName") Then
            TextBox1.Text = My.Settings.HostName
            TextBox1.ForeColor = Color.Black
        Else
            TextBox1.ForeColor = Color.Gray
            TextBox1.Text = LocalText("EnterHostNameVar", "Enter Your HostName")
        End If
        If Not My.Settings.MacAddress = Nothing And Not My.Settings.MacAddress = LocalText("EnterMacAddressVar", "Enter Your Device Mac Address") Then
            MacText.Text = My.Settings.MacAddress
            MacText.ForeColor = Color.Black
        Else
            MacText.ForeColor = Color.Gray
            MacText.Text = LocalText("EnterMacAddressVar", "Enter Your Device Mac Address")
        End If
        ' Each branch sets all three radios explicitly, so exactly one mode is selected after
        ' Load.
        If My.Settings.ConnectMode = 1 Then
            HostNameRadio.Checked = True
            IpRadio.Checked = False
            MacRadio.Checked = False
        ElseIf My.Settings.ConnectMode = 2 Then
            HostNameRadio.Checked = False
            IpRadio.Checked = False
            MacRadio.Checked = True
        Else
            HostNameRadio.Checked = False
            IpRadio.Checked = True
            MacRadio.Checked = False
        End If
        If My.Settings.AutoConnect Then
            ' Setting Checked here fires CheckBox1_CheckedChanged when the value changes, which
            ' saves the same value back.
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub


    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        ' Only the gray placeholder is cleared on focus; black text equal to the prompt is left
        ' alone.
        If TextBox1.Text = LocalText("EnterHostNameVar", "Enter Your HostName") And TextBox1.ForeColor = Color.Gray Then
            TextBox1.ForeColor = Color.Black
            TextBox1.Text = Nothing
        End If
    End Sub

    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        ' Leaving the box empty restores the gray placeholder; any typed text is shown black,
        ' which FormClosing treats as real input.
        If TextBox1.Text = Nothing Then
            TextBox1.ForeColor = Color.Gray
            TextBox1.Text = LocalText("EnterHostNameVar", "Enter Your HostName")
        Else
            TextBox1.ForeColor = Color.Black
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            ' The choice is saved at once rather than on close.
            My.Settings.AutoConnect = True
            My.Settings.Save()
        Else
            My.Settings.AutoConnect = False
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Linear search of the LocalLanguage grid for the first row whose key matches. Without a
    ''' match, for instance before Load has filled the grid, the given default text is returned.
    ''' </summary>
    Private Function LocalText(VarName As String, OriginalText As String)
        For i7 = 0 To LocalLanguage.Rows.Count - 1
            If LocalLanguage.Item(0, i7).Value = VarName Then Return LocalLanguage.Item(1, i7).Value
        Next
        Return OriginalText
    End Function

    Private Sub ShowMessage(formTitle As String, MessageBody As String)
        ' Closing the shared MessageForm first lets ShowDialog be called even if it is already
        ' open. It then mirrors this form's right-to-left setting and shows modally with this form
        ' as owner.
        MessageForm.Close()
        MessageForm.RightToLeft = Me.RightToLeft
        MessageForm.Tag = "0,Wireless"
        MessageForm.Text = formTitle
        MessageForm.MessageBody.Text = MessageBody
        MessageForm.ShowDialog(Me)
    End Sub

    Private Function SafeArg(value As String) As String
        ' Nothing becomes an empty string. Other input is filtered character by character, e.g.
        ' "my host;&x" becomes "myhostx".
        If value Is Nothing Then Return ""
        Dim result As New System.Text.StringBuilder
        For Each ch As Char In value
            ' Char.IsLetterOrDigit also accepts non-ASCII letters and digits, so those pass
            ' through as well.
            If Char.IsLetterOrDigit(ch) Or ch = "."c Or ch = "-"c Or ch = ":"c Or ch = "_"c Then result.Append(ch)
        Next
        Return result.ToString
    End Function

    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles MacText.LostFocus
        ' Same placeholder handling as TextBox1_LostFocus, using the MAC prompt.
        If MacText.Text = Nothing Then
            MacText.ForeColor = Color.Gray
            MacText.Text = LocalText("EnterMacAddressVar", "Enter Your Device Mac Address")
        Else
            MacText.ForeColor = Color.Black
        End If
    End Sub

    Private Sub TextBox2_GotFocus(sender As Object, e As EventArgs) Handles MacText.GotFocus
        ' Same placeholder clearing as TextBox1_GotFocus, using the MAC prompt.
        If MacText.Text = LocalText("EnterMacAddressVar", "Enter Your Device Mac Address") And MacText.ForeColor = Color.Gray Then
            MacText.ForeColor = Color.Black
            MacText.Text = Nothing
        End If
    End Sub

    Private Sub MacText_TextChanged(sender As Object, e As EventArgs) Handles MacText.TextChanged

    End Sub

    Private Sub PortText_TextChanged(sender As Object, e As EventArgs) Handles PortText.TextChanged, IpText1.TextChanged, IpText2.TextChanged, IpText3.TextChanged, IpText4.TextChanged
        ' Focus moves to the next box when the focused octet box reaches 3 characters; the fourth
        ' box moves on to PortText. Only the focused box is checked, so text set in Load does not
        ' move focus.
        If IpText1.Focused Then
            If IpText1.TextLength = 3 Then IpText2.Focus()
        ElseIf IpText2.Focused Then
            If IpText2.TextLength = 3 Then IpText3.Focus()
        ElseIf IpText3.Focused Then
            If IpText3.TextLength = 3 Then IpText4.Focus()
        ElseIf IpText4.Focused Then
            If IpText4.TextLength = 3 Then PortText.Focus()
        End If
    End Sub
End Class
