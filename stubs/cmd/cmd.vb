' Stand-in for cmd.exe (the Windows command interpreter) driven through redirected stdin, as apkOrganize
' uses it: banner, then per input line "<prompt>><line>", the command's output and a blank line; "exit"
' or end of input ends it. The prompt is the working directory in the program's C: form
' (/C/ProgramData/... shows as /C\ProgramData\..., Windir=/C/Windows). "^" escapes, quotes group.
' A bare adb/aapt/arp (or a .exe path) runs <cwd>\name.exe, else %Windir%\System32's; arguments are
' split as a Windows program would split them and Windows paths in them become real paths.
Imports System.IO
Imports System.Text
Imports System.Threading

Module Cmd
    ReadOnly Utf8 As New UTF8Encoding(False)
    ReadOnly StdOut As New StreamWriter(Console.OpenStandardOutput(), Utf8) With {.AutoFlush = True, .NewLine = vbCrLf}
    ReadOnly StdErr As New StreamWriter(Console.OpenStandardError(), Utf8) With {.AutoFlush = True, .NewLine = vbCrLf}
    ReadOnly StdIn As New StreamReader(Console.OpenStandardInput(), Utf8)

    Sub Main()
        StdOut.WriteLine("Microsoft Windows [Version 10.0.19045.3803]")
        StdOut.WriteLine("(c) Microsoft Corporation. All rights reserved.")
        Try
            Do
                StdOut.Write(vbCrLf & Prompt() & ">")
                Dim line As String = StdIn.ReadLine()
                If line Is Nothing Then Exit Do
                StdOut.WriteLine(line)
                If line.Trim().ToLower() = "exit" Then Exit Do
                If line.Trim() <> "" Then Run(line)
            Loop
        Catch ex As IOException
            ' The caller closed its end of the pipe: cmd ends with it.
        End Try
    End Sub

    ' The working directory in the program's own form: drive part of Windir ("/C") then backslashes.
    Function Prompt() As String
        Dim cwd As String = Environment.CurrentDirectory
        Dim drive As String = Left(If(Environment.GetEnvironmentVariable("Windir"), ""), 2)
        If drive.StartsWith("/") AndAlso (cwd = drive OrElse cwd.StartsWith(drive & "/")) Then
            Return drive & "\" & cwd.Substring(drive.Length).TrimStart("/"c).Replace("/", "\")
        End If
        Return cwd.Replace("/", "\")
    End Function

    ' C:\x or /C\x (the program's forms) to /C/x; other text is left as it is.
    Function RealPath(a As String) As String
        If a.Length >= 3 AndAlso Char.IsLetter(a(0)) AndAlso a(1) = ":"c AndAlso (a(2) = "\"c OrElse a(2) = "/"c) Then
            Return "/" & a(0) & a.Substring(2).Replace("\", "/")
        End If
        If a.StartsWith("/") AndAlso a.Contains("\") Then Return a.Replace("\", "/")
        Return a
    End Function

    Sub Run(line As String)
        ' cmd's own pass: a caret outside quotes passes the next character literally.
        Dim sb As New StringBuilder(), inQuote As Boolean = False, i As Integer = 0
        While i < line.Length
            Dim c As Char = line(i)
            If c = "^"c AndAlso Not inQuote AndAlso i + 1 < line.Length Then
                i += 1 : c = line(i)
            ElseIf c = """"c Then
                inQuote = Not inQuote
            End If
            sb.Append(c) : i += 1
        End While
        Dim text As String = sb.ToString().TrimStart()
        ' The program name is the first word (or quoted text); the rest goes to it as its command line.
        Dim name As String, rest As String
        If text.StartsWith("""") Then
            Dim q As Integer = text.IndexOf(""""c, 1)
            If q < 0 Then q = text.Length
            name = text.Substring(1, q - 1) : rest = If(q + 1 < text.Length, text.Substring(q + 1), "")
        Else
            Dim sp As Integer = text.IndexOfAny({" "c, vbTab(0)})
            If sp < 0 Then sp = text.Length
            name = text.Substring(0, sp) : rest = text.Substring(sp)
        End If
        Dim exe As String = FindProgram(name)
        If exe Is Nothing Then
            StdErr.WriteLine("'" & name & "' is not recognized as an internal or external command,")
            StdErr.WriteLine("operable program or batch file.")
            Return
        End If
        Dim args As List(Of String) = SplitArgs(rest).Select(AddressOf RealPath).ToList()
        Dim p As New Process()
        p.StartInfo.FileName = exe
        p.StartInfo.Arguments = String.Join(" ", args.Select(Function(a) "'" & a.Replace("'", "'\''") & "'"))
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.StandardOutputEncoding = Utf8
        p.StartInfo.StandardErrorEncoding = Utf8
        p.Start()
        Dim errPump As New Thread(Sub() Pump(p.StandardError, StdErr))
        errPump.Start()
        ' A bare "adb [-s serial] shell" is the device's interactive shell: it reads the rest of input.
        Dim interactive As Boolean = Path.GetFileNameWithoutExtension(exe).ToLower() = "adb" AndAlso args.Count > 0 AndAlso args.Last() = "shell" AndAlso (args.Count = 1 OrElse (args.Count = 3 AndAlso args(0) = "-s"))
        Dim feed As Thread = Nothing
        If interactive Then
            feed = New Thread(Sub()
                                       Try
                                           Dim l As String = StdIn.ReadLine()
                                           While l IsNot Nothing
                                               p.StandardInput.WriteLine(l) : p.StandardInput.Flush()
                                               l = StdIn.ReadLine()
                                           End While
                                           p.StandardInput.Close()
                                       Catch
                                       End Try
                                   End Sub)
            feed.IsBackground = True
            feed.Start()
        Else
            p.StandardInput.Close()
        End If
        Pump(p.StandardOutput, StdOut)
        errPump.Join()
        p.WaitForExit()
        If feed IsNot Nothing Then feed.Join()
    End Sub

    Sub Pump(from As StreamReader, into As StreamWriter)
        Dim l As String = from.ReadLine()
        While l IsNot Nothing
            SyncLock into
                into.WriteLine(l)
            End SyncLock
            l = from.ReadLine()
        End While
    End Sub

    ' <cwd>\name.exe first, then %Windir%\System32\name.exe; a path is taken as it is.
    Function FindProgram(name As String) As String
        Dim file As String = RealPath(name)
        If Path.GetExtension(file) = "" Then file &= ".exe"
        If file.Contains("/") Then Return If(IO.File.Exists(file), file, Nothing)
        For Each folder As String In {Environment.CurrentDirectory, RealPath(If(Environment.GetEnvironmentVariable("Windir"), "/C/Windows")) & "/System32"}
            If IO.File.Exists(Path.Combine(folder, file)) Then Return Path.Combine(folder, file)
        Next
        Return Nothing
    End Function

    ' Splits a command line the way a Windows program's C runtime does (backslashes before quotes).
    Function SplitArgs(s As String) As List(Of String)
        Dim list As New List(Of String), i As Integer = 0
        While True
            While i < s.Length AndAlso (s(i) = " "c OrElse s(i) = vbTab(0))
                i += 1
            End While
            If i >= s.Length Then Exit While
            Dim a As New StringBuilder(), inQuote As Boolean = False
            While i < s.Length
                Dim n As Integer = 0
                While i < s.Length AndAlso s(i) = "\"c
                    n += 1 : i += 1
                End While
                If i < s.Length AndAlso s(i) = """"c Then
                    a.Append("\"c, n \ 2)
                    If n Mod 2 = 1 Then
                        a.Append(""""c)
                    ElseIf inQuote AndAlso i + 1 < s.Length AndAlso s(i + 1) = """"c Then
                        a.Append(""""c) : i += 1
                    Else
                        inQuote = Not inQuote
                    End If
                    i += 1
                Else
                    a.Append("\"c, n)
                    If i >= s.Length OrElse (Not inQuote AndAlso (s(i) = " "c OrElse s(i) = vbTab(0))) Then Exit While
                    a.Append(s(i)) : i += 1
                End If
            End While
            list.Add(a.ToString())
        End While
        Return list
    End Function
End Module
