''' <summary>Makes a small test APK with stubs/make-apk.sh (Debian's aapt): package, label, version,
''' permissions and a launchable .MainActivity. Returns the APK's path.</summary>
Friend Module TestApk
    Friend Function Make(folder As String, fileName As String, package As String, label As String, versionName As String, versionCode As String, ParamArray permissions As String()) As String
        Dim root = Path.GetDirectoryName(GetType(TestApk).Assembly.Location)
        ' Walks up from the test assembly's folder until a folder holds stubs/make-apk.sh.
        Do Until File.Exists(Path.Combine(root, "stubs", "make-apk.sh"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Dim apk = Path.Combine(folder, fileName)
        Dim args = {Path.Combine(root, "stubs", "make-apk.sh"), apk, package, label, versionName, versionCode}.Concat(permissions)
        ' Each argument is single-quoted for bash, and an inner quote becomes '\'' so it stays
        ' literal. For example, it's becomes 'it'\''s'.
        Dim psi As New System.Diagnostics.ProcessStartInfo("bash", String.Join(" ", args.Select(Function(a) "'" & a.Replace("'", "'\''") & "'"))) With {.UseShellExecute = False, .RedirectStandardError = True}
        Using p = System.Diagnostics.Process.Start(psi)
            ' Standard error is read to the end before WaitForExit, so a full pipe cannot stall
            ' the script. Its text goes into the exception on a non-zero exit.
            Dim err = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("make-apk.sh failed: " & err)
        End Using
        Return apk
    End Function
End Module
