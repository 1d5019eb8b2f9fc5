' Reads an APK's metadata by running aapt's "d badging" command through a hidden cmd.exe whose
' working directory is the ADBpath setting, after copying the APK to a fixed temp.apk under
' ProgramData. Rename parses the output line by line and strips characters Windows forbids in file
' names. It joins label, English label, package, versionName, versionCode and launchable activity
' with "|" in that order. Each accessor function calls Rename again and picks one field by
' position, so every accessor call recopies the file and starts its own cmd and aapt run.
Imports System.IO

Public Class RenameClass

    ''' <summary>
    ''' The result is "" when the source file is missing or none of the first five fields is found.
    ''' An empty line right after the echoed command gives the file name of the path handed to aapt.
    ''' Otherwise the result is six "|"-separated fields, e.g. "My App|My
    ''' App|com.example.app|1.2|12|com.example.app.MainActivity".
    ''' </summary>
    Public Shared Function Rename(ByVal fileAddress As String)
        On Error Resume Next
        Dim adbfound As Boolean = False

        ' create cmd process.
        Dim p As New Process()
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.FileName = Environ("Windir") & "\System32\cmd.exe"
        ' With cmd's current directory set to ADBpath, the bare aapt command is looked up there
        ' first, and the prompt cmd echoes before each command shows this directory, which the
        ' loop below watches for.
        p.StartInfo.WorkingDirectory = My.Settings.ADBpath
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.StandardOutputEncoding = System.Text.Encoding.UTF8
        p.StartInfo.UseShellExecute = False
        p.Start()
        Dim sIN As StreamWriter = p.StandardInput
        Dim sOut As StreamReader = p.StandardOutput
        Dim appLabel As String = Nothing
        Dim appLabelEn As String = Nothing
        Dim packageId As String = Nothing
        Dim ver As String = Nothing
        Dim ver_code As String = Nothing
        Dim launchActivityName As String = Nothing

        ' temp copy of the apk to the ProgramData path 
        ' to avoid file rename or other system problem

        If Not fileAddress.ToLower = (Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk").ToLower Then


            ' The temp path is the Windows folder's drive (the first two characters of Windir,
            ' e.g. "C:") plus a fixed ProgramData subfolder, and any leftover copy is deleted
            ' before the new copy is made.
            If My.Computer.FileSystem.FileExists(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk") Then
                My.Computer.FileSystem.DeleteFile(Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk")
            End If
            If Not My.Computer.FileSystem.FileExists(fileAddress) Then
                p.Close()
                sOut.Close()
                sIN.Close()
                Return ""
            End If
            ' Overwrite is on, and the next line repoints fileAddress so aapt reads the copy
            ' rather than the original.
            My.Computer.FileSystem.CopyFile(fileAddress, Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk", True)
            fileAddress = Mid(Environ("Windir"), 1, 2) & "\ProgramData\ZENMEVEL\apkOrganize\temp.apk"
        End If


        'build commands
        sIN.WriteLine("aapt d badging """ & fileAddress & """")
        ' Queuing exit makes cmd end after aapt, which closes standard output so EndOfStream
        ' becomes true and the loop can finish instead of waiting.
        sIN.WriteLine("exit")
        ' These three reads discard the lines cmd writes before echoing the aapt command.
        sOut.ReadLine()
        sOut.ReadLine()
        sOut.ReadLine()


        Do Until sOut.EndOfStream
            Dim outputLine As String = sOut.ReadLine

            ' adbfound lasts one line. It is set when a line starts with ADBpath (the echoed
            ' prompt and command) and cleared on any other line, so an empty line directly after
            ' it means aapt wrote nothing to standard output.
            If adbfound = True And outputLine = Nothing Then
                p.Close()
                sOut.Close()
                sIN.Close()
                Return Path.GetFileName(fileAddress)
            Else
                adbfound = False
            End If

            If outputLine.StartsWith(My.Settings.ADBpath) Then
                adbfound = True
            End If
            ' VB's = treats an empty string as equal to Nothing, so any other empty line, such as
            ' the one cmd writes after aapt's output, ends parsing with the fields collected so
            ' far.
            If outputLine = Nothing Then
                Exit Do
            End If

            ' get the versionName
            If InStr(outputLine, "versionName='") > 0 Then
                ' Keeps the text after versionName=' up to and including its closing quote. The
                ' quotes are then removed, e.g. "versionName='1.2'" gives "1.2".
                ver = Mid(outputLine, InStr(outputLine, "versionName='") + Len("versionName='"))
                ver = Mid(ver, 1, InStr(ver, "'"))
                ver = ver.Replace("'", "")
                ' RemoveStringVersion keeps only digits and dots, e.g. "v1.2-beta" becomes "1.2".
                If My.Settings.RemoveStringVersion Then
                    Dim charArray() As Char = ver.ToCharArray
                    ver = ""
                    For Each charr In charArray
                        If IsNumeric(charr) Or charr = "." Then
                            ver = ver + charr
                        End If
                    Next

                Else

                    ' Otherwise vversion drops one leading v or V, e.g. "V2.0" becomes "2.0".
                    If My.Settings.vversion Then
                        If ver.ToString.ToLower.StartsWith("v") Then
                            ver = Mid(ver, 2)
                        End If
                    End If

                End If

                ' Removes the characters Windows rejects in file names plus the apostrophe. The
                ' same set is stripped from versionCode, both labels and the package name.
                ver = ver.Replace("\", "")
                ver = ver.Replace("/", "")
                ver = ver.Replace("'", "")
                ver = ver.Replace(":", "")
                ver = ver.Replace("*", "")
                ver = ver.Replace("?", "")
                ver = ver.Replace("|", "")
                ver = ver.Replace("""", "")
                ver = ver.Replace("<", "")
                ver = ver.Replace(">", "")
            End If


            ' get the launchable-activity name
            If outputLine.StartsWith("launchable-activity: name='") Then
                ' Replace drops the prefix and Mid cuts before the next quote, e.g.
                ' "launchable-activity: name='com.a.Main'  label=''" gives "com.a.Main". This
                ' field is not stripped of file-name characters.
                launchActivityName = (outputLine.Replace("launchable-activity: name='", ""))
                launchActivityName = Mid(launchActivityName, 1, InStr(launchActivityName, "'") - 1)
            End If

            ' get the versionCode
            If InStr(outputLine, "versionCode='") > 0 Then
                ' versionCode and versionName appear partway through the package line, hence InStr
                ' rather than StartsWith. The value is cut as for versionName, e.g.
                ' "versionCode='12'" gives "12".
                ver_code = Mid(outputLine, InStr(outputLine, "versionCode='") + Len("versionCode='"))
                ver_code = Mid(ver_code, 1, InStr(ver_code, "'"))
                ver_code = ver_code.Replace("'", "")
                ver_code = ver_code.Replace("\", "")
                ver_code = ver_code.Replace("/", "")
                ver_code = ver_code.Replace("'", "")
                ver_code = ver_code.Replace(":", "")
                ver_code = ver_code.Replace("*", "")
                ver_code = ver_code.Replace("?", "")
                ver_code = ver_code.Replace("|", "")
                ver_code = ver_code.Replace("""", "")
                ver_code = ver_code.Replace("<", "")
                ver_code = ver_code.Replace(">", "")
            End If


            ' get the application-label
            If outputLine.StartsWith("application-label:'") Then
                ' An application-label-en: line does not match here, because this prefix has a
                ' colon where that one has a dash. The rest of the line is kept with its quotes
                ' removed, e.g. "application-label:'My App'" gives "My App". A later matching line
                ' overwrites an earlier one.
                appLabel = (outputLine.Replace("application-label:'", ""))
                appLabel = appLabel.Replace("\", "")
                appLabel = appLabel.Replace("/", "")
                appLabel = appLabel.Replace("'", "")
                appLabel = appLabel.Replace(":", "")
                appLabel = appLabel.Replace("*", "")
                appLabel = appLabel.Replace("?", "")
                appLabel = appLabel.Replace("|", "")
                appLabel = appLabel.Replace("""", "")
                appLabel = appLabel.Replace("<", "")
                appLabel = appLabel.Replace(">", "")
            End If

            ' get the package name 
            If outputLine.StartsWith("package: name='") Then
                packageId = (outputLine.Replace("package: name='", ""))
                ' Cuts at the first quote, so the versionCode and other attributes on the same
                ' line are dropped, e.g. "package: name='com.a' versionCode='12'" gives "com.a".
                packageId = Mid(packageId, 1, InStr(packageId, "'") - 1)
                packageId = packageId.Replace("\", "")
                packageId = packageId.Replace("/", "")
                packageId = packageId.Replace("'", "")
                packageId = packageId.Replace(":", "")
                packageId = packageId.Replace("*", "")
                packageId = packageId.Replace("?", "")
                packageId = packageId.Replace("|", "")
                packageId = packageId.Replace("""", "")
                packageId = packageId.Replace("<", "")
                packageId = packageId.Replace(">", "")
            End If

            ' get the application-label in english
            If outputLine.StartsWith("application-label-en:'") Then
                appLabelEn = (outputLine.Replace("application-label-en:'", ""))
                appLabelEn = appLabelEn.Replace("\", "")
                appLabelEn = appLabelEn.Replace("/", "")
                appLabelEn = appLabelEn.Replace("'", "")
                appLabelEn = appLabelEn.Replace(":", "")
                appLabelEn = appLabelEn.Replace("*", "")
                appLabelEn = appLabelEn.Replace("?", "")
                appLabelEn = appLabelEn.Replace("|", "")
                appLabelEn = appLabelEn.Replace("""", "")
                appLabelEn = appLabelEn.Replace("<", "")
                appLabelEn = appLabelEn.Replace(">", "")
            End If
        Loop

        ' Unset strings are Nothing, which compares equal to "" here, so this branch is taken when
        ' none of the five fields was found. A launchable activity alone does not count.
        If (appLabel = "") And appLabelEn = "" And packageId = "" And ver = "" And ver_code = "" Then
            p.Close()
            sOut.Close()
            sIN.Close()
            Return ""
        Else
            ' The accessors below index into this order: 0 label, 1 English label, 2 package, 3
            ' version, 4 version code, 5 launch activity.
            Dim newName As Object = appLabel & "|" & appLabelEn & "|" & packageId & "|" & ver & "|" & ver_code & "|" & launchActivityName

            ' The process and its streams are closed on this path too.
            p.Close()

            sOut.Close()
            sIN.Close()

            Return newName
        End If

    End Function

    ''' <summary>
    ''' An empty result or a bare file name splits into one element and fails the Length &gt; 3
    ''' test, giving "". A joined result always has six parts, so indexes up to 5 are in range.
    ''' </summary>
    Public Shared Function LabelName(ByVal FileAddress As String)
        Dim tmpArray As String()
        Dim tmpString As String = Rename(FileAddress).ToString
        tmpArray = tmpString.Split("|")

        If tmpArray.Length > 3 Then
            Return tmpArray(0)
        End If
        Return ""
    End Function
    Public Shared Function LabelEnName(ByVal FileAddress As String)
        Dim tmpArray As String()
        Dim tmpString As String = Rename(FileAddress).ToString
        tmpArray = tmpString.Split("|")

        If tmpArray.Length > 3 Then
            Return tmpArray(1)
        End If
        Return ""
    End Function
    Public Shared Function PackageName(ByVal FileAddress As String)
        Dim tmpArray As String()
        Dim tmpString As String = Rename(FileAddress).ToString
        tmpArray = tmpString.Split("|")

        If tmpArray.Length > 3 Then

            Return tmpArray(2)
        End If
        Return ""
    End Function
    Public Shared Function Version(ByVal FileAddress As String)
        Dim tmpArray As String()
        Dim tmpString As String = Rename(FileAddress).ToString
        tmpArray = tmpString.Split("|")

        If tmpArray.Length > 3 Then

            Return tmpArray(3)
        End If
        Return ""
    End Function
    Public Shared Function VersionCode(ByVal FileAddress As String)
        Dim tmpArray As String()
        Dim tmpString As String = Rename(FileAddress).ToString
        tmpArray = tmpString.Split("|")

        If tmpArray.Length > 3 Then

            Return tmpArray(4)
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Field 5 is empty when no launchable-activity line appeared, since Nothing joins as an empty
    ''' string.
    ''' </summary>
    Public Shared Function LaunchActivity(ByVal FileAddress As String)
        Dim tmpArray As String()
        Dim tmpString As String = Rename(FileAddress).ToString
        tmpArray = tmpString.Split("|")

        If tmpArray.Length > 3 Then

            Return tmpArray(5)
        End If
        Return ""
    End Function

End Class
