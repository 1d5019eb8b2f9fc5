' Stand-in for aapt.exe (the Android Asset Packaging Tool shipped for Windows): hands every command on to
' Debian's /usr/bin/aapt and prints "d badging" / "dump badging" in the older layout apkOrganize parses:
' versionName last on the package: line, uses-permission:'name', no blank lines, no feature lines.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Module Aapt
    Function Main(args As String()) As Integer
        Dim p As New Process()
        p.StartInfo.FileName = "/usr/bin/aapt"
        p.StartInfo.Arguments = String.Join(" ", args.Select(Function(a) "'" & a.Replace("'", "'\''") & "'"))
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.StandardOutputEncoding = New UTF8Encoding(False)
        p.Start()
        Dim out As New StreamWriter(Console.OpenStandardOutput(), New UTF8Encoding(False))
        Dim badging As Boolean = args.Length > 1 AndAlso (args(0) = "d" OrElse args(0) = "dump") AndAlso args(1) = "badging"
        Dim line As String = p.StandardOutput.ReadLine()
        While line IsNot Nothing
            If badging Then line = OldLayout(line)
            If line IsNot Nothing Then out.WriteLine(line)
            line = p.StandardOutput.ReadLine()
        End While
        out.Flush()
        p.WaitForExit()
        Return p.ExitCode
    End Function

    Function OldLayout(line As String) As String
        If line.Trim() = "" OrElse line.StartsWith(" ") OrElse line.StartsWith("feature-group") OrElse line.StartsWith("uses-implied") Then Return Nothing
        If line.StartsWith("package:") Then
            Return "package: name='" & Field(line, "name") & "' versionCode='" & Field(line, "versionCode") & "' versionName='" & Field(line, "versionName") & "'"
        End If
        Dim m As Match = Regex.Match(line, "^(uses-permission[\w-]*): name='([^']*)'")
        If m.Success Then Return m.Groups(1).Value & ":'" & m.Groups(2).Value & "'"
        Return line
    End Function

    Function Field(line As String, name As String) As String
        Return Regex.Match(line, "\s" & name & "='([^']*)'").Groups(1).Value
    End Function
End Module
