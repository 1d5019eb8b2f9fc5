' Stand-in for the FastPush desktop program (found through HKCU\SOFTWARE\ZENMEVEL\FastPush, Path/Version)
' that Search and Install hand files and notices to: it only records what it is handed, one line per
' run (its arguments joined by tabs), appended to the file FASTPUSH_LOG or else FastPush.log beside it.
' Search starts one run per file at once, so each run holds a lock on the record while it appends.
Imports System.IO

Module FastPush
    Sub Main(args As String())
        Dim log As String = Environment.GetEnvironmentVariable("FASTPUSH_LOG")
        If String.IsNullOrEmpty(log) Then log = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FastPush.log")
        Dim line As Byte() = Text.Encoding.UTF8.GetBytes(String.Join(vbTab, args) & Environment.NewLine)
        Using record As New FileStream(log, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
            Do
                Try
                    record.Lock(0, 1)
                    Exit Do
                Catch ex As IOException
                    Threading.Thread.Sleep(10)
                End Try
            Loop
            record.Seek(0, SeekOrigin.End)
            record.Write(line, 0, line.Length)
        End Using
    End Sub
End Module
