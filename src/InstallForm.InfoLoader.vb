' Reads package details from queued APK files and picks the adb device to talk to. The InfoLoader
' worker takes the row at the head of GetInfoList and puts its APK into a temp file, copying a
' local file or pulling one from the phone with adb. It then runs aapt badging through cmd.exe and
' parses the package name, label, version and icon path into form fields. The completion handler
' runs on the UI thread and writes those fields into the grid row. It also extracts the icon from
' the APK zip, dequeues the row and calls PrepareInstallRun while rows remain. ConnectDevice
' settles deviceSerial, asking the user when several devices answer, and reports the link type
' through _updateConnectionHandler.
Option Explicit On
Option Strict Off

Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports System.Text
Imports System.IO
Imports ApkOrganize.DeviceClass



Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by the worker's parse loop and read by ApplyPackageInfo once the worker completes;
    ''' cleared at the start of every DoWork run so values from a previous row do not leak.
    ''' </summary>
    Dim _iconName As String
    Dim _appLabel As String

    Public Delegate Sub UpdateStatusDelegate(ByVal CurrentIndex As Integer, ByVal Task As String)

    Public Delegate Sub UpdateDataGridDelegate(ByVal Colndex As Integer, ByVal RowIndex As Integer, ByVal Value As String)

    Public Delegate Sub ShowFormDDelegate(ByVal Name As String, ByVal Package As String, ByVal Version As String)

    Public Delegate Sub ButtonEnableDelegate(ByVal Valu As Boolean)

    ''' <summary>
    ''' The calls through _updateConnectionHandler pass a state key ("connected" or "disconnect")
    ''' and display text, matching this two-string signature.
    ''' </summary>
    Public Delegate Sub UpdateConnectionDelegate(ByVal Status As String, ByVal Text As String)

    ''' <summary>
    ''' Returns True only when deviceSerial ends up non-empty. Passing True clears the remembered
    ''' serial and name, so a device must be found or chosen again.
    ''' </summary>
    Private Function ConnectDevice(ByVal e As Boolean) As Object
        If e = True Then
            deviceSerial = ""
            deviceName = ""
        End If
        DeviceSelectForm.Close()
        If StartForm.RTL.Checked = True Then DeviceSelectForm.RightToLeft = RightToLeft.Yes
        Dim devices As New List(Of device)
        Dim contry As Boolean = False
' Polls ConnectionCheck up to three times, pumping UI messages between tries, and stops early once
' any device answers.
lb:     For i = 1 To 3
            devices = ConnectionCheck()
            If devices.Any Then Exit For
            Application.DoEvents()
        Next
        If devices.Any = False Then
            ' Auto-connect over Wi-Fi is tried at most once: contry is set before jumping back to
            ' the polling loop, so a second empty result falls through to the error message.
            If My.Settings.AutoConnect = True And contry = False Then
                Dim ip As String = ""
                ip = My.Settings.adbWireless
                Dim val As Boolean = Connect(ip)
                contry = True
                GoTo lb
            End If
            ShowMessageDialog(Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & vbCrLf & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
            Invoke(_updateConnectionHandler, "disconnect", "disconnect")
            Return False
        End If
        ' With several devices, one row per device is added to the selector grid; the tooltip
        ' always holds the serial, and the cell shows the device name when enabled and known,
        ' otherwise the serial.
        If devices.Count > 1 Then
            Dim device As New device
            If Not deviceSerial = "" Then
                device.Serial = deviceSerial
                If deviceSerial.Contains(":") Then device.ConnectType = "wifi" Else device.ConnectType = "usb"
            End If
            If Not IsNothing(device) Then
                If Not devices.Contains(device) Then
                    For Each device In devices
                        DeviceSelectForm.DeviceGrid.Rows.Add()
                        DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).ToolTipText = device.Serial
                        If My.Settings.showDeviceName Then
                            Dim deviceLabel As String = GetDeviceName(device.Serial)
                            If deviceLabel = "" Then DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = device.Serial Else DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = deviceLabel
                        Else
                            DeviceSelectForm.DeviceGrid(0, DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = device.Serial
                        End If

                        Application.DoEvents()
                    Next

                    DeviceSelectForm.ShowDialog()
                    ' deviceSerial is read back after the modal selector closes; if it is still
                    ' empty, the connection is treated as failed.
                    If deviceSerial = "" Then
                        ShowMessageDialog(Text, GetLocalizedText("DeviceNotFoundVar", "Device not found !") & vbCrLf & GetLocalizedText("ConnectPhoneVar", "Please connect your device"))
                        Invoke(_updateConnectionHandler, "disconnect", "disconnect")
                        Return False
                    End If

                End If
            End If

        Else
            Dim dev As device
            dev = devices.Item(0)
            deviceSerial = dev.Serial
        End If

        If IsNothing(devices) Then
            Invoke(_updateConnectionHandler, "disconnect", "disconnect")

        ElseIf deviceSerial.Contains(":") Then
            Invoke(_updateConnectionHandler, "connected", GetLocalizedText("WifiConnectedVar", "Connected via Wi-Fi"))

        Else
            Invoke(_updateConnectionHandler, "connected", GetLocalizedText("USBConnectedVar", "Connected via USB"))
        End If

        If deviceSerial = "" Then Return False Else Return True

    End Function

    ''' <summary>
    ''' Clicking the Version menu item opens the three submenus at once.
    ''' </summary>
    Private Sub ShowMenuDropDowns(ByVal e As Object, ByVal o As EventArgs) Handles VersionToolStripMenuItem.Click
        ModeToolStripMenuItem.ShowDropDown()
        UninstallerToolStripMenuItem.ShowDropDown()
        WithLabelNameToolStripMenuItem.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Runs on the worker thread. Row index comes from the first GetInfoList item, and column 1's
    ''' tooltip holds the APK source path.
    ''' </summary>
    Private Sub ExtractPackageInfo(ByVal e As Object, ByVal o As System.ComponentModel.DoWorkEventArgs) Handles InfoLoader.DoWork
        _connectedDevice = Nothing
        _iconName = Nothing
        _searchText = Nothing
        _appLabel = Nothing
        Dim cmdProcess1 As New Process
        Dim outputList1 As New List(Of String)
        cmdProcess1.StartInfo.CreateNoWindow = True
        cmdProcess1.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        cmdProcess1.StartInfo.WorkingDirectory = My.Settings.ADBpath
        cmdProcess1.StartInfo.RedirectStandardInput = True
        cmdProcess1.StartInfo.RedirectStandardOutput = True
        cmdProcess1.StartInfo.StandardOutputEncoding = Encoding.UTF8
        cmdProcess1.StartInfo.UseShellExecute = False
        ' Mid(Windir, 1, 2) yields the drive, for example "C:" from "C:\Windows". The old temp.apk
        ' is deleted first so a failed copy or pull cannot leave the previous package to be
        ' parsed.
        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") Then My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
        If DataGridView1(1, GetInfoList.Items.Item(0)).ToolTipText.StartsWith("Phone/") Then
            cmdProcess1.Close()
            cmdProcess1.Start()
            Dim strout1 As StreamReader = cmdProcess1.StandardOutput
            Dim strin1 As StreamWriter = cmdProcess1.StandardInput
            ' Strips "Phone" to get the device path, for example "Phone/sdcard/a.apk" becomes
            ' "/sdcard/a.apk".
            Dim remotePath As String = DataGridView1(1, GetInfoList.Items.Item(0)).ToolTipText.Replace("Phone", "")
            ' Paths containing a double quote are not pulled, so temp.apk stays absent and parsing
            ' below is skipped.
            If Not remotePath.Contains("""") Then
                strin1.WriteLine("adb -s " & deviceSerial & " pull """ & remotePath & """ """ & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk" & """")
            End If
            strin1.WriteLine("exit")

            ' Output is drained to the end before WaitForExit so the child cannot block on a full
            ' stdout pipe.
            While Not strout1.EndOfStream
                strout1.ReadLine()
            End While
            cmdProcess1.WaitForExit()
            cmdProcess1.Close()
        Else
            If My.Computer.FileSystem.FileExists(DataGridView1(1, GetInfoList.Items.Item(0)).ToolTipText) Then
                Try

                    My.Computer.FileSystem.CopyFile(DataGridView1(1, GetInfoList.Items.Item(0)).ToolTipText, Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk", True)

                Catch ex As Exception
                End Try

            End If
        End If


        If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") Then
            cmdProcess1.Close()
            cmdProcess1.Start()
            Dim strin1 As StreamWriter = cmdProcess1.StandardInput
            Dim strout1 As StreamReader = cmdProcess1.StandardOutput

            strin1.WriteLine("aapt d badging """ & Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk""")
            strin1.WriteLine("exit")

            ' Skips the lines cmd.exe prints before the aapt output begins.
            strout1.ReadLine()
            strout1.ReadLine()
            strout1.ReadLine()

            While Not strout1.EndOfStream

                Dim line1 As String = strout1.ReadLine
                ' An empty line also compares equal to Nothing in VB, so the first blank line ends
                ' parsing.
                If line1 = Nothing Then Exit While
                ' Keeps only the first match. For "application: label='Foo' icon='res/a.png'" the
                ' text after icon=' is "res/a.png'", and dropping the last character gives
                ' "res/a.png".
                If InStr(line1, "icon='") > 0 Then
                    If _iconName = Nothing Then
                        _iconName = Mid(line1, InStr(line1, "icon='") + 6)
                        _iconName = Mid(_iconName, 1, _iconName.Length - 1)
                    End If


                End If

                ' From "package: name='com.x' versionCode='1' ..." the prefix is removed and text
                ' up to the next quote is kept, giving "com.x".
                If line1.StartsWith("package: name='") Then
                    _connectedDevice = line1.Replace("package: name='", "")
                    _connectedDevice = Mid(_connectedDevice, 1, InStr(_connectedDevice, "'") - 1)
                End If
                ' Every line containing versionName=' overwrites the value, so the last such line
                ' wins.
                If InStr(line1, "versionName='") > 0 Then
                    _searchText = Mid(line1, InStr(line1, "versionName='") + 13)
                    _searchText = Mid(_searchText, 1, InStr(_searchText, "'") - 1)
                End If


                If line1.StartsWith("application-label:'") Then
                    _appLabel = line1.Replace("application-label:'", "")
                    _appLabel = Mid(_appLabel, 1, _appLabel.Length - 1)
                End If
            End While

            cmdProcess1.Close()
        End If
    End Sub


    ''' <summary>
    ''' Runs on the UI thread after DoWork. Columns 2 to 5 receive the package name, label, version
    ''' and size, and only when a package name was parsed.
    ''' </summary>
    Private Sub ApplyPackageInfo(ByVal e As Object, ByVal o As System.ComponentModel.RunWorkerCompletedEventArgs) Handles InfoLoader.RunWorkerCompleted
        _isBusy = False

        If Not IsNothing(_connectedDevice) Then
            DataGridView1(2, GetInfoList.Items.Item(0)).Value = _connectedDevice
            DataGridView1(3, GetInfoList.Items.Item(0)).Value = _appLabel
            DataGridView1(4, GetInfoList.Items.Item(0)).Value = _searchText
            ' The size is taken from the temp copy for phone sources and from the original file
            ' otherwise.
            DataGridView1(5, GetInfoList.Items.Item(0)).Value = FormatFileSize(My.Computer.FileSystem.GetFileInfo(If(DataGridView1(1, GetInfoList.Items.Item(0)).ToolTipText.StartsWith("Phone/"), Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk", DataGridView1(1, GetInfoList.Items.Item(0)).ToolTipText)).Length.ToString)
            Try

                If My.Computer.FileSystem.DirectoryExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res") Then My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res", FileIO.DeleteDirectoryOption.DeleteAllContents)
                ' Stops icon extraction if the icon path would resolve outside the working folder;
                ' any failure in this block is swallowed, leaving the row without an icon.
                If Not IsInsideFolder(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\", _iconName) Then Exit Try
                Using zip As ZipFile = ZipFile.Read(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
                    ' Extracts just the entry matching the icon's file name within its zip
                    ' directory, recreating that directory under the working folder.
                    zip.ExtractSelectedEntries(Path.GetFileName(_iconName), Path.GetDirectoryName(_iconName), Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\", ExtractExistingFileAction.OverwriteSilently)
                End Using
                If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" & _iconName) Then
                    Dim img As Image

                    Using iconStream As Stream = File.OpenRead(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\" & _iconName)
                        Using srcImg As Image = Image.FromStream(iconStream)
                            ' Copying into a new Bitmap lets the source image and file stream
                            ' close, which Image.FromStream would otherwise need open for the
                            ' image's lifetime.
                            img = New Bitmap(srcImg)
                        End Using
                    End Using


                    DataGridView1(0, GetInfoList.Items.Item(0)).Value = img

                    My.Computer.FileSystem.DeleteDirectory(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\res", FileIO.DeleteDirectoryOption.DeleteAllContents)

                End If
            Catch ex As Exception

            End Try

        End If

        ' Dequeues the processed row whether or not parsing succeeded, so the queue always
        ' advances.
        GetInfoList.Items.RemoveAt(0)

        If GetInfoList.Items.Count > 0 Then PrepareInstallRun()

    End Sub

    ''' <summary>
    ''' Returns False for a null or empty path. A trailing separator is forced on the base, so
    ''' "C:\work2\x" does not pass as inside "C:\work". For "res/a.png" the full path is
    ''' "C:\work\res\a.png", which passes; "..\x.png" resolves to "C:\x.png" and fails.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal relativePath As String) As Boolean
        If String.IsNullOrEmpty(relativePath) Then Return False
        Dim basePath As String = Path.GetFullPath(baseFolder)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath &= Path.DirectorySeparatorChar.ToString()
        Dim fullPath As String = Path.GetFullPath(Path.Combine(basePath, relativePath))
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
