' Stand-in for adb.exe, the Android Debug Bridge client, together with the phones it talks to.
' A phone is not rebuilt: it is a folder whose files are its state.
'
' Environment
'   PHONE_HOME  folder holding the phones (default: the folder "phone" next to adb.exe).
'               Every sub-folder $PHONE_HOME/<serial>/ is one phone; a bare folder is a phone on USB.
'
' A phone's folder
'   phone.conf  key=value lines (a missing key takes the default in brackets):
'                 usb=yes|no        attached by USB, listed by "adb devices" under <serial> [yes]
'                 state=device      what "adb devices" shows: device, offline, unauthorized [device]
'                 wifi=HOST:PORT    an address "adb connect" reaches it on (several lines or spaces allowed)
'                 root=yes|no       adbd runs as root; with "no", /data (but /data/app files, /data/local/tmp)
'                                   is closed to pull/push/shell, as on a production build [no]
'                 ls=toolbox        the old toolbox ls: knows no -p/-1, "ls -F" prints "d name"/"- name"
'               written by adb.exe:
'                 connected=HOST:PORT   a Wi-Fi connection made by "adb connect" (dropped by disconnect, kill-server)
'                 running=PKG/ACTIVITY  an app started by "am start" (dropped by "am force-stop", uninstall)
'   attrs       owner and mode set by chown/chmod and tar -x: "owner<TAB>mode<TAB>/device/path" lines
'   fs/         the phone's root: fs/sdcard, fs/system/build.prop (ro.product.model, ro.product.manufacturer),
'               fs/system/xbin/su (present on a rooted phone), fs/data/data/<pkg>, fs/data/system/packages.xml
'               (<package name= codePath= version= userId= it= ut=>), and the installed apps:
'               fs/data/app/<pkg>-1/base.apk (fs/mnt/asec/<pkg>-1/pkg.apk when installed with -s).
'               The installed-package list is those folders; label and version are read from the APK.
' A phone is made by stubs/adb/new-phone.sh PHONE_HOME SERIAL MODEL [WIFI-ADDRESS] (or by hand).
'
' Commands: devices, connect, disconnect, kill-server, start-server, [-s SERIAL] root, install [-r] [-s] FILE,
' uninstall PKG, pull REMOTE [LOCAL], push LOCAL REMOTE, shell [COMMAND...] (none: commands read from input
' until "exit"). The phone's shell runs ";", "&&", "|", quotes, $VAR, $? and $(...) with: pm path, pm list
' packages [-f], am start [-a ACTION] -n PKG/ACTIVITY, am force-stop, dumpsys [package], ls, mkdir, rm, chmod,
' chown, find, cat, echo, grep [-A N], [busybox] tar -c/-x/-t. Starting the helper app
' com.ixleria.apkorganize writes /sdcard/Android/ARA/apkOrganize/APKOrganize.txt ("installTime,package,label"
' per installed app, label + " v<versionName>" with -a com.ixleria.apkorganize.VERSION) and Finish.txt.
' APKs are read with Debian's /usr/bin/aapt. Output goes to stdout/stderr as the old (1.0.31) adb does; the
' phone's shell runs on a terminal, so its error lines come on stdout too.
Option Strict Off
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Module Adb
    Const Helper As String = "com.ixleria.apkorganize"
    Dim Home, Phone, Fs As String
    Dim Conf As New List(Of String)
    Dim Vars As New Dictionary(Of String, String)
    Dim Status As Integer
    Dim Tty As TextWriter

    Function Main(args As String()) As Integer
        Try
            Return Run(args)
        Catch ex As Exception
            Console.Error.WriteLine("error: " & ex.Message)
            Return 1
        End Try
    End Function

    Function Run(args As String()) As Integer
        Console.OutputEncoding = New UTF8Encoding(False)
        Tty = Console.Out
        Home = Environment.GetEnvironmentVariable("PHONE_HOME")
        If String.IsNullOrEmpty(Home) Then Home = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "phone")
        Dim a As New List(Of String)(args)
        Dim serial As String = Nothing
        ' -d and -e are dropped without effect, so they do not narrow the choice to a USB device
        ' or to an emulator as they do in the real adb.
        While a.Count > 0 AndAlso (a(0) = "-s" OrElse a(0) = "-d" OrElse a(0) = "-e")
            If a(0) = "-s" AndAlso a.Count > 1 Then serial = a(1) : a.RemoveAt(0)
            a.RemoveAt(0)
        End While
        ' With no command only the version line is printed, where the real adb prints its full
        ' help text.
        If a.Count = 0 Then Console.Error.WriteLine("Android Debug Bridge version 1.0.31") : Return 1
        Dim cmd As String = a(0)
        a.RemoveAt(0)
        Select Case cmd
            Case "devices"
                Console.WriteLine("List of devices attached ")
                For Each d In Attached()
                    Console.WriteLine(d(0) & vbTab & Value(ReadConf(d(1)), "state", "device"))
                Next
                Console.WriteLine()
                Return 0
            Case "connect"
                If a.Count = 0 Then Console.Error.WriteLine("Usage: adb connect <host>[:<port>]") : Return 1
                Dim target As String = If(a(0).Contains(":"), a(0), a(0) & ":5555")
                For Each d In Phones()
                    Dim c = ReadConf(d)
                    If Values(c, "wifi").Contains(target) Then
                        If Values(c, "connected").Contains(target) Then
                            Console.WriteLine("already connected to " & target)
                        Else
                            c.Add("connected=" & target) : WriteConf(d, c)
                            Console.WriteLine("connected to " & target)
                        End If
                        Return 0
                    End If
                Next
                Console.WriteLine("unable to connect to " & target)
                Return 1
            Case "disconnect", "kill-server"
                Dim target As String = If(a.Count = 0 OrElse cmd = "kill-server", Nothing, If(a(0).Contains(":"), a(0), a(0) & ":5555"))
                For Each d In Phones()
                    Dim c = ReadConf(d)
                    If c.RemoveAll(Function(l) l.StartsWith("connected=") AndAlso (target Is Nothing OrElse l = "connected=" & target)) > 0 Then
                        WriteConf(d, c)
                        If target IsNot Nothing Then Return 0
                    End If
                Next
                If target IsNot Nothing Then Console.WriteLine("No such device " & target) : Return 1
                Return 0
            Case "start-server"
                ' start-server does nothing and prints nothing, as no server process exists here.
                Return 0
        End Select
        ' The rest go to one phone.
        Dim found = Attached().Where(Function(d) serial Is Nothing OrElse d(0) = serial).ToList()
        If found.Count = 0 Then Console.Error.WriteLine("error: device not found") : Return 1
        If found.Count > 1 Then Console.Error.WriteLine("error: more than one device and emulator") : Return 1
        Phone = found(0)(1)
        Fs = Path.Combine(Phone, "fs")
        Conf = ReadConf(Phone)
        Select Case Value(Conf, "state", "device")
            Case "offline" : Console.Error.WriteLine("error: device offline") : Return 1
            Case "unauthorized" : Console.Error.WriteLine("error: device unauthorized. Please check the confirmation dialog on your device.") : Return 1
        End Select
        Select Case cmd
            Case "root"
                ' root only reports the root= setting of phone.conf; it never restarts adbd or
                ' changes that setting.
                Console.WriteLine(If(Value(Conf, "root", "no") = "yes", "adbd is already running as root", "adbd cannot run as root in production builds"))
                Return 0
            Case "install"
                Dim file As String = a.LastOrDefault(Function(x) Not x.StartsWith("-"))
                If file Is Nothing Then Console.Error.WriteLine("Missing APK file") : Return 1
                file = file.Replace("\"c, "/"c)
                If Not IO.File.Exists(file) Then Console.Error.WriteLine("cannot stat '" & file & "': No such file or directory") : Return 1
                Console.Error.WriteLine(Rate(New FileInfo(file).Length, Stopwatch.StartNew()))
                Console.WriteLine(vbTab & "pkg: /data/local/tmp/" & Path.GetFileName(file))
                ' Of the install options only -r and -s count; others, such as -d for allowing a
                ' version downgrade, are ignored.
                Console.WriteLine(Install(file, a.Contains("-r"), a.Contains("-s")))
                Return 0
            Case "uninstall"
                ' uninstall -k is not honoured: the package's data folder under /data/data is
                ' always deleted.
                Dim pkg As String = a.LastOrDefault()
                If pkg Is Nothing OrElse Not Installed().ContainsKey(pkg) Then Console.WriteLine("Failure") : Return 0
                RemoveCode(pkg)
                If Directory.Exists(HostPath("/data/data/" & pkg)) Then Directory.Delete(HostPath("/data/data/" & pkg), True)
                Dim doc = Packages()
                Dim node = PackageNode(doc, pkg)
                If node IsNot Nothing Then node.ParentNode.RemoveChild(node) : SavePackages(doc)
                If Conf.RemoveAll(Function(l) l.StartsWith("running=" & pkg & "/")) > 0 Then WriteConf(Phone, Conf)
                Console.WriteLine("Success")
                Return 0
            Case "pull"
                If a.Count = 0 Then Console.Error.WriteLine("adb: pull needs a remote path") : Return 1
                Return Pull(a(0), If(a.Count > 1, a(1), "."))
            Case "push"
                If a.Count < 2 Then Console.Error.WriteLine("adb: push needs a local and a remote path") : Return 1
                Return Push(a(0), a(1))
            Case "shell"
                If a.Count > 0 Then
                    RunLine(String.Join(" ", a), Console.Out)
                Else
                    Dim l As String = Console.In.ReadLine()
                    While l IsNot Nothing AndAlso l.Trim() <> "exit"
                        RunLine(l, Console.Out)
                        l = Console.In.ReadLine()
                    End While
                End If
                Return 0
        End Select
        Console.Error.WriteLine("adb: unknown command " & cmd)
        Return 1
    End Function

    '''''''''''''''''''''''''' Phones and their state

    Function Phones() As IEnumerable(Of String)
        If Not Directory.Exists(Home) Then Return New String() {}
        Return Directory.GetDirectories(Home).OrderBy(Function(d) d, StringComparer.Ordinal)
    End Function

    ''' Every attached device as {serial, phone folder}: on USB under its folder name, on Wi-Fi under each address it is connected on.
    Function Attached() As List(Of String())
        Dim l As New List(Of String())
        For Each d In Phones()
            Dim c = ReadConf(d)
            If Value(c, "usb", "yes") = "yes" Then l.Add({Path.GetFileName(d), d})
            For Each w In Values(c, "connected")
                l.Add({w, d})
            Next
        Next
        Return l
    End Function

    Function ReadConf(dir As String) As List(Of String)
        Dim f = Path.Combine(dir, "phone.conf")
        Return If(File.Exists(f), File.ReadAllLines(f).ToList(), New List(Of String))
    End Function

    Sub WriteConf(dir As String, c As List(Of String))
        File.WriteAllLines(Path.Combine(dir, "phone.conf"), c)
    End Sub

    Function Values(c As List(Of String), key As String) As List(Of String)
        Return c.Where(Function(l) l.StartsWith(key & "=")).SelectMany(Function(l) l.Substring(key.Length + 1).Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)).ToList()
    End Function

    Function Value(c As List(Of String), key As String, def As String) As String
        Dim v = Values(c, key)
        Return If(v.Count > 0, v(0), def)
    End Function

    ''' A device path made absolute (the shell starts in /) and plain: "a/../b/" gives "/b".
    Function DevPath(p As String) As String
        Dim parts As New List(Of String)
        For Each s In p.Split("/"c)
            If s = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            ElseIf s <> "" AndAlso s <> "." Then
                parts.Add(s)
            End If
        Next
        Return "/" & String.Join("/", parts)
    End Function

    Function HostPath(dev As String) As String
        Return Fs & DevPath(dev)
    End Function

    Function Exists(dev As String) As Boolean
        Return File.Exists(HostPath(dev)) OrElse Directory.Exists(HostPath(dev))
    End Function

    ''' What the shell user may not touch when adbd does not run as root.
    Function Denied(dev As String) As Boolean
        dev = DevPath(dev)
        If Value(Conf, "root", "no") = "yes" OrElse (dev <> "/data" AndAlso Not dev.StartsWith("/data/")) Then Return False
        If dev.StartsWith("/data/local/tmp") Then Return False
        Return Not (dev.StartsWith("/data/app/") AndAlso File.Exists(HostPath(dev)))
    End Function

    Function Attrs() As Dictionary(Of String, String())
        Dim d As New Dictionary(Of String, String())
        Dim f = Path.Combine(Phone, "attrs")
        If File.Exists(f) Then
            For Each l In File.ReadAllLines(f)
                Dim p = l.Split({vbTab(0)}, 3)
                If p.Length = 3 Then d(p(2)) = {p(0), p(1)}
            Next
        End If
        Return d
    End Function

    Sub SaveAttrs(d As Dictionary(Of String, String()))
        File.WriteAllLines(Path.Combine(Phone, "attrs"), d.Select(Function(kv) kv.Value(0) & vbTab & kv.Value(1) & vbTab & kv.Key))
    End Sub

    '''''''''''''''''''''''''' Packages

    ''' Installed packages (sorted) with their APK's device path, from fs/data/app/<pkg>-N/ and fs/mnt/asec/<pkg>-N/.
    Function Installed() As SortedDictionary(Of String, String)
        Dim d As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        For Each root In {"/data/app", "/mnt/asec"}
            If Not Directory.Exists(HostPath(root)) Then Continue For
            For Each folder In Directory.GetDirectories(HostPath(root))
                Dim m = Regex.Match(Path.GetFileName(folder), "^(.+)-\d+$")
                Dim apk = Directory.GetFiles(folder, "*.apk").OrderBy(Function(f) f).FirstOrDefault()
                If m.Success AndAlso apk IsNot Nothing AndAlso Not d.ContainsKey(m.Groups(1).Value) Then
                    d(m.Groups(1).Value) = root & "/" & Path.GetFileName(folder) & "/" & Path.GetFileName(apk)
                End If
            Next
        Next
        Return d
    End Function

    ''' package, versionCode, versionName, label, activity, targetSdk of an APK from "aapt dump badging"; Nothing if it is no APK.
    Function Badging(file As String) As Dictionary(Of String, String)
        Dim p As New Process()
        p.StartInfo = New ProcessStartInfo("/usr/bin/aapt", "dump badging """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        p.StartInfo.StandardOutputEncoding = Encoding.UTF8
        p.Start()
        p.BeginErrorReadLine()
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Dim pick = Function(pattern As String) Regex.Match(text, pattern, RegexOptions.Multiline).Groups(1).Value
        If p.ExitCode <> 0 OrElse pick("^package: name='([^']*)'") = "" Then Return Nothing
        Return New Dictionary(Of String, String) From {
            {"package", pick("^package: name='([^']*)'")}, {"versionCode", pick("^package:.* versionCode='([^']*)'")},
            {"versionName", pick("^package:.* versionName='([^']*)'")}, {"label", pick("^application-label:'(.*)'\r?$")},
            {"activity", pick("^launchable-activity: name='([^']*)'")}, {"targetSdk", pick("^targetSdkVersion:'([^']*)'")}}
    End Function

    Function Packages() As XmlDocument
        Dim doc As New XmlDocument()
        Dim f = HostPath("/data/system/packages.xml")
        If File.Exists(f) Then doc.Load(f) Else doc.LoadXml("<?xml version='1.0' encoding='utf-8' standalone='yes' ?><packages></packages>")
        Return doc
    End Function

    Sub SavePackages(doc As XmlDocument)
        Directory.CreateDirectory(HostPath("/data/system"))
        Using w As New StreamWriter(HostPath("/data/system/packages.xml"), False, New UTF8Encoding(False))
            doc.Save(w)
        End Using
    End Sub

    Function PackageNode(doc As XmlDocument, pkg As String) As XmlElement
        Return doc.DocumentElement.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(n) n.Name = "package" AndAlso n.GetAttribute("name") = pkg)
    End Function

    Sub RemoveCode(pkg As String)
        For Each root In {"/data/app", "/mnt/asec"}
            If Not Directory.Exists(HostPath(root)) Then Continue For
            For Each folder In Directory.GetDirectories(HostPath(root))
                If Regex.IsMatch(Path.GetFileName(folder), "^" & Regex.Escape(pkg) & "-\d+$") Then Directory.Delete(folder, True)
            Next
        Next
    End Sub

    Function Install(file As String, replace As Boolean, onSd As Boolean) As String
        Dim info = Badging(file)
        If info Is Nothing Then Return "Failure [INSTALL_FAILED_INVALID_APK]"
        Dim pkg = info("package")
        Dim doc = Packages()
        Dim node = PackageNode(doc, pkg)
        Dim had = Installed().ContainsKey(pkg)
        If had AndAlso Not replace Then Return "Failure [INSTALL_FAILED_ALREADY_EXISTS]"
        If had AndAlso node IsNot Nothing AndAlso Val(info("versionCode")) < Val(node.GetAttribute("version")) Then Return "Failure [INSTALL_FAILED_VERSION_DOWNGRADE]"
        RemoveCode(pkg)
        ' No signature check is made against an already installed package, whereas Android refuses
        ' an update that is signed differently.
        Dim code = If(onSd, "/mnt/asec/", "/data/app/") & pkg & "-1"
        CopyTo(file, HostPath(code & If(onSd, "/pkg.apk", "/base.apk")))
        Dim now = Hex(CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalMilliseconds)).ToLower()
        If node Is Nothing Then
            node = doc.CreateElement("package")
            node.SetAttribute("name", pkg)
            node.SetAttribute("codePath", code)
            node.SetAttribute("version", info("versionCode"))
            node.SetAttribute("it", now)
            Dim uid = doc.DocumentElement.ChildNodes.OfType(Of XmlElement)().Select(Function(n) CInt(Val(n.GetAttribute("userId")))).DefaultIfEmpty(0).Max()
            node.SetAttribute("userId", CStr(Math.Max(uid + 1, 10000)))
            doc.DocumentElement.AppendChild(node)
        End If
        node.SetAttribute("codePath", code)
        node.SetAttribute("version", info("versionCode"))
        node.SetAttribute("ut", now)
        SavePackages(doc)
        If Not Directory.Exists(HostPath("/data/data/" & pkg)) Then
            Directory.CreateDirectory(HostPath("/data/data/" & pkg))
            Dim at = Attrs()
            at("/data/data/" & pkg) = {node.GetAttribute("userId") & ":" & node.GetAttribute("userId"), "751"}
            SaveAttrs(at)
        End If
        Return "Success"
    End Function

    ''' What the helper app does when started: lists every installed app for the PC and says it is done.
    Sub HelperApp(withVersion As Boolean)
        Dim dir = "/sdcard/Android/ARA/apkOrganize"
        Directory.CreateDirectory(HostPath(dir))
        Dim doc = Packages()
        Dim list As New StringBuilder()
        For Each kv In Installed()
            Dim info = Badging(HostPath(kv.Value))
            Dim label As String = If(info Is Nothing OrElse info("label") = "", kv.Key, info("label"))
            If withVersion AndAlso info IsNot Nothing Then label &= " v" & info("versionName")
            Dim node = PackageNode(doc, kv.Key)
            Dim time As Long
            If node IsNot Nothing AndAlso node.GetAttribute("it") <> "" Then
                time = Convert.ToInt64(node.GetAttribute("it"), 16)
            Else
                time = CLng((File.GetLastWriteTimeUtc(HostPath(kv.Value)) - New DateTime(1970, 1, 1)).TotalMilliseconds)
            End If
            list.Append(time & "," & kv.Key & "," & label & vbLf)
        Next
        File.WriteAllText(HostPath(dir & "/APKOrganize.txt"), list.ToString(), New UTF8Encoding(False))
        File.WriteAllText(HostPath(dir & "/Finish.txt"), "Finish" & vbLf)
    End Sub

    '''''''''''''''''''''''''' File transfer

    Function CopyTo(src As String, dst As String) As Long
        Directory.CreateDirectory(Path.GetDirectoryName(dst))
        File.Copy(src, dst, True)
        Return New FileInfo(dst).Length
    End Function

    Function Rate(bytes As Long, sw As Stopwatch) As String
        Dim ms = Math.Max(1L, sw.ElapsedMilliseconds)
        Return String.Format("{0} KB/s ({1} bytes in {2}.{3:000}s)", bytes * 1000 \ 1024 \ ms, bytes, ms \ 1000, ms Mod 1000)
    End Function

    Function Pull(remote As String, local As String) As Integer
        Dim dev = DevPath(remote)
        Dim src = HostPath(dev)
        If Not Exists(dev) OrElse Denied(dev) Then Console.Error.WriteLine("remote object '" & remote & "' does not exist") : Return 1
        local = local.Replace("\"c, "/"c)
        Dim sw = Stopwatch.StartNew()
        Dim bytes As Long = 0
        If Directory.Exists(src) Then
            Console.Error.WriteLine("pull: building file list...")
            Dim files = Directory.GetFiles(src, "*", SearchOption.AllDirectories).OrderBy(Function(f) f, StringComparer.Ordinal).ToList()
            For Each f In files
                Dim rel = f.Substring(src.Length).TrimStart("/"c)
                Console.Error.WriteLine("pull: " & dev.TrimEnd("/"c) & "/" & rel & " -> " & local.TrimEnd("/"c) & "/" & rel)
                bytes += CopyTo(f, Path.Combine(local, rel))
            Next
            Console.Error.WriteLine(files.Count & " files pulled. 0 files skipped.")
        Else
            If Directory.Exists(local) Then local = Path.Combine(local, Path.GetFileName(src))
            bytes = CopyTo(src, local)
        End If
        Console.Error.WriteLine(Rate(bytes, sw))
        Return 0
    End Function

    Function Push(local As String, remote As String) As Integer
        local = local.Replace("\"c, "/"c)
        If Not File.Exists(local) AndAlso Not Directory.Exists(local) Then Console.Error.WriteLine("cannot stat '" & local & "': No such file or directory") : Return 1
        Dim dev = DevPath(remote)
        If Denied(dev) Then Console.Error.WriteLine("failed to copy '" & local & "' to '" & remote & "': Permission denied") : Return 1
        Dim sw = Stopwatch.StartNew()
        Dim bytes As Long = 0
        If Directory.Exists(local) Then
            Dim files = Directory.GetFiles(local, "*", SearchOption.AllDirectories).OrderBy(Function(f) f, StringComparer.Ordinal).ToList()
            For Each f In files
                Dim rel = f.Substring(local.TrimEnd("/"c).Length).TrimStart("/"c)
                Console.Error.WriteLine("push: " & f & " -> " & dev.TrimEnd("/"c) & "/" & rel)
                bytes += CopyTo(f, HostPath(dev & "/" & rel))
            Next
            Console.Error.WriteLine(files.Count & " files pushed. 0 files skipped.")
        Else
            If Directory.Exists(HostPath(dev)) Then dev = DevPath(dev & "/" & Path.GetFileName(local))
            bytes = CopyTo(local, HostPath(dev))
        End If
        Console.Error.WriteLine(Rate(bytes, sw))
        Return 0
    End Function

    '''''''''''''''''''''''''' The phone's shell

    ''' Index of the ")" closing the "(" at open, skipping quoted text.
    Function Closing(s As String, open As Integer) As Integer
        Dim depth = 0
        Dim i = open
        While i < s.Length
            Select Case s(i)
                Case "'"c : i = s.IndexOf("'"c, i + 1) : If i < 0 Then Return s.Length
                Case "\"c : i += 1
                Case "("c : depth += 1
                Case ")"c : depth -= 1 : If depth = 0 Then Return i
            End Select
            i += 1
        End While
        Return s.Length
    End Function

    ''' Splits a line into raw words (quotes kept) and operators (";", "|", "&&", "||", each led by Chr(0)).
    Function Lex(s As String) As List(Of String)
        ' Redirections such as > and < are not recognised and stay as plain words of the command.
        Dim toks As New List(Of String)
        Dim cur As New StringBuilder()
        Dim flush = Sub()
                        If cur.Length > 0 Then toks.Add(cur.ToString()) : cur.Clear()
                    End Sub
        Dim i = 0
        While i < s.Length
            Dim c = s(i)
            If Char.IsWhiteSpace(c) Then
                flush()
            ElseIf c = ";"c OrElse c = "|"c OrElse c = "&"c Then
                flush()
                ' A lone & is taken as an operator that just ends the command, so the command runs
                ' in the foreground as after ; rather than in the background.
                Dim op As String = If(i + 1 < s.Length AndAlso s(i + 1) = c AndAlso c <> ";"c, c & c, c.ToString())
                toks.Add(Chr(0) & op)
                i += op.Length - 1
            ElseIf c = "'"c OrElse c = """"c Then
                Dim j = i + 1
                While j < s.Length AndAlso s(j) <> c
                    If c = """"c AndAlso s(j) = "\"c Then j += 1
                    j += 1
                End While
                j = Math.Min(j, s.Length - 1)
                cur.Append(s, i, j - i + 1)
                i = j
            ElseIf c = "\"c AndAlso i + 1 < s.Length Then
                cur.Append(s, i, 2)
                i += 1
            ElseIf c = "$"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "("c Then
                Dim j = Closing(s, i + 1)
                cur.Append(s, i, Math.Min(j, s.Length - 1) - i + 1)
                i = j
            Else
                cur.Append(c)
            End If
            i += 1
        End While
        flush()
        Return toks
    End Function

    ''' The value of the "$..." at i (left on its last character): $?, $NAME or the output of $(...).
    Function Dollar(s As String, ByRef i As Integer) As String
        If i + 1 >= s.Length Then Return "$"
        If s(i + 1) = "?"c Then i += 1 : Return Status.ToString()
        If s(i + 1) = "("c Then
            Dim j = Closing(s, i + 1)
            Dim inner = s.Substring(i + 2, Math.Max(0, Math.Min(j, s.Length) - i - 2))
            i = j
            Dim o As New StringWriter()
            RunLine(inner, o)
            Return o.ToString().TrimEnd(ControlChars.Lf, ControlChars.Cr)
        End If
        Dim m = Regex.Match(s.Substring(i + 1), "^[A-Za-z_][A-Za-z0-9_]*")
        If Not m.Success Then Return "$"
        i += m.Length
        Return If(Vars.ContainsKey(m.Value), Vars(m.Value), "")
    End Function

    ''' A raw word after quote removal and expansion; unquoted expansions split into several words.
    Function Expand(s As String) As List(Of String)
        ' Globbing (*, ?), ~, backquotes and ${NAME} are not expanded and stay literal, where the
        ' phone's sh would expand them.
        Dim res As New List(Of String)
        Dim cur As New StringBuilder()
        Dim has = False
        Dim i = 0
        While i < s.Length
            Dim c = s(i)
            If c = "'"c Then
                Dim j = s.IndexOf("'"c, i + 1) : If j < 0 Then j = s.Length
                cur.Append(s, i + 1, j - i - 1) : i = j : has = True
            ElseIf c = """"c Then
                i += 1
                While i < s.Length AndAlso s(i) <> """"c
                    If s(i) = "\"c AndAlso i + 1 < s.Length AndAlso "$`""\".IndexOf(s(i + 1)) >= 0 Then
                        i += 1 : cur.Append(s(i))
                    ElseIf s(i) = "$"c Then
                        cur.Append(Dollar(s, i))
                    Else
                        cur.Append(s(i))
                    End If
                    i += 1
                End While
                has = True
            ElseIf c = "\"c AndAlso i + 1 < s.Length Then
                i += 1 : cur.Append(s(i)) : has = True
            ElseIf c = "$"c Then
                Dim parts = Dollar(s, i).Split({" "c, vbTab(0), vbLf(0), vbCr(0)}, StringSplitOptions.RemoveEmptyEntries)
                For k = 0 To parts.Length - 1
                    If k > 0 Then res.Add(cur.ToString()) : cur.Clear()
                    cur.Append(parts(k)) : has = True
                Next
            Else
                cur.Append(c) : has = True
            End If
            i += 1
        End While
        If has Then res.Add(cur.ToString())
        Return res
    End Function

    ''' Runs one shell line; what it prints goes to o (error lines to the terminal).
    Sub RunLine(line As String, o As TextWriter)
        Dim pipe As New List(Of List(Of String))
        Dim cur As New List(Of String)
        Dim skip = False
        For Each t In Lex(line).Concat({Chr(0) & ";"})
            If t(0) <> ChrW(0) Then cur.Add(t) : Continue For
            pipe.Add(cur) : cur = New List(Of String)
            If t = Chr(0) & "|" Then Continue For
            If Not skip AndAlso pipe.Any(Function(p) p.Count > 0) Then
                Dim input As String = Nothing
                For k = 0 To pipe.Count - 1
                    Dim w As TextWriter = If(k = pipe.Count - 1, o, New StringWriter())
                    Status = Exec(pipe(k).SelectMany(Function(x) Expand(x)).ToList(), input, w)
                    input = w.ToString()
                Next
            End If
            pipe.Clear()
            skip = (t = Chr(0) & "&&" AndAlso Status <> 0) OrElse (t = Chr(0) & "||" AndAlso Status = 0)
        Next
    End Sub

    Function Exec(w As List(Of String), input As String, o As TextWriter) As Integer
        If w.Count = 0 Then Return Status
        ' Assignments take effect only when every word is one; a prefix such as NAME=x cmd is
        ' taken as a command named NAME=x, where sh would run cmd with NAME set.
        If w.All(Function(x) Regex.IsMatch(x, "^[A-Za-z_][A-Za-z0-9_]*=")) Then
            For Each x In w
                Vars(x.Substring(0, x.IndexOf("="c))) = x.Substring(x.IndexOf("="c) + 1)
            Next
            Return 0
        End If
        If w(0) = "busybox" AndAlso w.Count > 1 Then w.RemoveAt(0)
        Dim name = w(0)
        Dim a = w.Skip(1).ToList()
        Dim opts = String.Concat(a.Where(Function(x) x.StartsWith("-") AndAlso Not x.StartsWith("--")).Select(Function(x) x.Substring(1)))
        Dim args = a.Where(Function(x) Not x.StartsWith("-")).ToList()
        Select Case name
            Case "echo"
                ' echo prints its words as given, -n included, where the phone's sh treats -n as
                ' leaving off the newline.
                o.WriteLine(String.Join(" ", a))
                Return 0
            Case "pm"
                Dim inst = Installed()
                If a.Count > 1 AndAlso a(0) = "path" Then
                    If Not inst.ContainsKey(a(1)) Then Return 1
                    o.WriteLine("package:" & inst(a(1)))
                    Return 0
                ElseIf a.Count > 1 AndAlso a(0) = "list" AndAlso a(1) = "packages" Then
                    Dim filter = a.Skip(2).FirstOrDefault(Function(x) Not x.StartsWith("-"))
                    For Each kv In inst
                        If filter Is Nothing OrElse kv.Key.Contains(filter) Then o.WriteLine("package:" & If(a.Contains("-f"), kv.Value & "=", "") & kv.Key)
                    Next
                    Return 0
                End If
                Tty.WriteLine("Error: unknown command '" & String.Join(" ", a) & "'")
                Return 1
            Case "am"
                If a.Count > 1 AndAlso a(0) = "force-stop" Then
                    If Conf.RemoveAll(Function(l) l.StartsWith("running=" & a(1) & "/")) > 0 Then WriteConf(Phone, Conf)
                    Return 0
                ElseIf a.Count > 0 AndAlso a(0) = "start" Then
                    Dim action = "", comp = ""
                    For k = 1 To a.Count - 1
                        If a(k) = "-a" AndAlso k + 1 < a.Count Then
                            action = a(k + 1) : k += 1
                        ElseIf a(k) = "-n" AndAlso k + 1 < a.Count Then
                            comp = a(k + 1) : k += 1
                        ElseIf Not a(k).StartsWith("-") Then
                            comp = a(k)
                        End If
                    Next
                    o.WriteLine("Starting: Intent { " & If(action <> "", "act=" & action & " ", "") & "cmp=" & comp & " }")
                    Dim pkg = comp.Split("/"c)(0)
                    Dim act = comp.Substring(Math.Min(comp.Length, pkg.Length + 1))
                    If act.StartsWith(".") Then act = pkg & act
                    Dim inst = Installed()
                    Dim info = If(inst.ContainsKey(pkg), Badging(HostPath(inst(pkg))), Nothing)
                    ' Only the APK's launchable activity can be started; Android also starts the
                    ' other exported activities an APK declares.
                    If info Is Nothing OrElse info("activity") <> act Then
                        o.WriteLine("Error type 3")
                        o.WriteLine("Error: Activity class {" & pkg & "/" & act & "} does not exist.")
                        Return 1
                    End If
                    If Not Conf.Contains("running=" & pkg & "/" & act) Then Conf.Add("running=" & pkg & "/" & act) : WriteConf(Phone, Conf)
                    ' The helper's files are written before am returns, whereas on a phone am
                    ' start returns at once and the app writes them afterwards.
                    If pkg = Helper Then HelperApp(action = Helper & ".VERSION")
                    Return 0
                End If
                Tty.WriteLine("Error: Unknown command: " & a.FirstOrDefault())
                Return 1
            Case "dumpsys"
                ' dumpsys prints nothing for any service but package, gives only the package dump
                ' when no service is named, and ignores a package name after package instead of
                ' narrowing the list.
                If a.Count > 0 AndAlso a(0) <> "package" Then Return 0
                Dim doc = Packages()
                o.WriteLine("Packages:")
                For Each kv In Installed()
                    Dim node = PackageNode(doc, kv.Key)
                    Dim info = Badging(HostPath(kv.Value))
                    Dim id = (kv.Key.GetHashCode() And &HFFFFFFF).ToString("x7")
                    Dim code = kv.Value.Substring(0, kv.Value.LastIndexOf("/"c))
                    o.WriteLine("  Package [" & kv.Key & "] (" & id & "):")
                    o.WriteLine("    userId=" & If(node Is Nothing, "0", node.GetAttribute("userId")))
                    o.WriteLine("    pkg=Package{" & id & " " & kv.Key & "}")
                    Dim flags = "[ HAS_CODE ALLOW_CLEAR_USER_DATA ALLOW_BACKUP ]"
                    For Each l In {"codePath=" & code, "resourcePath=" & code, "legacyNativeLibraryDir=" & code & "/lib", "primaryCpuAbi=null", "secondaryCpuAbi=null",
                                   "versionCode=" & If(info Is Nothing, "0", info("versionCode")) & " targetSdk=" & If(info Is Nothing, "0", info("targetSdk")),
                                   "versionName=" & If(info Is Nothing, "", info("versionName")), "splits=[base]", "applicationInfo=ApplicationInfo{" & id & " " & kv.Key & "}",
                                   "flags=" & flags, "dataDir=/data/data/" & kv.Key, "supportsScreens=[small, medium, large, xlarge, resizeable, anyDensity]",
                                   "timeStamp=" & File.GetLastWriteTime(HostPath(kv.Value)).ToString("yyyy-MM-dd HH:mm:ss"), "signatures=PackageSignatures{" & id & " [" & id & "]}",
                                   "installPermissionsFixed=true installStatus=1", "pkgFlags=" & flags, "User 0:  installed=true hidden=false stopped=false notLaunched=false enabled=0"}
                        o.WriteLine("    " & l)
                    Next
                Next
                Return 0
            Case "grep"
                ' grep reads only piped input and knows only -A and -i; a file argument after the
                ' pattern is ignored, another option before the pattern becomes the pattern, and
                ' the pattern is a .NET regular expression rather than a POSIX one.
                Dim after = 0, pattern As String = Nothing, ignore = False
                For k = 0 To a.Count - 1
                    If a(k) = "-A" AndAlso k + 1 < a.Count Then
                        after = CInt(Val(a(k + 1))) : k += 1
                    ElseIf a(k).StartsWith("-A") Then
                        after = CInt(Val(a(k).Substring(2)))
                    ElseIf a(k) = "-i" Then
                        ignore = True
                    ElseIf pattern Is Nothing Then
                        pattern = a(k)
                    End If
                Next
                Dim lines = If(input, "").Split(ControlChars.Lf).Select(Function(l) l.TrimEnd(ControlChars.Cr)).ToList()
                If lines.Count > 0 AndAlso lines.Last() = "" Then lines.RemoveAt(lines.Count - 1)
                Dim left = 0, last = -2, hit = False
                For k = 0 To lines.Count - 1
                    If Regex.IsMatch(lines(k), If(pattern, ""), If(ignore, RegexOptions.IgnoreCase, RegexOptions.None)) Then
                        left = after + 1 : hit = True
                    End If
                    If left > 0 Then
                        If last >= 0 AndAlso last < k - 1 Then o.WriteLine("--")
                        o.WriteLine(lines(k)) : last = k : left -= 1
                    End If
                Next
                Return If(hit, 0, 1)
            Case "tar"
                Return Tar(a, o)
        End Select
        ' File commands: each path is checked the same way first.
        Dim rc = 0
        Select Case name
            Case "ls", "cat", "mkdir", "rm", "chmod", "chown", "find"
            Case Else
                ' cd, cp, mv and every other command not handled above report not found, though
                ' the phone's shell has them.
                Tty.WriteLine("/system/bin/sh: " & name & ": not found")
                Return 127
        End Select
        If name = "ls" AndAlso Value(Conf, "ls", "") = "toolbox" Then
            For Each ch In opts
                If "lFaRd".IndexOf(ch) < 0 Then Tty.WriteLine("ls: Unknown option '" & ch & "'. Aborting.") : Return 1
            Next
        End If
        If name = "ls" AndAlso args.Count = 0 Then args.Add("/")
        If name = "chmod" OrElse name = "chown" Then
            If args.Count < 2 Then Tty.WriteLine(name & ": Needs 2 arguments") : Return 1
        End If
        If name = "find" Then args = a.TakeWhile(Function(x) Not x.StartsWith("-")).ToList()
        Dim at As Dictionary(Of String, String()) = Nothing
        For Each p In args.Skip(If(name = "chmod" OrElse name = "chown", 1, 0))
            Dim dev = DevPath(p)
            Dim h = HostPath(dev)
            If Denied(dev) Then Tty.WriteLine(name & ": " & p & ": Permission denied") : rc = 1 : Continue For
            If name = "mkdir" Then
                If Exists(dev) Then
                    If Not opts.Contains("p") Then Tty.WriteLine("mkdir: '" & p & "': File exists") : rc = 1
                ElseIf Not opts.Contains("p") AndAlso Not Directory.Exists(Path.GetDirectoryName(h)) Then
                    Tty.WriteLine("mkdir: '" & p & "': No such file or directory") : rc = 1
                Else
                    Directory.CreateDirectory(h)
                End If
                Continue For
            End If
            If Not Exists(dev) Then
                If Not (name = "rm" AndAlso opts.Contains("f")) Then Tty.WriteLine(name & ": " & p & ": No such file or directory") : rc = 1
                Continue For
            End If
            Select Case name
                ' ls prints names only: -l gives no long listing, and -R and -d change nothing,
                ' unlike the phone's ls.
                Case "ls"
                    If File.Exists(h) Then
                        o.WriteLine(Entry(p, False, opts))
                    Else
                        For Each e In Directory.GetFileSystemEntries(h).OrderBy(Function(x) x, StringComparer.Ordinal)
                            If opts.Contains("a") OrElse Not Path.GetFileName(e).StartsWith(".") Then o.WriteLine(Entry(Path.GetFileName(e), Directory.Exists(e), opts))
                        Next
                    End If
                Case "cat"
                    If Directory.Exists(h) Then Tty.WriteLine("cat: " & p & ": Is a directory") : rc = 1 Else o.Write(File.ReadAllText(h))
                Case "rm"
                    If File.Exists(h) Then
                        File.Delete(h)
                    ElseIf opts.Contains("r") OrElse opts.Contains("R") Then
                        Directory.Delete(h, True)
                    Else
                        Tty.WriteLine("rm: " & p & ": Is a directory") : rc = 1
                    End If
                ' chmod and chown store their first argument verbatim in attrs without checking
                ' it, and -R does not reach the folder's contents.
                Case "chmod", "chown"
                    If at Is Nothing Then at = Attrs()
                    Dim cur As String() = If(at.ContainsKey(dev), at(dev), {"0:0", If(Directory.Exists(h), "755", "644")})
                    at(dev) = If(name = "chown", {args(0), cur(1)}, {cur(0), args(0)})
                Case "find"
                    ' find honours only -type d and -type f; other tests such as -name are
                    ' ignored, so every entry below the path is printed.
                    Dim type = a.SkipWhile(Function(x) x <> "-type").Skip(1).FirstOrDefault()
                    Dim all = {h}.Concat(If(Directory.Exists(h), Directory.GetFileSystemEntries(h, "*", SearchOption.AllDirectories).OrderBy(Function(x) x, StringComparer.Ordinal), Enumerable.Empty(Of String)()))
                    For Each e In all
                        If type = "d" AndAlso Not Directory.Exists(e) OrElse type = "f" AndAlso Not File.Exists(e) Then Continue For
                        o.WriteLine(If(e = h, p, p.TrimEnd("/"c) & "/" & e.Substring(h.Length).TrimStart("/"c)))
                    Next
            End Select
        Next
        If at IsNot Nothing Then SaveAttrs(at)
        Return rc
    End Function

    ''' One "ls" line: toolbox -F writes "d name" / "- name", toybox -F and -p mark folders with "/".
    Function Entry(name As String, isDir As Boolean, opts As String) As String
        If Value(Conf, "ls", "") = "toolbox" AndAlso opts.Contains("F") Then Return If(isDir, "d ", "- ") & name
        Return name & If(isDir AndAlso (opts.Contains("F") OrElse opts.Contains("p")), "/", "")
    End Function

    '''''''''''''''''''''''''' busybox tar

    Function Tar(a As List(Of String), o As TextWriter) As Integer
        Dim mode = "", archive As String = Nothing
        Dim excl As New List(Of String), paths As New List(Of String)
        For k = 0 To a.Count - 1
            Dim t = a(k)
            If t.StartsWith("--exclude=") Then
                excl.Add(t.Substring(10))
            ElseIf t = "--exclude" AndAlso k + 1 < a.Count Then
                excl.Add(a(k + 1)) : k += 1
            ElseIf t.StartsWith("-") OrElse (k = 0 AndAlso Regex.IsMatch(t, "^[cxtvfz]+$")) Then
                For Each ch In t.TrimStart("-"c)
                    If "cxt".IndexOf(ch) >= 0 Then mode = ch
                    If ch = "f"c AndAlso k + 1 < a.Count Then archive = a(k + 1) : k += 1
                Next
            Else
                ' Member names given with -x or -t select nothing; the whole archive is always
                ' extracted or listed.
                paths.Add(t)
            End If
        Next
        If mode = "" OrElse archive Is Nothing Then Tty.WriteLine("tar: need -c, -x or -t and -f ARCHIVE") : Return 1
        Dim adev = DevPath(archive)
        If Denied(adev) Then Tty.WriteLine("tar: can't open '" & archive & "': Permission denied") : Return 1
        If mode = "c" Then
            If Not Directory.Exists(Path.GetDirectoryName(HostPath(adev))) Then Tty.WriteLine("tar: can't open '" & archive & "': No such file or directory") : Return 1
            Dim rc = 0
            Dim at = Attrs()
            Using s = File.Create(HostPath(adev))
                If paths.Any(Function(p) p.StartsWith("/")) Then Tty.WriteLine("tar: removing leading '/' from member names")
                For Each p In paths
                    Dim dev = DevPath(p)
                    If Denied(dev) OrElse Not Exists(dev) Then
                        Tty.WriteLine("tar: " & p & ": " & If(Denied(dev), "Permission denied", "No such file or directory")) : rc = 1
                    Else
                        AddToTar(s, dev, adev, excl, at)
                    End If
                Next
                s.Write(New Byte(1023) {}, 0, 1024)
            End Using
            Return rc
        End If
        If Not File.Exists(HostPath(adev)) Then Tty.WriteLine("tar: can't open '" & archive & "': No such file or directory") : Return 1
        Using s = File.OpenRead(HostPath(adev))
            Dim at = Attrs()
            Dim h(511) As Byte
            Dim longName As String = Nothing
            Try
                Do
                    If Fill(s, h) < 512 Then Throw New IOException("short read")
                    If h.All(Function(b) b = 0) Then Exit Do
                    Dim sum = h.Select(Function(b, idx) If(idx >= 148 AndAlso idx < 156, 32, CInt(b))).Sum()
                    If sum <> Octal(h, 148, 8) Then Throw New IOException("invalid tar header checksum")
                    Dim name = Text(h, 0, 100)
                    If Text(h, 257, 5) = "ustar" AndAlso Text(h, 345, 155) <> "" Then name = Text(h, 345, 155) & "/" & name
                    If longName IsNot Nothing Then name = longName : longName = Nothing
                    Dim size = Octal(h, 124, 12)
                    Dim data(CInt(size) - 1) As Byte
                    If Fill(s, data) < size Then Throw New IOException("short read")
                    s.Seek((512 - size Mod 512) Mod 512, SeekOrigin.Current)
                    Dim type = ChrW(h(156))
                    If type = "L"c Then longName = Encoding.UTF8.GetString(data).TrimEnd(ChrW(0)) : Continue Do
                    If mode = "t" Then o.WriteLine(name) : Continue Do
                    Dim dev = DevPath(name)
                    If Denied(dev) Then Throw New IOException(name & ": Permission denied")
                    If type = "5"c Then
                        Directory.CreateDirectory(HostPath(dev))
                    ElseIf type = "0"c OrElse type = ChrW(0) Then
                        Directory.CreateDirectory(Path.GetDirectoryName(HostPath(dev)))
                        File.WriteAllBytes(HostPath(dev), data)
                    Else
                        ' Entries other than regular files and folders, such as symbolic links,
                        ' are skipped, where busybox tar creates them.
                        Continue Do
                    End If
                    at(dev) = {Octal(h, 108, 8) & ":" & Octal(h, 116, 8), Convert.ToString(CInt(Octal(h, 100, 8)) And &O7777, 8)}
                Loop
            Catch ex As IOException
                Tty.WriteLine("tar: " & ex.Message)
                Return 1
            Finally
                If mode = "x" Then SaveAttrs(at)
            End Try
        End Using
        Return 0
    End Function

    Sub AddToTar(s As Stream, dev As String, skip As String, excl As List(Of String), at As Dictionary(Of String, String()))
        Dim name = dev.TrimStart("/"c)
        If dev = skip OrElse name.Split("/"c).Any(Function(part) excl.Any(Function(x) part Like x)) Then Return
        Dim h = HostPath(dev)
        Dim isDir = Directory.Exists(h)
        Dim a As String() = If(at.ContainsKey(dev), at(dev), {"0:0", If(isDir, "755", "644")})
        Dim owner = a(0).Split(":"c)
        Dim data As Byte() = If(isDir, New Byte() {}, File.ReadAllBytes(h))
        Dim b(511) As Byte
        If isDir Then name &= "/"
        Dim n = Encoding.UTF8.GetBytes(name)
        If n.Length > 100 Then
            Dim cut = name.LastIndexOf("/"c, name.Length - 2)
            While cut > 0 AndAlso Encoding.UTF8.GetByteCount(name.Substring(cut + 1)) > 100
                cut = name.LastIndexOf("/"c, cut - 1)
            End While
            Put(b, 345, name.Substring(0, Math.Max(cut, 0)), 155)
            n = Encoding.UTF8.GetBytes(name.Substring(cut + 1))
        End If
        Array.Copy(n, b, Math.Min(100, n.Length))
        Put(b, 100, Convert.ToString(Convert.ToInt32(a(1), 8), 8).PadLeft(7, "0"c), 8)
        Put(b, 108, Convert.ToString(CLng(Val(owner(0))), 8).PadLeft(7, "0"c), 8)
        Put(b, 116, Convert.ToString(CLng(Val(owner(owner.Length - 1))), 8).PadLeft(7, "0"c), 8)
        Put(b, 124, Convert.ToString(CLng(data.Length), 8).PadLeft(11, "0"c), 12)
        Put(b, 136, Convert.ToString(CLng((File.GetLastWriteTimeUtc(h) - New DateTime(1970, 1, 1)).TotalSeconds), 8).PadLeft(11, "0"c), 12)
        b(156) = AscW(If(isDir, "5"c, "0"c))
        Put(b, 257, "ustar", 6)
        Put(b, 263, "00", 2)
        Put(b, 148, "        ", 8)
        Put(b, 148, Convert.ToString(b.Sum(Function(x) CInt(x)), 8).PadLeft(6, "0"c) & ChrW(0) & " ", 8)
        s.Write(b, 0, 512)
        s.Write(data, 0, data.Length)
        s.Write(New Byte(511) {}, 0, (512 - data.Length Mod 512) Mod 512)
        If isDir Then
            For Each e In Directory.GetFileSystemEntries(h).OrderBy(Function(x) x, StringComparer.Ordinal)
                AddToTar(s, dev.TrimEnd("/"c) & "/" & Path.GetFileName(e), skip, excl, at)
            Next
        End If
    End Sub

    Sub Put(b As Byte(), at As Integer, s As String, len As Integer)
        Dim x = Encoding.UTF8.GetBytes(s)
        Array.Copy(x, 0, b, at, Math.Min(len, x.Length))
    End Sub

    Function Text(b As Byte(), at As Integer, len As Integer) As String
        Return Encoding.UTF8.GetString(b, at, len).Split(ChrW(0))(0)
    End Function

    Function Octal(b As Byte(), at As Integer, len As Integer) As Long
        Dim t = Text(b, at, len).Trim()
        Return If(t = "", 0L, Convert.ToInt64(t, 8))
    End Function

    Function Fill(s As Stream, buf As Byte()) As Integer
        Dim got = 0
        While got < buf.Length
            Dim n = s.Read(buf, got, buf.Length - got)
            If n = 0 Then Exit While
            got += n
        End While
        Return got
    End Function
End Module
