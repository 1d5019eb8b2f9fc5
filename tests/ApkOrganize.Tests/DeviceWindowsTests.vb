''' <summary>
''' Drives the device windows and DeviceClass against phones built as folders under the PHONE_HOME
''' directory. Phones rebuilds that tree for a test: each phone gets sdcard and system folders, a
''' build.prop naming it, and a phone.conf of key=value lines such as usb, wifi, mac and ls that set
''' how the phone is reached and listed. Modal windows are dealt with by WinForms timers whose Tick
''' still fires while ShowDialog's loop runs: Answer reads and closes a MessageForm, and inline
''' timers pick a device row or capture the text of a log or help window. Raise and reflection call
''' protected or private handlers in place of focus, clicks and double-clicks, and Serials turns
''' ConnectionCheck's result into "serial/type" strings for assertions. Tests call StartProgram
''' before Phones, and reset DeviceClass.deviceSerial afterwards so the next test starts with no
''' chosen device.
''' </summary>
Public Class DeviceWindowsTests
    ''' <summary>Replaces the stand-in phones: each entry is a serial and its phone.conf lines; build.prop names it "Acme serial".</summary>
    Friend Shared Sub Phones(ParamArray phones As String()())
        ' The whole home folder is deleted first, so phones written for an earlier test do not
        ' show up in this one's device list.
        Dim home = Environment.GetEnvironmentVariable("PHONE_HOME")
        If Directory.Exists(home) Then Directory.Delete(home, True)
        For Each p In phones
            Directory.CreateDirectory(Path.Combine(home, p(0), "fs", "sdcard"))
            Directory.CreateDirectory(Path.Combine(home, p(0), "fs", "system"))
            File.WriteAllLines(Path.Combine(home, p(0), "phone.conf"), p.Skip(1))
            ' The system folder made above must exist before WriteAllText, which does not create
            ' folders. The manufacturer and model written here, joined by a space, are the name
            ' GetDeviceName and the device picker show.
            File.WriteAllText(Path.Combine(home, p(0), "fs", "system", "build.prop"), "ro.product.manufacturer=Acme" & vbLf & "ro.product.model=" & p(0) & vbLf)
        Next
    End Sub

    ''' <summary>Does the click, closes the modal MessageForm it opens and gives back the message shown.</summary>
    Private Shared Function Answer(click As Action) As String
        Dim shown As String = Nothing
        ' The timer is started before the click, because the click blocks inside the dialog's
        ' ShowDialog until the dialog is closed. Only its ticks can read and close it from within
        ' that loop.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If AppForms.MessageForm.Visible Then
                                   shown = AppForms.MessageForm.MessageBody.Text
                                   AppForms.MessageForm.Close()
                               End If
                           End Sub
        t.Start()
        click()
        t.Stop()
        ' Gives back Nothing when no MessageForm became visible before the click returned.
        Return shown
    End Function

    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        ' GetMethod with NonPublic and Instance on the control's own type also finds protected
        ' On... methods inherited from Control, so this raises the event as the control itself
        ' would.
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Function Serials() As String()
        Return CType(DeviceClass.ConnectionCheck(), List(Of DeviceClass.device)).Select(Function(d) d.Serial & "/" & d.ConnectType).ToArray()
    End Function

    <Fact>
    Public Sub WirelessConnectsDisconnectsFindsByMacAndReopensWithSavedValues()
        OnUi(Sub()
                 StartProgram()
                 Phones({"wifiphone", "usb=no", "wifi=127.0.0.1:5555", "mac=aa:bb:cc:dd:ee:01"})
                 Dim form = AppForms.WirelessForm
                 form.Show()
                 form.IpRadio.Checked = True
                 form.IpText1.Text = "127" : form.IpText2.Text = "0" : form.IpText3.Text = "0" : form.IpText4.Text = "1" : form.PortText.Text = "5555"
                 Assert.Equal("Connected", Answer(AddressOf form.Button1.PerformClick))
                 Assert.Equal({"127.0.0.1:5555/wifi"}, Serials())
                 Assert.Equal("Disconnected", Answer(AddressOf form.Button3.PerformClick))
                 Assert.Empty(Serials())
                 form.PortText.Text = "5556"
                 ' No phone answers on port 5556, so connecting by the IP boxes fails with the
                 ' message and nothing is listed.
                 Assert.Equal("Unable to connect!", Answer(AddressOf form.Button1.PerformClick))
                 ' Typing into a box focuses it first, which clears its gray hint.
                 For Each box In {form.TextBox1, form.MacText}
                     Raise(box, "OnGotFocus", EventArgs.Empty)
                 Next
                 form.TextBox1.Text = "phone.local"
                 form.MacRadio.Checked = True
                 form.MacText.Text = "aa:bb:cc:dd:ee:01"
                 ' MAC mode reaches the phone at 5555 although the port box still reads 5556, so
                 ' it finds the device by its MAC instead of the boxes.
                 Assert.Equal("Connected", Answer(AddressOf form.Button1.PerformClick))
                 Assert.Equal({"127.0.0.1:5555/wifi"}, Serials())
                 ' In MAC mode Disconnect drops the device found by its MAC, not the IP boxes' address.
                 Assert.Equal("Disconnected", Answer(AddressOf form.Button3.PerformClick))
                 Assert.Empty(Serials())
                 Assert.Equal("Connected", Answer(AddressOf form.Button1.PerformClick))
                 ' Button2 closes the form while the device from the last connect is still
                 ' connected.
                 form.Button2.PerformClick()
                 ' Reopened twice: values restored by one opening must be saved again by its closing.
                 For i = 1 To 2
                     form = AppForms.WirelessForm
                     form.Show()
                     ' The values last typed are the ones saved, including the port 5556 that
                     ' failed to connect.
                     Assert.Equal({"phone.local", "aa:bb:cc:dd:ee:01", "127", "1", "5556"}, {form.TextBox1.Text, form.MacText.Text, form.IpText1.Text, form.IpText4.Text, form.PortText.Text})
                     Assert.True(form.MacRadio.Checked)
                     form.Button2.PerformClick()
                 Next
                 ' Disconnect returns True here, which shows that closing and reopening the form
                 ' did not drop the connection.
                 Assert.True(DeviceClass.Disconnect("127.0.0.1:5555"))
             End Sub)
    End Sub

    <Fact>
    Public Sub DeviceClassConnectsByAddressAndNamesTheDevice()
        OnUi(Sub()
                 StartProgram()
                 ' The USB phone has an empty phone.conf and is still listed as usb, so a phone
                 ' with no keys is reached over USB.
                 Phones({"usbphone"}, {"wifiphone", "usb=no", "wifi=127.0.0.1:5555"})
                 Assert.True(DeviceClass.Connect("127.0.0.1:5555"))
                 ' No phone listens on 5557, so Connect gives False and the list stays at two
                 ' devices, USB first.
                 Assert.False(DeviceClass.Connect("127.0.0.1:5557"))
                 Assert.Equal({"usbphone/usb", "127.0.0.1:5555/wifi"}, Serials())
                 If Directory.Exists("/C/ProgramData/ZENMEVEL/fastPush") Then Directory.Delete("/C/ProgramData/ZENMEVEL/fastPush", True)
                 ' The name comes from wifiphone's build.prop, the manufacturer and model joined
                 ' by a space.
                 Assert.Equal("Acme wifiphone", DeviceClass.GetDeviceName("127.0.0.1:5555"))
                 DeviceClass.Disconnect("127.0.0.1:5555")
             End Sub)
    End Sub

    <Fact>
    Public Sub DeviceSelectListsTwoPhonesByNameAndTheChosenSerialIsUsed()
        OnUi(Sub()
                 StartProgram()
                 Phones({"phoneA"}, {"phoneB"})
                 ' With showDeviceName on, the picker shows names, while each row's tooltip keeps
                 ' the serial, as the captured "name/serial" pairs show.
                 Settings.showDeviceName = True
                 ' Cleared first, so getdeviceSerial has to ask through DeviceSelectForm instead
                 ' of reusing a serial set earlier.
                 DeviceClass.deviceSerial = ""
                 Dim names As String() = Nothing
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        Dim grid = AppForms.DeviceSelectForm.DeviceGrid
                                        If Not AppForms.DeviceSelectForm.Visible Then Return
                                        ' The timer stops on its first visible tick, so it picks a
                                        ' row once and does not act on a later DeviceSelectForm.
                                        t.Stop()
                                        names = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value) & "/" & r.Cells(0).ToolTipText).ToArray()
                                        grid.ClearSelection()
                                        ' Row 1 is phoneB; the serial getdeviceSerial stores
                                        ' afterwards must be the selected row's serial, not the
                                        ' first row's.
                                        grid.Rows(1).Selected = True
                                        AppForms.DeviceSelectForm.okBTN.PerformClick()
                                    End Sub
                 t.Start()
                 ' Blocks in the modal picker until the timer's OK click closes it.
                 DeviceClass.getdeviceSerial("", AppForms.MainForm)
                 Assert.Equal({"Acme phoneA/phoneA", "Acme phoneB/phoneB"}, names)
                 Assert.Equal("phoneB", DeviceClass.deviceSerial)
                 DeviceClass.deviceSerial = ""
             End Sub)
    End Sub

    <Fact>
    Public Sub ExploreConnectsListsTheSdcardAndASubFolderAndAddsTheApksToInstall()
        OnUi(Sub()
                 StartProgram()
                 ' Only on Wi-Fi: the explorer connects it by the saved address first.
                 Phones({"explorephone", "usb=no", "wifi=127.0.0.1:5555"})
                 ' ConnectMode 0 with this address is what the explorer connects to before listing
                 ' the phone.
                 Settings.ConnectMode = 0 : Settings.adbWireless = "127.0.0.1:5555"
                 Dim download = Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "explorephone", "fs", "sdcard", "Download")
                 Directory.CreateDirectory(Path.Combine(download, "Old"))
                 TestApk.Make(download, "Notes.apk", "org.example.notes", "Notes", "1.0", "1")
                 TestApk.Make(download, "Clock.apk", "org.example.clock", "Clock", "1.0", "1")
                 ' The row count is taken first because InstallForm's grid may already hold rows;
                 ' the added files are expected right after them.
                 Dim grid = AppForms.InstallForm.DataGridView1, rows = grid.Rows.Count
                 Dim form = AppForms.ExploreForm
                 ' The "Install" tag sends addBTN's files to InstallForm's grid, as the row checks
                 ' below confirm.
                 form.Tag = "Install"
                 form.Show()
                 ' Selects a folder and calls the form's private double-click handler with the
                 ' list as sender, as a real double-click would.
                 Dim open = Sub(folder As String)
                                form.FolderList.SelectedItem = folder
                                form.GetType().GetMethod("FolderList_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form.FolderList, EventArgs.Empty})
                            End Sub
                 Assert.Contains("sdcard", form.FolderList.Items.Cast(Of String))
                 open("sdcard")
                 ' Inside a folder, "..." comes first, followed by the subfolders; sdcard holds
                 ' only Download.
                 Assert.Equal({"...", "Download"}, form.FolderList.Items.Cast(Of String))
                 open("Download")
                 Assert.Equal({"...", "Old"}, form.FolderList.Items.Cast(Of String))
                 ' APK files are listed by name without extension, Clock before Notes, and apart
                 ' from the folder list.
                 Assert.Equal({"Clock", "Notes"}, form.FileList.Items.Cast(Of String))
                 form.addBTN.PerformClick()
                 Assert.Equal(rows + 2, grid.Rows.Count)
                 ' Added rows carry the phone path in the tooltip, with a "Phone" prefix in place
                 ' of a local drive path.
                 Assert.Equal({"Phone/sdcard/Download/Clock.apk", "Phone/sdcard/Download/Notes.apk"}, {grid.Item(1, rows).ToolTipText, grid.Item(1, rows + 1).ToolTipText})
                 AppForms.InstallForm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ExploreFallsBackToLsFOnAnOldPhone()
        OnUi(Sub()
                 StartProgram()
                 ' With "ls=toolbox" the phone's listing differs, yet the folder list must come
                 ' out the same as on a newer phone.
                 Phones({"oldphone", "ls=toolbox"})
                 Directory.CreateDirectory(Path.Combine(Environment.GetEnvironmentVariable("PHONE_HOME"), "oldphone", "fs", "sdcard", "Download"))
                 Dim form = AppForms.ExploreForm
                 form.Tag = "Install"
                 form.Show()
                 form.FolderList.SelectedItem = "sdcard"
                 form.GetType().GetMethod("FolderList_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form.FolderList, EventArgs.Empty})
                 Assert.Equal({"...", "Download"}, form.FolderList.Items.Cast(Of String))
                 form.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub AboutChangeLogAndHelpOpenWithTheirTexts()
        OnUi(Sub()
                 StartProgram()
                 Settings.Language = "Persian"
                 Dim about = AppForms.AboutForm
                 about.Show()
                 ' The translation line begins with the chosen language's name.
                 Assert.StartsWith("Persian : ", about.TranslateInfo.Text)
                 Dim notice As String = Nothing
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        ' One timer covers both windows: it records the visible
                                        ' one's text and closes it, so a blocking ShowDialog
                                        ' returns.
                                        If AppForms.ChangeLogForm.Visible Then notice = AppForms.ChangeLogForm.ChangeLogBox.Text : AppForms.ChangeLogForm.Close()
                                        If AppForms.HelpForm.Visible Then notice = AppForms.HelpForm.Tag & "|" & AppForms.HelpForm.HelpTXT.Text : AppForms.HelpForm.Close()
                                    End Sub
                 t.Start()
                 ' Clicking this licence label opens the change-log window holding the DotNetZip
                 ' notice text.
                 Raise(about.ViewLicence2LBL, "OnClick", EventArgs.Empty)
                 Assert.Equal(ApkOrganize.AppResources.DotNetZipNotice, notice)
                 about.Close()
                 Settings.Language = "English"
                 ' With the tag and the saved change log both empty, the window shows the full
                 ' change log and then stores a value in Settings.ChangeLog.
                 AppForms.ChangeLogForm.Tag = "" : Settings.ChangeLog = ""
                 AppForms.ChangeLogForm.ShowDialog()
                 Assert.Equal(ApkOrganize.AppResources.ChangeLog, notice)
                 Assert.False(String.IsNullOrEmpty(Settings.ChangeLog))
                 ' The help window's Tag names the topic, "Backup Help"; its text box is expected
                 ' to be empty.
                 AppForms.BackupForm.HelpToolStripMenuItem.PerformClick()
                 t.Stop()
                 Assert.Equal("Backup Help|", notice)
             End Sub)
    End Sub

    <Fact>
    Public Sub DeveloperMessageAndUpdateShowTheServedXml()
        OnUi(Sub()
                 StartProgram()
                 Dim www = Path.GetDirectoryName(GetType(DeviceWindowsTests).Assembly.Location)
                 ' Climbs from the test assembly's folder until a folder holding "stubs" is found,
                 ' trimming a trailing "/" so GetDirectoryName moves up one level each time.
                 Do Until Directory.Exists(Path.Combine(www, "stubs"))
                     www = Path.GetDirectoryName(www.TrimEnd("/"c))
                 Loop
                 Directory.CreateDirectory(ProgramData & "/Message")
                 For Each name In {"Message.xml", "Update.xml"}
                     ' Both XML files are copied over any earlier copies, so each run starts from
                     ' the same message and update data.
                     File.Copy(Path.Combine(www, "stubs", "server", "www", name), ProgramData & "/Message/" & name, True)
                 Next
                 Dim update = AppForms.UpdateForm
                 update.Show()
                 Assert.Equal("Version 1.1.0 is available.", update.Controls("updateLBL").Text)
                 CType(update.Controls("dontUpdateCHK"), CheckBox).Checked = True
                 ' Ticking the box stores the offered version at once, before the form is closed.
                 Assert.Equal("1.1.0", Settings.DontUpdate)
                 update.Close()
                 Dim message = AppForms.DevMessageForm
                 message.Show()
                 ' The message's title goes to the form's Tag, and its width, 360, is applied to
                 ' the form.
                 Assert.Equal({"Welcome message 1", "360"}, {message.Tag, message.Width.ToString()})
                 Assert.StartsWith("Thank you", message.Controls("messageLBL").Text)
                 CType(message.Controls("okBTN"), Button).PerformClick()
                 ' Pressing OK deletes Message.xml, so the same message is not shown again.
                 Assert.False(File.Exists(ProgramData & "/Message/Message.xml"))
             End Sub)
    End Sub
End Class
