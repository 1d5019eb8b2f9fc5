' Makes the program a single-instance Windows Forms application with StartForm as its main form,
' and routes the command line of every later launch into the instance that is already running. On
' each later launch the StartupNextInstance handler first records which of seven known forms are
' open. It then reads the first argument's suffix (|installA, |install, |renameA, |rename,
' |compareA) or its .apk extension and appends a row to the grid of the matching open form. When
' none of the listed forms is open, it instead gives the argument and a target form name to
' MonitorForm. The seven flag fields are the only state shared between calls, and each call resets
' and refills them before it uses them.
Imports ApkOrganize
Namespace My
Partial Friend Class MyApplication
    Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    ''' <summary>
    ''' Flags are set by scanning OpenForms at the start of each StartupNextInstance call. They are
    ''' class fields, so they keep their values between calls and must be cleared first.
    ''' </summary>
    Dim InstallFormOpen As Boolean
    Dim RenameFormOpen As Boolean
    Dim CompareFormOpen As Boolean
    Dim SearchFormOpen As Boolean
    Dim MainFormOpen As Boolean
    Dim BackupFormOpen As Boolean
    Dim HandleFormOpen As Boolean

    ''' <summary>
    ''' Runs in the first instance whenever the program is launched again, because IsSingleInstance
    ''' is set in the constructor; e.CommandLine holds the new launch's arguments. Only
    ''' e.CommandLine(0) is looked at. FormNotOpen is True when at least one listed form is open,
    ''' despite its name.
    ''' </summary>
    Private Sub MyApp_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        Dim FormNotOpen As Boolean = False
        ' Without this reset, a form closed since the previous launch would still count as open
        ' and receive rows in its grid.
        InstallFormOpen = False : RenameFormOpen = False : CompareFormOpen = False : SearchFormOpen = False : MainFormOpen = False : BackupFormOpen = False
        HandleFormOpen = False

        ' Default target for MonitorForm: the application's main form, which OnCreateMainForm sets
        ' to StartForm. It is replaced only when a suffix branch below matches.
        Dim MainName As String = MainForm.Name

        ' Any exception in the handler ends it quietly, so a failed launch leaves the running
        ' instance as it was.
        Try
            ' Continue For moves on to the next open form, so every listed form that is open
            ' sets its flag. Reading My.Forms.X.Name uses X's default instance and
            ' creates it if it does not exist yet.
            For Index = 0 To My.Application.OpenForms.Count - 1
                If My.Application.OpenForms(Index).Name = My.Forms.InstallForm.Name Then
                    InstallFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If

                If My.Application.OpenForms(Index).Name = My.Forms.RenameForm.Name Then
                    RenameFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If

                If My.Application.OpenForms(Index).Name = My.Forms.CompareForm.Name Then
                    CompareFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If

                If My.Application.OpenForms(Index).Name = My.Forms.SearchForm.Name Then
                    SearchFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If

                If My.Application.OpenForms(Index).Name = My.Forms.MainForm.Name Then
                    MainFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If

                If My.Application.OpenForms(Index).Name = My.Forms.BackupForm.Name Then
                    BackupFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If

                If My.Application.OpenForms(Index).Name = My.Forms.HandleForm.Name Then
                    HandleFormOpen = True
                    FormNotOpen = True
                    Continue For
                End If
            Next

            ' A launch without arguments only matters when no listed form is open; then the main
            ' form's name is queued in MonitorForm as its target.
            If Not e.CommandLine.Any Then
                If FormNotOpen = False Then
                    MainName = MainForm.Name
                    My.Forms.MonitorForm.TargetForm = MainName
                    My.Forms.MonitorForm.DataGridView1.Rows.Add(MainName)
                End If

                ' Hides MonitorForm's Notif on this path. The Return then skips all argument
                ' handling below.
                My.Forms.MonitorForm.Notif.Visible = False

                Return
            Else
                ' The argument is a file path with a routing tag appended. For example,
                ' "dir\app.apk|installA" is stripped to "dir\app.apk", and the grid cell shows
                ' "app". The row goes into InstallForm's column 1 only if that form is already
                ' open; otherwise the request falls through to the MonitorForm step at the end.
                If e.CommandLine(0).EndsWith("|installA") Then
                    MainName = My.Forms.InstallForm.Name
                    If InstallFormOpen = True Then
                        ' Rows.Add appends an empty row, and every following line addresses it as
                        ' the last row, Rows.Count - 1.
                        My.Forms.InstallForm.DataGridView1.Rows.Add()
                        ' With the uninstaller option checked, the tooltip holds the third
                        ' |-separated field returned by RenameClass.Rename instead of the path. If
                        ' Rename returns an empty string, which also covers Nothing under VB
                        ' string comparison, the added row keeps empty cells.
                        If My.Forms.InstallForm.UninstallerToolStripMenuItem.Checked Then
                            Dim RenameResult As String = apkOrganize.RenameClass.Rename(e.CommandLine(0).Replace("|installA", ""))
                            If Not RenameResult = "" Then
                                Dim Content() As String = RenameResult.Split("|")
                                My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = Content(2)
                                My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|installA", ""))
                            End If
                        Else
                            My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = e.CommandLine(0).Replace("|installA", "")
                            My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|installA", ""))
                        End If
                        ' All rows are selected only while the start form's IsFirstRun timer is
                        ' enabled.
                        If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.InstallForm.DataGridView1.SelectAll()
                    End If
                Else
                    ' Same handling as |installA. The order of the two tests does not matter,
                    ' because a string ending in "|installA" never ends with "|install".
                    If e.CommandLine(0).EndsWith("|install") Then
                        MainName = My.Forms.InstallForm.Name
                        If InstallFormOpen = True Then
                            My.Forms.InstallForm.DataGridView1.Rows.Add()
                            If My.Forms.InstallForm.UninstallerToolStripMenuItem.Checked Then
                                Dim RenameResult As String = apkOrganize.RenameClass.Rename(e.CommandLine(0).Replace("|install", ""))
                                If Not RenameResult = "" Then
                                    Dim Content() As String = RenameResult.Split("|")
                                    My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = Content(2)
                                    My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|install", ""))
                                End If
                            Else
                                My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = e.CommandLine(0).Replace("|install", "")
                                My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|install", ""))
                            End If
                            If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.InstallForm.DataGridView1.SelectAll()
                        End If
                    Else
                        ' RenameForm keeps the full path in the tooltip of column 0 and the bare
                        ' file name as the value. The |rename variant below does the same.
                        If e.CommandLine(0).EndsWith("|renameA") Then
                            MainName = My.Forms.RenameForm.Name
                            If RenameFormOpen = True Then
                                My.Forms.RenameForm.DataGridView1.Rows.Add()
                                My.Forms.RenameForm.DataGridView1.Item(0, My.Forms.RenameForm.DataGridView1.Rows.Count - 1).ToolTipText = e.CommandLine(0).Replace("|renameA", "")
                                My.Forms.RenameForm.DataGridView1.Item(0, My.Forms.RenameForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|renameA", ""))
                                If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.RenameForm.DataGridView1.SelectAll()
                            End If
                        Else
                            If e.CommandLine(0).EndsWith("|rename") Then
                                MainName = My.Forms.RenameForm.Name
                                If RenameFormOpen = True Then
                                    My.Forms.RenameForm.DataGridView1.Rows.Add()
                                    My.Forms.RenameForm.DataGridView1.Item(0, My.Forms.RenameForm.DataGridView1.Rows.Count - 1).ToolTipText = e.CommandLine(0).Replace("|rename", "")
                                    My.Forms.RenameForm.DataGridView1.Item(0, My.Forms.RenameForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|rename", ""))
                                    If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.RenameForm.DataGridView1.SelectAll()
                                End If
                            Else
                                ' Unlike install and rename, CompareForm's tooltip holds only the
                                ' folder. For "dir\app.apk|compareA", the value is "app" and the
                                ' tooltip is "dir".
                                If e.CommandLine(0).EndsWith("|compareA") Then
                                    MainName = My.Forms.CompareForm.Name
                                    If CompareFormOpen = True Then
                                        My.Forms.CompareForm.DataGridView1.Rows.Add()
                                        My.Forms.CompareForm.DataGridView1.Item(0, My.Forms.CompareForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).Replace("|compareA", ""))
                                        My.Forms.CompareForm.DataGridView1.Item(0, My.Forms.CompareForm.DataGridView1.Rows.Count - 1).ToolTipText = IO.Path.GetDirectoryName(e.CommandLine(0).Replace("|compareA", ""))
                                        If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.CompareForm.DataGridView1.SelectAll()
                                    End If
                                Else
                                    ' A plain .apk path, matched in any letter case, has no tag.
                                    ' It goes to the first open form in the order InstallForm,
                                    ' RenameForm, CompareForm, BackupForm, and the framework is
                                    ' asked to bring the running instance forward.
                                    If e.CommandLine(0).EndsWith(".apk", System.StringComparison.OrdinalIgnoreCase) Then
                                        e.BringToForeground = True
                                        ' Errors while adding the row are swallowed here, and
                                        ' control continues to the final MonitorForm step below.
                                        Try
                                            If InstallFormOpen = True Then
                                                My.Forms.InstallForm.DataGridView1.Rows.Add()
                                                If My.Forms.InstallForm.UninstallerToolStripMenuItem.Checked Then
                                                    Dim RenameResult As String = apkOrganize.RenameClass.Rename(e.CommandLine(0))
                                                    If Not RenameResult = "" Then
                                                        Dim Content() As String = RenameResult.Split("|")
                                                        My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = Content(2)
                                                        My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0))
                                                    End If
                                                Else
                                                    My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).ToolTipText = e.CommandLine(0)
                                                    My.Forms.InstallForm.DataGridView1.Item(1, My.Forms.InstallForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0))
                                                End If
                                                If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.InstallForm.DataGridView1.SelectAll()
                                            Else
                                                If RenameFormOpen = True Then
                                                    My.Forms.RenameForm.DataGridView1.Rows.Add()
                                                    My.Forms.RenameForm.DataGridView1.Item(0, My.Forms.RenameForm.DataGridView1.Rows.Count - 1).ToolTipText = e.CommandLine(0).ToString()
                                                    My.Forms.RenameForm.DataGridView1.Item(0, My.Forms.RenameForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).ToString())
                                                    If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.RenameForm.DataGridView1.SelectAll()
                                                Else
                                                    If CompareFormOpen = True Then
                                                        My.Forms.CompareForm.DataGridView1.Rows.Add()
                                                        My.Forms.CompareForm.DataGridView1.Item(0, My.Forms.CompareForm.DataGridView1.Rows.Count - 1).Value = IO.Path.GetFileNameWithoutExtension(e.CommandLine(0).ToString())
                                                        My.Forms.CompareForm.DataGridView1.Item(0, My.Forms.CompareForm.DataGridView1.Rows.Count - 1).ToolTipText = IO.Path.GetDirectoryName(e.CommandLine(0).ToString())
                                                        If My.Forms.StartForm.IsFirstRun.Enabled = True Then My.Forms.CompareForm.DataGridView1.SelectAll()
                                                    Else
                                                        ' BackupForm rows come from RenameClass.Rename.
                                                        ' Field 0 becomes the shown name, and field 2 names
                                                        ' a folder under My.Settings.BackupDirectory. A
                                                        ' result with an empty field 2 adds no row.
                                                        If BackupFormOpen = True Then
                                                            Dim Content As String = apkOrganize.RenameClass.Rename(e.CommandLine(0)).ToString()
                                                            If Not Content = "" Then
                                                                Dim Parts As String() = Content.Split("|")
                                                                If Not Parts(2) = "" Then
                                                                    My.Forms.BackupForm.DataGridView1.Rows.Add()
                                                                    Dim RowIndex As Integer = My.Forms.BackupForm.DataGridView1.Rows.Count - 1
                                                                    My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText = Parts(2)
                                                                    My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).Value = Parts(0)

                                                                    ' Column 1 starts with the backup folder's creation
                                                                    ' time. A lib file read below may overwrite it. If
                                                                    ' the folder is missing, column 1 is cleared and
                                                                    ' columns 3 and 4 stay unset.
                                                                    If My.Computer.FileSystem.DirectoryExists(My.Settings.BackupDirectory & "\" & My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells(0).ToolTipText) Then
                                                                        My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells(1).Value = My.Computer.FileSystem.GetDirectoryInfo(My.Settings.BackupDirectory & "\" & My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells(0).ToolTipText).CreationTime.ToString()

                                                                        ' The archive is looked up as
                                                                        ' <BackupDirectory>\<field 2>\<field 2>.tar. For
                                                                        ' field 2 "pkg", that is "...\pkg\pkg.tar". Column 4
                                                                        ' receives the text "True" or "False", not a
                                                                        ' Boolean.
                                                                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText.ToString() & "\" & My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText.ToString() & ".tar") Then My.Forms.BackupForm.DataGridView1.Item(4, RowIndex).Value = "True" Else My.Forms.BackupForm.DataGridView1.Item(4, RowIndex).Value = "False"
                                                                        ' Same lookup with the .apk extension, with the
                                                                        ' result stored in column 3.
                                                                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText.ToString() & "\" & My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText.ToString() & ".apk") Then My.Forms.BackupForm.DataGridView1.Item(3, RowIndex).Value = "True" Else My.Forms.BackupForm.DataGridView1.Item(3, RowIndex).Value = "False"

                                                                        ' When the folder holds APKOrganize.lib, its first
                                                                        ' line replaces the shown name and its second line
                                                                        ' replaces the creation time in column 1.
                                                                        If My.Computer.FileSystem.FileExists(My.Settings.BackupDirectory & "\" & My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText.ToString() & "\APKOrganize.lib") Then
                                                                            Dim Reader As New IO.StreamReader(My.Settings.BackupDirectory & "\" & My.Forms.BackupForm.DataGridView1.Item(0, RowIndex).ToolTipText.ToString() & "\APKOrganize.lib")
                                                                            Dim RunLine As String = Nothing
                                                                            RunLine = Reader.ReadLine()
                                                                            ' ReadLine returns Nothing at end of file, and VB's
                                                                            ' = treats Nothing as an empty string. A missing
                                                                            ' line and an empty line are therefore both skipped,
                                                                            ' and the cell keeps its earlier value.
                                                                            If Not RunLine = Nothing Then My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells(0).Value = RunLine
                                                                            RunLine = Nothing
                                                                            RunLine = Reader.ReadLine()
                                                                            If Not RunLine = Nothing Then
                                                                                My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells(1).Value = RunLine
                                                                                ' A second line with "|" is turned into a sortable
                                                                                ' digit string. Spaces are removed, then every date
                                                                                ' part split on "/" and every time part split on ":"
                                                                                ' is padded to two digits and concatenated. For
                                                                                ' example, "5/12 | 7:30" becomes "05120730". Parts
                                                                                ' are kept in the order the file has them.
                                                                                If RunLine.Contains("|") Then
                                                                                    RunLine = RunLine.Replace(" ", "")
                                                                                    Dim DateTimeParts As String() = RunLine.Split("|")
                                                                                    RunLine = ""
                                                                                    Dim DateParts As String() = DateTimeParts(0).Split("/")
                                                                                    For Counter = 0 To DateParts.Length - 1
                                                                                        If DateParts(Counter).Length = 1 Then RunLine = RunLine & "0" & DateParts(Counter) Else RunLine = RunLine & DateParts(Counter)
                                                                                    Next
                                                                                    Dim TimeParts As String() = DateTimeParts(1).Split(":")
                                                                                    For Counter = 0 To TimeParts.Length - 1
                                                                                        If TimeParts(Counter).Length = 1 Then RunLine = RunLine & "0" & TimeParts(Counter) Else RunLine = RunLine & TimeParts(Counter)
                                                                                    Next
                                                                                End If
                                                                                ' DateSort is addressed by column name and gets
                                                                                ' either the padded digits or, when the line has no
                                                                                ' "|", the line unchanged.
                                                                                My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells("DateSort").Value = RunLine
                                                                            End If
                                                                            Reader.Close()
                                                                        End If
                                                                    Else
                                                                        My.Forms.BackupForm.DataGridView1.Rows.Item(RowIndex).Cells(1).Value = Nothing
                                                                    End If
                                                                End If
                                                            End If
                                                        Else
                                                            ' This branch is reached only when none of the first
                                                            ' four forms is open. If no listed form is open at
                                                            ' all, the path is parked in MonitorForm's grid Tag
                                                            ' with HandleForm as the target.
                                                            If FormNotOpen = False Then
                                                                My.Forms.MonitorForm.DataGridView1.Tag = e.CommandLine(0).ToString()
                                                                My.Forms.MonitorForm.TargetForm = My.Forms.HandleForm.Name
                                                                My.Forms.MonitorForm.DataGridView1.Rows.Add(My.Forms.HandleForm.Name)
                                                                ' Returning here keeps the generic step below from
                                                                ' overwriting Tag and TargetForm with MainName and
                                                                ' adding a second MonitorForm row. It also skips the
                                                                ' Notif change.
                                                                Return
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Shared final step for every argument case. When no listed form was open, MonitorForm
            ' receives the raw argument, suffix included, in its grid Tag, and MainName as its
            ' target. When some listed form was open but the matching one was not, the request is
            ' dropped.
            If FormNotOpen = False Then
                My.Forms.MonitorForm.DataGridView1.Tag = e.CommandLine(0).ToString()
                My.Forms.MonitorForm.TargetForm = MainName
                My.Forms.MonitorForm.DataGridView1.Rows.Add(MainName)
            End If
            ' Reached after any argument case that did not return early.
            My.Forms.MonitorForm.Notif.Visible = False

        Catch ex As Exception : End Try
    End Sub

    ''' <summary>
    ''' The debugger steps over this constructor instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        ' Windows authentication makes My.User reflect the logged-on Windows account.
        MyBase.New(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        ' Only one process runs; later launches raise StartupNextInstance in it and then exit.
        Me.IsSingleInstance = True
        Me.EnableVisualStyles = True
        ' My.Settings values, including BackupDirectory used above, are written back when the
        ' program exits.
        Me.SaveMySettingsOnExit = True
        ' The process ends when the main form, StartForm, closes, even if other forms are still
        ' open.
        Me.ShutdownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

    ''' <summary>
    ''' Called once by the framework at startup to choose the main form.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub OnCreateMainForm()
        ' Uses StartForm's default instance, so MainForm.Name in StartupNextInstance reads this
        ' form's name.
        Me.MainForm = My.Forms.StartForm
    End Sub
End Class
End Namespace
