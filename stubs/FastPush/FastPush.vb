' Stand-in for the FastPush desktop program (found through HKCU\SOFTWARE\ZENMEVEL\FastPush, Path/Version)
' that Search and Install hand files and notices to: it only records what it is handed, one line per
' run (its arguments joined by tabs), appended to the file FASTPUSH_LOG or else FastPush.log beside it.
Imports System.IO

Module FastPush
    Sub Main(args As String())
        Dim log As String = Environment.GetEnvironmentVariable("FASTPUSH_LOG")
        If String.IsNullOrEmpty(log) Then log = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FastPush.log")
        File.AppendAllText(log, String.Join(vbTab, args) & Environment.NewLine)
    End Sub
End Module
