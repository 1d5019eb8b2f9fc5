' On close, stops pending work, stores the window size as "Max" or "WxH", shows MainForm again
' unless Tag is a single space, and saves the settings.
Partial Public Class CompareForm
    Inherits System.Windows.Forms.Form

    Private Sub SaveFormSizeOnClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any failing step is skipped, so Settings.Save still runs.
        On Error Resume Next
        _cancelRequested = True
        If WindowState = FormWindowState.Maximized Then
            My.Settings.FormSize = "Max"
        Else
            ' A window 800 wide and 600 high is stored as "800x600".
            My.Settings.FormSize = Width & "x" & Height
        End If
        If Not Me.Tag = " " Then
            MainForm.RightToLeft = Me.RightToLeft
            MainForm.Owner = Me
            MainForm.Show()
            MainForm.Owner = Nothing
        End If
        My.Settings.Save()
    End Sub
End Class
