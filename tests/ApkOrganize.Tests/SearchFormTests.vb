''' <summary>
''' Tests the search form run from a word-list file, as the .txt command line does: the list path
''' goes in the form's Tag, and Show loads it and scans the folder in Settings.LastPath. The first
''' test checks which files are found, that a missing name is logged, and that the copy runs in the
''' background. It answers the folder dialog with a timer and pumps messages until CopyWorker
''' finishes. The second test registers the push tool under the current user and waits for the
''' tool's log file to show what it was handed.
''' </summary>
Public Class SearchFormTests
    <Fact>
    Public Sub ListFileScanFindsListedNamesLogsTheMissingAndCopiesTheFound()
        ' NewFolder deletes any earlier contents, so each run starts with empty scan, list and
        ' copy folders.
        Dim folder = NewFolder("search-folder"), lists = NewFolder("search-list"), dest = NewFolder("search-copy")
        Directory.CreateDirectory(Path.Combine(folder, "games"))
        ' One file sits in the games subfolder, so the scan has to descend into subfolders. The
        ' names carry version suffixes while the list holds only base names such as Racer.
        For Each name In {"Notes v1.0.apk", "Maps v2.0.apk", "Clock v12.apk", Path.Combine("games", "Racer v3.1.apk")}
            File.WriteAllText(Path.Combine(folder, name), name)
        Next
        Dim list = Path.Combine(lists, "wanted.txt")
        ' Calc has no file, so it is the one name expected in the log.
        File.WriteAllLines(list, {"Notes", "Racer", "Calc", "Clock"})
        OnUi(Sub()
                 CompareFormTests.AnswerDialogs()
                 StartProgram()
                 Settings.LastPath = folder
                 ' As the .txt command line does: the list path in Tag, then Show loads it and scans.
                 Dim f = AppForms.SearchForm
                 f.Tag = list
                 f.Show()
                 ' lst3 holds full paths in no fixed order, so only file names are compared,
                 ' sorted.
                 Assert.Equal({"Clock v12.apk", "Notes v1.0.apk", "Racer v3.1.apk"}, f.lst3.Items.Cast(Of String).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(x) x).ToArray())
                 Assert.Equal("Calc Not found !", AppForms.LogForm.logText.Text.Trim())
                 ' The folder dialog is answered here, and not closed by the dialog answerer.
                 CompareFormTests._answering.Stop()
                 ' PerformClick blocks in the modal folder dialog, and this timer, ticking every
                 ' 50 ms on the same thread, fills in dest and sets OK. The Using disposes the
                 ' timer once the click returns.
                 Using tm As New Timer With {.Interval = 50}
                     AddHandler tm.Tick, Sub() AnswerFolderDialog(dest)
                     tm.Start()
                     f.CopyBTN.PerformClick()
                 End Using
                 CompareFormTests._answering.Start()
                 ' While the copy runs, Scan and Move wait.
                 Assert.False(f.ScanBTN.Enabled OrElse f.MoveBTN.Enabled)
                 Assert.True(Pump(Function() Not f.CopyWorker.IsBusy))
                 ' Directory.GetFiles is not recursive, so Racer from games must have been copied
                 ' flat into dest, beside the other two.
                 Assert.Equal({"Clock v12.apk", "Notes v1.0.apk", "Racer v3.1.apk"}, Directory.GetFiles(dest).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray())
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub SendToFastPushHandsOverEveryFoundFile()
        Dim folder = NewFolder("search-push"), log = Path.Combine(NewFolder("search-push-log"), "push.log")
        File.WriteAllText(Path.Combine(folder, "Notes v1.0.apk"), "x")
        File.WriteAllLines(Path.Combine(folder, "wanted.txt"), {"Notes"})
        ' The path uses the same /C/... form as ProgramData, and it is written before the program
        ' reads it.
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\ZENMEVEL\FastPush")
            key.SetValue("Path", "/C/Windows/System32/FastPush.exe")
            key.SetValue("Version", "1.4.2")
        End Using
        Environment.SetEnvironmentVariable("FASTPUSH_LOG", log)
        OnUi(Sub()
                 CompareFormTests.AnswerDialogs()
                 StartProgram()
                 Settings.LastPath = folder
                 Dim f = AppForms.SearchForm
                 ' The list sits in the scanned folder itself, and only Notes v1.0.apk matches its
                 ' one name.
                 f.Tag = Path.Combine(folder, "wanted.txt")
                 f.Show()
                 f.FastPushBTN.PerformClick()
                 ' The log appears only after the handover finishes, so messages are pumped until
                 ' the file exists.
                 Assert.True(Pump(Function() File.Exists(log)))
                 ' The expected content is the found file's full path followed by |Choose.
                 Assert.Equal(folder & "\Notes v1.0.apk|Choose", File.ReadAllText(log).Trim())
                 f.Close()
             End Sub)
    End Sub
End Class
