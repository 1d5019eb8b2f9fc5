Imports System.Reflection

Public Class CompareFormTests
    ''' <summary>Opens Compare from MainForm with the target folder as LastPath and drops the new files on the grid.</summary>
    Private Shared Function OpenCompare(target As String, method As Integer, ParamArray newFiles As String()) As CompareForm
        AnswerDialogs()
        StartProgram()
        Settings.LastPath = target
        Settings.CompareMethod = method
        Settings.AutoCheckCategory = False
        Settings.ExceptionsPath = ""
        AppForms.MainForm.Show()
        AppForms.MainForm.CompareBTN.PerformClick()
        Dim f = AppForms.CompareForm
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, newFiles), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        GetType(CompareForm).GetMethod("OnFormDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.DataGridView1, drop})
        Return f
    End Function

    ''' <summary>While alive, answers the program's modal dialogs: MessageForm with Yes (else OK), any other dialog is closed.</summary>
    Friend Shared Function AnswerDialogs() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray()
                                   Dim m = TryCast(d, MessageForm)
                                   If m Is Nothing Then
                                       d.Close()
                                   ElseIf m.YesBTN.Visible Then
                                       m.YesBTN.PerformClick()
                                   Else
                                       m.OkBTN.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Touch(folder As String, name As String) As String
        File.WriteAllText(Path.Combine(folder, name), name)
        Return Path.Combine(folder, name)
    End Function

    Private Shared Sub Scan(f As CompareForm)
        f.ScanButton.PerformClick()
        Assert.True(Pump(Function() Not f.scanWorker.IsBusy))
    End Sub

    <Fact>
    Public Sub ScanByLabelAndVersionMatchesNotesOnly()
        Dim target = NewFolder("compare-target"), incoming = NewFolder("compare-new")
        Touch(target, "Notes v1.0.apk") : Touch(target, "Maps v2.0.apk")
        OnUi(Sub()
                 Dim f = OpenCompare(target, 0, Touch(incoming, "Notes v1.1.apk"), Touch(incoming, "Calc v1.0.apk"))
                 Scan(f)
                 Dim rows = f.DataGridView1.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(1).Value))
                 Assert.Equal("Notes v1.0", rows("Notes v1.1"))
                 Assert.True(String.IsNullOrEmpty(rows("Calc v1.0")))
                 f.Close()
             End Sub)
    End Sub
End Class
