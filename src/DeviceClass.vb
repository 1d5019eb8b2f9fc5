Imports System.IO
Imports System.Text
Public Class DeviceClass
    ''' <summary>
    ''' Working directory for the cmd instances in this class except CheckInstall and LaunchAPK,
    ''' which use My.Settings.ADBpath; a bare "adb" resolves against it because cmd searches its
    ''' current directory first. It must be set before any call here. ListOfFolders and ListOfFiles
    ''' filter prompt lines using My.Settings.ADBpath, so the two values should name the same
    ''' folder.
    ''' </summary>
    Public Shared adbPath As String
    ''' <summary>
    ''' getdeviceSerial's parameter of the same name shadows this field, so that method neither
    ''' reads nor writes it.
    ''' </summary>
    Public Shared deviceSerial As String = ""

    Public Shared deviceName As String = ""

    Public Structure device
        Dim Serial As String
        Dim ConnectType As String
    End Structure


    ''' <summary>
    ''' Returns a List(Of device), typed Object because no return type is declared, built from "adb
    ''' devices". Only lines ending with the state "device" are kept, so the "List of devices
    ''' attached" header and devices reported offline or unauthorized are left out. An empty list
    ''' means no ready device.
    ''' </summary>
    Public Shared Function ConnectionCheck()
        Dim DevList As New List(Of device)
        Dim processKill As New Process()
        With processKill
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processKill.StandardOutput
        Dim processInput As StreamWriter = processKill.StandardInput
        ' The first instance only has its input closed; Close then releases the component and
        ' Start launches a fresh cmd with the same StartInfo. The streams are fetched again just
        ' below because the old readers belong to the released instance.
        processInput.Close()
        processKill.Close()
        processKill.Start()
        processOutput = processKill.StandardOutput
        processInput = processKill.StandardInput
        With processInput
            ' Writing "exit" after the command makes cmd end once adb returns, which closes
            ' stdout, so EndOfStream eventually turns True and the loop cannot wait forever.
            .WriteLine("adb " & "devices")
            .WriteLine("exit")
        End With
        While Not processOutput.EndOfStream
            Dim output As String = processOutput.ReadLine()
            Dim dev As device
            ' A line such as "emulator-5554<TAB>device" matches. Removing "device" and trimming
            ' leaves "emulator-5554", since Trim also drops the tab, and it is typed "usb" because
            ' it has no colon.
            If output.EndsWith("device") Then
                output = output.Replace("device", "")
                dev.Serial = output.Trim
                If output.Contains(":") Then
                    dev.ConnectType = "wifi"
                Else
                    dev.ConnectType = "usb"
                End If
                DevList.Add(dev)
            End If
            ' cmd echoes each input line after its prompt, e.g. "C:\adb>exit", so reaching this
            ' line means all of adb's output has been read.
            If output.EndsWith("exit") Then
                Exit While
            End If
        End While
        processKill.WaitForExit()
        ConnectionCheck = DevList
    End Function

    ''' <summary>
    ''' Returns True when adb reports the device as connected or already connected. It returns False
    ''' for an empty or Nothing IP, and no process is started in that case. It also returns False
    ''' for an "unable..." reply or when output ends without either reply.
    ''' </summary>
    Public Shared Function Connect(ByVal IP As String)
        Dim status As Boolean = False
        If (String.IsNullOrEmpty(IP)) Then
            Connect = False
        Else
            Dim processConnect As New Process()
            With processConnect
                .StartInfo.CreateNoWindow = True
                .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
                .StartInfo.WorkingDirectory = adbPath
                .StartInfo.RedirectStandardInput = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.StandardOutputEncoding = Encoding.UTF8
                .StartInfo.UseShellExecute = False
                .Start()
            End With
            Dim processOutput As StreamReader = processConnect.StandardOutput
            Dim processInput As StreamWriter = processConnect.StandardInput
            processInput.Close()
            processConnect.Close()
            processConnect.Start()
            processOutput = processConnect.StandardOutput
            processInput = processConnect.StandardInput
            If IP.Contains(" ") Then
                IP = IP.Replace(" ", "")
            End If
            processInput.WriteLine("adb " & "connect " & IP.Replace("-", "."))
            processInput.WriteLine("exit")
            Dim output As String = Nothing
            While Not processOutput.EndOfStream
                output = processOutput.ReadLine()
                ' adb replies "connected to ..." or "already connected to ..."; an "unable to
                ' connect ..." reply or the echoed exit line ends the wait with False.
                If output.StartsWith("already") Or output.StartsWith("connected") Then
                    status = True
                    Exit While
                ElseIf output.StartsWith("unable") Or output.EndsWith("exit") Then
                    status = False
                    Exit While
                End If
            End While
            ' This waits at most 100 milliseconds, so the method can return while cmd is still
            ' finishing; the status has already been decided from the output.
            processConnect.WaitForExit(100)
            Connect = status
        End If
    End Function
    ''' <summary>
    ''' Returns True when output reaches the echoed exit line without adb printing a line starting
    ''' "No such device "; that reply gives False. There is no empty check here, so a Nothing IP
    ''' throws at the Replace call.
    ''' </summary>
    Public Shared Function Disconnect(ByVal IP As String)
        Dim status As Boolean = False
        Dim processDisconnect As New Process()
        With processDisconnect
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processDisconnect.StandardOutput
        Dim processInput As StreamWriter = processDisconnect.StandardInput
        processInput.Close()
        processDisconnect.Close()
        processDisconnect.Start()
        processOutput = processDisconnect.StandardOutput
        processInput = processDisconnect.StandardInput
        ' Same normalisation as Connect: spaces are removed and dashes become dots.
        IP = IP.Replace(" ", "")
        processInput.WriteLine("adb " & "disconnect " & IP.Replace("-", "."))
        processInput.WriteLine("exit")
        Dim output As String = Nothing
        While Not processOutput.EndOfStream
            output = processOutput.ReadLine()
            If output.StartsWith("No such device ") Then
                status = False
                Exit While
            ElseIf output.EndsWith("exit") Then
                status = True
                Exit While
            End If
        End While
        processDisconnect.WaitForExit()
        Disconnect = status
    End Function

    ''' <summary>
    ''' Resolves which device serial to use. With no devices, a message is shown, StartForm is
    ''' closed and the argument comes back unchanged. With exactly one, its serial is returned
    ''' whatever was passed. With several, the argument is returned if it names a listed device;
    ''' otherwise the selection dialog is filled and shown.
    ''' </summary>
    Public Shared Function getdeviceSerial(ByVal deviceSerial As String, ByVal senderForm As Form)
        Dim DeviceList As List(Of device) = ConnectionCheck()
        If Not DeviceList.Any Then
            MsgBox("Device not found")
            My.Forms.StartForm.Close()
        ElseIf DeviceList.Count > 1 Then
            ' dsdev is built with the same ConnectType rule as ConnectionCheck so that structure
            ' equality can match a listed entry. With an empty argument its fields stay Nothing
            ' and it matches no entry, which forces the dialog.
            Dim dsdev As New device
            If deviceSerial <> "" Then
                dsdev.Serial = deviceSerial
                If (deviceSerial.Contains(":")) Then
                    dsdev.ConnectType = "wifi"
                Else
                    dsdev.ConnectType = "usb"
                End If
            End If
            If Not DeviceList.Contains(dsdev) Then
                ' Tag is reset before the dialog opens. Closing the default DeviceSelectForm
                ' instance first makes My.Forms hand out a new instance, so the grid starts
                ' without rows from an earlier call.
                senderForm.Tag = ""
                My.Forms.DeviceSelectForm.Close()
                For Each dev As device In DeviceList
                    ' Each device gets one row. The cell tooltip holds the serial, and the visible
                    ' text is the device name when showDeviceName is on and GetDeviceName found
                    ' one, otherwise the serial. GetDeviceName pulls a file from the device, so
                    ' that setting adds one adb pull per device.
                    My.Forms.DeviceSelectForm.DeviceGrid.Rows.Add()
                    My.Forms.DeviceSelectForm.DeviceGrid.Item(0, My.Forms.DeviceSelectForm.DeviceGrid.Rows.Count - 1).ToolTipText = dev.Serial
                    If My.Settings.showDeviceName Then
                        Dim devName As String = GetDeviceName(dev.Serial)
                        If devName = "" Then
                            My.Forms.DeviceSelectForm.DeviceGrid.Item(0, My.Forms.DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = dev.Serial
                        Else
                            My.Forms.DeviceSelectForm.DeviceGrid.Item(0, My.Forms.DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = devName
                        End If
                    Else
                        My.Forms.DeviceSelectForm.DeviceGrid.Item(0, My.Forms.DeviceSelectForm.DeviceGrid.Rows.Count - 1).Value = dev.Serial
                    End If
                Next
                ' ShowDialog blocks until the dialog closes. The value returned afterwards is
                ' still the deviceSerial argument, because the dialog's choice is not read back in
                ' this method.
                My.Forms.DeviceSelectForm.ShowDialog()
                getdeviceSerial = deviceSerial
            End If
        Else
            Dim dev As device = DeviceList(0)
            deviceSerial = dev.Serial
        End If
        Return deviceSerial
    End Function
    ''' <summary>
    ''' Sends "adb kill-server" through a cmd instance and returns without waiting. Close only
    ''' releases the Process component's resources and does not end cmd. Every exception is
    ''' swallowed, so any failure passes silently.
    ''' </summary>
    Public Shared Sub KillServer()
        Try
            Dim processKill As New Process()
            With processKill
                .StartInfo.CreateNoWindow = True
                .StartInfo.FileName = (Environ("Windir")) & "\System32\cmd.exe"
                .StartInfo.WorkingDirectory = adbPath
                .StartInfo.RedirectStandardInput = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.UseShellExecute = False
                .Start()
            End With
            Dim processOutput As StreamReader = processKill.StandardOutput
            Dim processInput As StreamWriter = processKill.StandardInput
            Try
                processInput.WriteLine("adb " & "kill-server")
            Catch ex As Exception
            End Try
            processKill.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Creates each parent folder of targetAddress on the device, then pushes the local file there.
    ''' For example, "/sdcard/a/b.txt" splits into "", "sdcard", "a" and "b.txt". The loop skips the
    ''' last part and runs mkdir on "/", "/sdcard/" and "/sdcard/a/", each in its own cmd instance
    ''' that is waited for, so the folders exist before the push.
    ''' </summary>
    Public Shared Sub PushFile(ByVal fileAddress As String, ByVal targetAddress As String, ByVal deviceSerial As String, ByVal waitForExit As Boolean)
        Dim processPush As New Process()
        With processPush
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processPush.StandardOutput
        Dim processInput As StreamWriter = processPush.StandardInput
        ' This first instance only has its input closed; the mkdir and push commands run in
        ' instances started below.
        processInput.Close()
        Dim mkdir As String = ""
        If targetAddress <> "" Then
            If targetAddress.Contains("/") Then
                Dim parts() As String = targetAddress.Split(New Char() {"/"c})
                For i As Integer = 0 To parts.Length - 2
                    mkdir &= parts(i) + "/"
                    processPush.Close()
                    processPush.Start()
                    processOutput = processPush.StandardOutput
                    processInput = processPush.StandardInput
                    ' Wrapping the path in Chr(34) quotes keeps a folder name containing spaces as
                    ' one argument for cmd.
                    processInput.WriteLine("adb -s " & deviceSerial & " shell mkdir " & Chr(34) & mkdir & Chr(34))
                    processInput.WriteLine("exit")
                    processPush.WaitForExit()
                Next
            End If
        End If
        processPush.Close()
        processPush.Start()
        processOutput = processPush.StandardOutput
        processInput = processPush.StandardInput
        processInput.WriteLine("adb -s " & deviceSerial & " push " & Chr(34) & fileAddress & Chr(34) & " " & Chr(34) & targetAddress & Chr(34))
        processInput.WriteLine("exit")
        ' With waitForExit False the method returns while the push may still be running, and its
        ' output is never read.
        If waitForExit = True Then processPush.WaitForExit()
    End Sub
    ''' <summary>
    ''' Pulls fileAddress from the device into the local targetAddress, creating the local folder
    ''' first. A failure to create that folder is ignored and the pull is still attempted. With
    ''' waitForExit False the method returns before the transfer finishes.
    ''' </summary>
    Public Shared Sub PullFile(ByVal fileAddress As String, ByVal targetAddress As String, ByVal deviceSerial As String, ByVal waitForExit As Boolean)
        Dim processPull As New Process()
        With processPull
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processPull.StandardOutput
        Dim processInput As StreamWriter = processPull.StandardInput
        processInput.Close()
        If Not My.Computer.FileSystem.DirectoryExists((IO.Path.GetDirectoryName(targetAddress))) Then
            Try
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetDirectoryName(targetAddress))
            Catch ex As Exception

            End Try
        End If
        processPull.Close()
        processPull.Start()
        processOutput = processPull.StandardOutput
        processInput = processPull.StandardInput
        processInput.WriteLine("adb -s " & deviceSerial & " pull " & Chr(34) & fileAddress & Chr(34) & " " & Chr(34) & targetAddress & Chr(34))
        processInput.WriteLine("exit")
        If waitForExit = True Then
            processPull.WaitForExit()
        End If
    End Sub
    ''' <summary>
    ''' Returns "Success", "Failure" or adb's error text. For a line like "adb: error: failed to
    ''' copy", the returned string starts at "error: ", giving "error: failed to copy". A line
    ''' starting "Failure" is returned whole, and the echoed exit line ends reading with "Failure".
    ''' </summary>
    Public Shared Function InstallAPK(ByVal apkAddress As String, ByVal deviceSerial As String, ByVal ReInstall As Boolean, ByVal InstallOnSD As Boolean)
        Dim processInstall As New Process()
        Dim status As String = "Failure"
        ' The first "-s" selects the device. The optional "-s" added after "install" is an install
        ' option asking for external storage, and "-r" replaces an existing install while keeping
        ' its data.
        Dim install As String = "adb " & "-s " & deviceSerial & " install "
        If ReInstall = True Then install += "-r "
        If InstallOnSD Then install += "-s "
        With processInstall
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            ' Close on the not-yet-started component comes before the single Start, so all output
            ' is read from this one instance.
            .Close()
            .Start()
        End With
        Dim processOutput As StreamReader = processInstall.StandardOutput
        Dim processInput As StreamWriter = processInstall.StandardInput
        Dim failure As String = Nothing
        processInput.WriteLine(install & apkAddress)
        processInput.WriteLine("exit")
        While Not processOutput.EndOfStream
            Dim output As String = processOutput.ReadLine()
            If output.EndsWith("exit") Then
                status = "Failure"
                Exit While
            End If
            If output.StartsWith("Success") Then
                status = "Success"
                Exit While
            ElseIf InStr(output, "error: ") > 0 Then
                failure = Mid(output, InStr(output, "error: "))
                status = failure
                Exit While
            ElseIf output.StartsWith("rm failed ") Then
                status = "Failure"
            ElseIf output.StartsWith("Failure") Then
                failure = output
                status = failure
                Exit While
            End If
        End While
        processInstall.WaitForExit()
        InstallAPK = status
    End Function
    ''' <summary>
    ''' Stops the package with "am force-stop". If the shell answers "Error: Unknown command:", it
    ''' falls back to killing every process whose ps line contains PackageName. On Error Resume Next
    ''' makes any runtime error move on to the next statement instead of being raised.
    ''' </summary>
    Public Shared Sub KillAPP(ByVal PackageName As String, ByVal deviceSerial As String)
        On Error Resume Next
        Dim processKill As New Process()
        Dim commandNotFound As Boolean
        With processKill
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processKill.StandardOutput
        Dim processInput As StreamWriter = processKill.StandardInput
        processInput.Close()
        processKill.Close()
        processKill.Start()
        processOutput = processKill.StandardOutput
        processInput = processKill.StandardInput
        processInput.WriteLine("adb -s " & deviceSerial & " shell am force-stop " & PackageName)
        processInput.WriteLine("exit")
        commandNotFound = False
        Do Until processOutput.EndOfStream
            Dim output = processOutput.ReadLine()
            If output.StartsWith("Error: Unknown command:") Then
                commandNotFound = True
                Exit Do
            End If
        Loop
        processKill.WaitForExit()
        If commandNotFound Then
            processKill.Close()
            processKill.Start()
            processOutput = processKill.StandardError
            processInput = processKill.StandardInput
            ' The whole pipeline sits in double quotes so cmd passes it to adb instead of acting
            ' on the pipe itself. On the device, grep picks the ps lines containing the name, awk
            ' takes their second column (the PID), and kill receives those PIDs.
            processInput.WriteLine("adb -s " & deviceSerial & " shell " & Chr(34) & "kill $(ps | grep " & PackageName & " | awk '{ print $2 }')" & Chr(34))
            processInput.WriteLine("exit")
            Do Until processOutput.EndOfStream
                Dim output = processOutput.ReadLine()
            Loop
            processKill.WaitForExit()
        End If
    End Sub
    ''' <summary>
    ''' Returns the names of folders directly under Path on the device. It first runs "ls -p1",
    ''' which prints one entry per line and appends "/" to folders. When ls rejects that option, a
    ''' second pass runs "ls -F" and reads its type-prefixed lines. The outer loop ends after at
    ''' most two passes.
    ''' </summary>
    Public Shared Function ListOfFolders(ByVal Path As String, ByVal deviceSerial As String)
        Dim commandNotFound As Boolean = False
        Dim folderList As New List(Of String)
        Dim processList As New Process()
        With processList
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processList.StandardOutput
        Dim processInput As StreamWriter = processList.StandardInput
        processInput.Close()
        folderList.Clear()
        Do
            If Not commandNotFound Then
                processList.Close()
                processList.Start()
                processOutput = processList.StandardOutput
                processInput = processList.StandardInput
                Dim list As String = ""
                ' A non-empty Path is quoted. An empty Path leaves the command without a path, so
                ' ls lists the shell's current directory.
                If Path <> "" Then
                    list = "adb -s " & deviceSerial & " shell ls -p1 " & Chr(34) & Path & Chr(34)
                Else
                    list = "adb " + "-s " & deviceSerial & " shell ls -p1 " + Path
                End If
                processInput.WriteLine(list)
                processInput.WriteLine("exit")
                Dim fullList As New List(Of String)
                Do Until processOutput.EndOfStream
                    Dim output As String = processOutput.ReadLine()
                    If output.StartsWith("ls: Unknown option ") Then
                        commandNotFound = True
                        Exit Do
                    ElseIf Not output.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And output.EndsWith("/") Then
                        folderList.Add(Mid(output, 1, output.Length - 1))
                    End If
                Loop
                ' Without the unknown-option reply the first pass is complete. Otherwise reading
                ' stopped early and the next pass takes the ls -F branch.
                If Not commandNotFound Then
                    processList.WaitForExit()
                    Exit Do
                End If
            Else
                processList.Close()
                processList.Start()
                processOutput = processList.StandardOutput
                processInput = processList.StandardInput
                Dim list As String = ""
                If Path <> "" Then
                    list = "adb -s " & deviceSerial & " shell ls -F " & Chr(34) & Path & Chr(34)
                Else
                    list = "adb " + "-s " & deviceSerial & " shell ls -F " + Path
                End If
                processInput.WriteLine(list)
                processInput.WriteLine("exit")
                Dim fullList As New List(Of String)
                Do Until processOutput.EndOfStream
                    Dim output As String = processOutput.ReadLine()
                    If output.StartsWith("ls: Unknown option ") Then
                        Exit Do
                    ElseIf Not output.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And output.StartsWith("d ") Then
                        folderList.Add(Mid(output, 3))
                    ElseIf Not output.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And output.StartsWith("ld ") Then
                        folderList.Add(Mid(output, 4))
                    End If
                Loop
                ' commandNotFound is always True in this branch, so the loop ends after this pass.
                If commandNotFound Then
                    processList.WaitForExit()
                    Exit Do
                End If
            End If
        Loop
        ListOfFolders = folderList
    End Function
    ''' <summary>
    ''' Uses the same two-pass ls scheme as ListOfFolders but collects entries rather than folders.
    ''' allFiles is a String converted to Boolean, so it must read like "True", "False" or a number.
    ''' When true, every remaining line is kept, folders included with their trailing "/". When
    ''' false, entries ending in "/" are dropped.
    ''' </summary>
    Public Shared Function ListOfFiles(ByVal Path As String, ByVal deviceSerial As String, ByVal allFiles As String)
        Dim commandNotFound As Boolean = False
        Dim folderList As New List(Of String)
        Dim processList As New Process()
        With processList
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Start()
        End With
        Dim processOutput As StreamReader = processList.StandardOutput
        Dim processInput As StreamWriter = processList.StandardInput
        processInput.Close()
        folderList.Clear()
        Do
            If Not commandNotFound Then
                processList.Close()
                processList.Start()
                processOutput = processList.StandardOutput
                processInput = processList.StandardInput
                Dim list As String = ""
                If Path <> "" Then
                    list = "adb -s " & deviceSerial & " shell ls -p1 " & Chr(34) & Path & Chr(34)
                Else
                    list = "adb " + "-s " & deviceSerial & " shell ls -p1 " + Path
                End If
                processInput.WriteLine(list)
                processInput.WriteLine("exit")
                Dim fullList As New List(Of String)
                Do Until processOutput.EndOfStream
                    Dim output As String = processOutput.ReadLine()
                    If output.StartsWith("ls: Unknown option ") Then
                        commandNotFound = True
                        Exit Do
                    ElseIf Not output.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) Then
                        If (allFiles) Then
                            If Not output.Trim.Length = 0 Then
                                ' These conditions, with the blank-line check, drop the banner cmd
                                ' prints on start: "Microsoft Windows [Version ...]" and the "(c)
                                ' ... All rights reserved." line.
                                If Not output.StartsWith("(c)") And Not output.EndsWith("reserved.") Then
                                    If Not output.StartsWith("Microsoft Windows") And Not output.EndsWith("]") Then
                                        folderList.Add(output)
                                    End If
                                End If
                            End If
                        Else
                            If Not output.Trim.Length = 0 And Not output.EndsWith("/") Then
                                If Not output.StartsWith("(c)") And Not output.EndsWith("reserved.") Then
                                    If Not output.StartsWith("Microsoft Windows") And Not output.EndsWith("]") Then
                                        folderList.Add(output)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Loop
                If Not commandNotFound Then
                    processList.WaitForExit()
                    Exit Do
                End If
            Else
                processList.Close()
                processList.Start()
                processOutput = processList.StandardOutput
                processInput = processList.StandardInput
                Dim list As String = ""
                If Path <> "" Then
                    list = "adb -s " & deviceSerial & " shell ls -F " & Chr(34) & Path & Chr(34)
                Else
                    list = "adb " + "-s " & deviceSerial & " shell ls -F " + Path
                End If
                processInput.WriteLine(list)
                processInput.WriteLine("exit")
                Dim fullList As New List(Of String)
                Do Until processOutput.EndOfStream
                    Dim output As String = processOutput.ReadLine()
                    If output.StartsWith("ls: Unknown option ") Then
                        Exit Do
                    ElseIf Not output.StartsWith(Mid(My.Settings.ADBpath, 1, My.Settings.ADBpath.Length - 1)) And output.StartsWith("- ") Then
                        folderList.Add(Mid(output, 3))
                    End If
                Loop
                If commandNotFound Then
                    processList.WaitForExit()
                    Exit Do
                End If
            End If
        Loop
        ListOfFiles = folderList
    End Function
    ''' <summary>
    ''' Returns True when "pm path" prints a "package:" line, which it does only for an installed
    ''' package. The echoed exit line, or the end of output without such a line, gives False. This
    ''' method uses My.Settings.ADBpath rather than adbPath as its working directory.
    ''' </summary>
    Public Shared Function CheckInstall(ByVal PackageName As String, ByVal deviceSerial As String)
        Dim status As Boolean = False
        Dim processDevices As New Process()
        With processDevices
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = My.Settings.ADBpath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Close()
            .Start()
        End With
        Dim processOutput As StreamReader = processDevices.StandardOutput
        Dim processInput As StreamWriter = processDevices.StandardInput
        processInput.WriteLine("adb -s " & deviceSerial & " shell pm path " & PackageName)
        processInput.WriteLine("exit")
        Do Until processOutput.EndOfStream
            Dim output As String = processOutput.ReadLine()
            If output.EndsWith("exit") Then
                Exit Do
            ElseIf output.StartsWith("package:") Then
                status = True
                Exit Do
            End If
        Loop
        processDevices.WaitForExit()
        CheckInstall = status
    End Function
    ''' <summary>
    ''' Builds a "manufacturer model" label from the device's /system/build.prop, pulled into a
    ''' temporary file on the Windows drive. Returns "" when the pull leaves no file or when neither
    ''' property is found.
    ''' </summary>
    Public Shared Function GetDeviceName(ByVal deviceSerial As String)
        Dim deviceName As String = ""
        Dim devicePhoneModel As String = ""
        Dim devicePhoneManufacturer As String = ""
        Dim SourceDeviceFullAddress As String = ""
        ' The first two characters of the Windows folder are its drive, e.g. "C:", so the copy
        ' lands under that drive's ProgramData folder.
        SourceDeviceFullAddress = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\fastPush\build.prop"
        ' waitForExit is True so the file is complete before it is read.
        PullFile("/system/build.prop", SourceDeviceFullAddress, deviceSerial, True)
        If My.Computer.FileSystem.FileExists(SourceDeviceFullAddress) Then
            Dim read As New IO.StreamReader(SourceDeviceFullAddress)
            Dim Line As String = ""
            While Not read.EndOfStream
                Line = read.ReadLine()
                If Line.StartsWith("ro.product.model=") Then
                    devicePhoneModel = Line.Replace("ro.product.model=", "")
                ElseIf Line.StartsWith("ro.product.manufacturer=") Then
                    devicePhoneManufacturer = Line.Replace("ro.product.manufacturer=", "")
                End If
                ' Reading stops as soon as both values are found; later lines in the file are
                ' skipped.
                If devicePhoneModel <> "" And devicePhoneManufacturer <> "" Then Exit While
            End While
            read.Close()
            Try
                ' Deleting the copy keeps a later call from reading this device's file when its
                ' own pull produced nothing; a failed delete is ignored.
                My.Computer.FileSystem.DeleteFile(SourceDeviceFullAddress)
            Catch ex As Exception

            End Try
            If devicePhoneModel = "" And devicePhoneManufacturer = "" Then Return ""
            ' With only one value present the joined string has a stray space, which the trims
            ' remove. For example, model "X1" alone gives " X1", then "X1".
            deviceName = devicePhoneManufacturer + " " + devicePhoneModel
            deviceName = LTrim(deviceName)
            deviceName = RTrim(deviceName)
        Else
            Return ""
        End If
        Return deviceName
    End Function
    ''' <summary>
    ''' Returns True only when adb prints a line that is exactly "Success". With an empty serial, -s
    ''' is omitted and adb picks its default device. Matching is on whole lines, so a longer failure
    ''' text is passed over and the result stays False when output ends.
    ''' </summary>
    Public Shared Function UnInstallAPK(ByVal PackageName As String, ByVal deviceSerial As String)
        Dim status As Boolean = False
        Dim install As String = If(deviceSerial <> "", "adb -s " & deviceSerial & " uninstall ", "adb uninstall ")
        Dim pro As New Process()
        With pro
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = (Environ("Windir")) & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = adbPath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Close()
            .Start()
        End With
        Dim processOutput As StreamReader = pro.StandardOutput
        Dim processInput As StreamWriter = pro.StandardInput
        processInput.WriteLine(install & PackageName)
        processInput.WriteLine("exit")
        Do Until processOutput.EndOfStream
            Dim output As String = processOutput.ReadLine()
            If output = "Success" Then
                status = True
                Exit Do
            ElseIf output = "Failure" Then
                status = False
                Exit Do
            ElseIf output = "exit" Then
                status = False
                Exit Do
            End If
        Loop
        pro.WaitForExit()
        UnInstallAPK = status
    End Function
    ''' <summary>
    ''' Returns False for an empty serial or when "pm path" does not find PackageName on the device.
    ''' Otherwise it starts a fixed activity component and returns True without checking whether "am
    ''' start" succeeded. PackageName only decides whether the launch happens, not what is launched.
    ''' </summary>
    Public Shared Function LaunchAPK(ByVal PackageName As String, ByVal deviceSerial As String, ByVal Action As String)
        Dim status As Boolean = False
        If deviceSerial = "" Then
            Return False
        End If
        Dim processDevices As New Process()
        With processDevices
            .StartInfo.CreateNoWindow = True
            .StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
            .StartInfo.WorkingDirectory = My.Settings.ADBpath
            .StartInfo.RedirectStandardInput = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.StandardOutputEncoding = Encoding.UTF8
            .StartInfo.UseShellExecute = False
            .Close()
            .Start()
        End With
        Dim processOutput As StreamReader = processDevices.StandardOutput
        Dim processInput As StreamWriter = processDevices.StandardInput
        processInput.WriteLine("adb -s " & deviceSerial & " shell pm path " & PackageName)
        processInput.WriteLine("exit")
        Do Until processOutput.EndOfStream
            Dim output As String = processOutput.ReadLine()
            If output.EndsWith("exit") Then
                Exit Do
            ElseIf output.StartsWith("package:") Then
                status = True
                Exit Do
            End If
        Loop
        processDevices.WaitForExit()
        If status Then
            processDevices.Close()
            processDevices.Start()
            processOutput = processDevices.StandardOutput
            processInput = processDevices.StandardInput
            ' With no Action the component is started directly and the device shell also echoes
            ' am's exit code. With an Action, "-a" sends that intent action to the same component.
            If Action = "" Then
                processInput.WriteLine("adb -s " & deviceSerial & " shell am start -n " & Chr(34) & "com.ixleria.fastpushnew/com.ixleria.fastpushnew.MainActivity" & Chr(34) & " ; exticode=$? ; echo $exticode")
            Else
                processInput.WriteLine("adb -s " & deviceSerial & " shell am start -a " & Action & " -n com.ixleria.fastpushnew/com.ixleria.fastpushnew.MainActivity")
            End If
            processInput.WriteLine("exit")
            ' ReadToEnd drains all output so cmd can run to its exit; the text, including the
            ' echoed exit code, is discarded.
            processOutput.ReadToEnd()
            processDevices.WaitForExit()
        Else
            Return False
        End If
        Return True
    End Function
End Class
