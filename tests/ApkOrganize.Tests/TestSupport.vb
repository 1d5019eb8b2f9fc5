Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms as the program does: on one UI thread with a message loop, so that
''' My.Forms' default instances, timers and BackgroundWorker completions all meet on that thread.
''' tests/run starts the runner with the environment of the start command (MONO_IOMAP, Windir,
''' UserProfile, PHONE_HOME) and the stand-ins in place.
''' </summary>
Friend Module TestSupport
    Private _ui As Control
    Private _started As Boolean
    Private ReadOnly _ready As New ManualResetEvent(False)

    Friend ReadOnly Property ProgramData As String = "/C/ProgramData/ZENMEVEL/apkOrganize"

    Friend ReadOnly Property AppForms As ApkOrganize.My.MyProject.MyForms
        Get
            Return ApkOrganize.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Property Settings As ApkOrganize.My.MySettings
        Get
            Return ApkOrganize.My.MySettings.Default
        End Get
    End Property

    ''' <summary>Runs the test's body on the UI thread and rethrows what it threw.</summary>
    Friend Sub OnUi(body As Action)
        SyncLock _ready
            If _ui Is Nothing Then
                Dim thread As New Thread(Sub()
                                             _ui = New Control()
                                             _ui.CreateControl()
                                             Dim unused = _ui.Handle
                                             _ready.Set()
                                             Application.Run()
                                         End Sub)
                thread.SetApartmentState(ApartmentState.STA)
                thread.IsBackground = True
                thread.Start()
                _ready.WaitOne()
            End If
        End SyncLock
        Dim failure As ExceptionDispatchInfo = Nothing
        _ui.Invoke(Sub()
                       Try
                           body()
                       Catch ex As Exception
                           failure = ExceptionDispatchInfo.Capture(ex)
                       End Try
                   End Sub)
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>Pumps the UI thread's messages until the condition holds or the time runs out.</summary>
    Friend Function Pump(condition As Func(Of Boolean), Optional seconds As Integer = 60) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While DateTime.Now < until
        Return condition()
    End Function

    ''' <summary>Starts the program as its users do, once: StartForm's Load unpacks the tools and languages and shows MainForm.</summary>
    Friend Sub StartProgram()
        If _started Then Return
        _started = True
        ' The start check opens the change log, the developer message and the update window as dialogs.
        WithDialogsClosed(Sub()
                              AppForms.StartForm.Show()
                              Pump(Function() AppForms.MainForm.Visible AndAlso Not AppForms.StartForm.BackgroundWorker1.IsBusy, 60)
                              Pump(Function() False, 2)
                          End Sub)
    End Sub

    ''' <summary>Runs the body while a timer closes every dialog the program opens.</summary>
    Friend Sub WithDialogsClosed(body As Action)
        Using closer As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                            dialog.Close()
                                        Next
                                    End Sub
            closer.Start()
            body()
        End Using
    End Sub

    ''' <summary>Answers the folder dialog now shown (on Mono a modal form holding the FolderBrowserDialog) with the folder.</summary>
    Friend Sub AnswerFolderDialog(folder As String)
        Dim d = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        Dim dialog = TryCast(d?.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(d), FolderBrowserDialog)
        If dialog IsNot Nothing Then dialog.SelectedPath = folder : d.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>A fresh empty folder for one test.</summary>
    Friend Function NewFolder(name As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), "apkorganize-tests", name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
