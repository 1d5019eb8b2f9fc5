Public Class NotificationForm
    Public SenderForm As Form
    Dim BySettingOpacity As Single
    Private Sub NotificationForm_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifText.MouseDown, MyBase.MouseDown
        'AVOID ERRORS
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'BRING THE SENDER FORM TO FRONT
            SenderForm.BringToFront()
            'RESTORE THE SENDER FORM
            If SenderForm.WindowState = FormWindowState.Minimized Then
                SenderForm.WindowState = FormWindowState.Normal
            End If
            'FOCUS THE SENDER FORM
            SenderForm.Focus()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            'BRING THE SENDER FORM TO FRONT
            SenderForm.BringToFront()
            'RESTORE THE SENDER FORM
            If SenderForm.WindowState = FormWindowState.Minimized Then
                SenderForm.WindowState = FormWindowState.Normal
            End If
            'FOCUS THE SENDER FORM
            SenderForm.Focus()
            ' FORMS ARE MATCHED BY NAME. ONLY THE INSTALL AND BACKUP FORMS OPEN A LOG, OTHERS ARE
            ' ONLY FOCUSED.
            If SenderForm.Name = My.Forms.InstallForm.Name Then
                My.Forms.InstallForm.ShowLogToolStripMenuItem_Click(Nothing, Nothing)
            ElseIf SenderForm.Name = My.Forms.BackupForm.Name Then
                My.Forms.BackupForm.ShowLogToolStripMenuItem_Click(Nothing, Nothing)
            End If
        End If
        ' ANY BUTTON CLOSES THE NOTICE, EVEN WHEN SENDERFORM IS NOTHING AND THE LINES ABOVE
        ' FAILED.
        Me.Close()
    End Sub
    Private Sub NotificationForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'AVOID ERRORS
        On Error Resume Next
        'GET NOTIFICATION TIME FROM SETTING, IF IT VALID
        If IsNumeric(My.Settings.NotifTime) Then
            ' SECONDS TO MILLISECONDS, E.G. 5 GIVES 5000. A TIMER INTERVAL OF 0 IS REJECTED, SO A
            ' TIME OF 0 SKIPS THIS LINE AND 3000 MS STAYS.
            Timer1.Interval = My.Settings.NotifTime * 1000
        End If
        'SET BACKCOLOR OF LABEL AND FORM
        NotifText.BackColor = My.Settings.NotifBackColor
        Me.BackColor = NotifText.BackColor
        'SET FORECOLOR OF LABEL
        NotifText.ForeColor = My.Settings.NotifForeColor
        'GET LABEL TEXTSIZE FROM SETTING, IF IT VALID
        If IsNumeric(My.Settings.NotifTextSize) Then
            NotifText.Font = New Font(NotifText.Font.FontFamily, My.Settings.NotifTextSize)
        End If
        'GET FORM OPACITY FROM SETTING, IF IT VALID
        If My.Settings.NotifOpacity < 0 Or My.Settings.NotifOpacity > 100 Then
            My.Settings.NotifOpacity = 100
            My.Settings.Save()
        End If
        If IsNumeric(My.Settings.NotifOpacity) Then
            ' PERCENT TO FRACTION, E.G. 80 GIVES 0.8.
            BySettingOpacity = My.Settings.NotifOpacity * 0.01
        End If
        'SET FORM SIZE
        'BY LABEL SIZE
        Me.Width = NotifText.Width + 35
        Me.Height = NotifText.Height + 35
        'SET FORM LOCATION
        'ATTEMPTED AT BOTTOM RIGHT OF SCREEN
        Me.Top = My.Computer.Screen.WorkingArea.Height - Me.Height
        Me.Left = My.Computer.Screen.WorkingArea.Width - Me.Width
        'START 'OPACITY INCREASE' TIMER
        Timer3.Enabled = True
    End Sub
    ''' <summary>
    ''' A NOTIFICATION TIME OF 0 NEVER STARTS THE FADE OUT, SO THE NOTICE STAYS UNTIL IT IS CLICKED.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        'AVOID ERRORS
        On Error Resume Next
        'IF NOTIFICATION TIME IS NOT 0
        If My.Settings.NotifTime <> 0 Then
            'START 'OPACITY DECREASE' TIMER
            Timer2.Enabled = True
        End If
        'STOP 'WAIT' TIMER
        Timer1.Enabled = False
    End Sub
    Private Sub Timer2_Tick(sender As Object, e As System.EventArgs) Handles Timer2.Tick
        'AVOID ERRORS
        On Error Resume Next
        'GRADUALLY DECREASE THE FORM OPACITY
        Me.Opacity = Me.Opacity - 0.1
        'IF THE OPACITY IS ZERO, CLOSE THE FORM
        If Me.Opacity <= 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub Timer3_Tick(sender As Object, e As System.EventArgs) Handles Timer3.Tick
        'AVOID ERRORS
        On Error Resume Next
        'GRADUALLY INCREASE THE FORM OPACITY
        Me.Opacity = Me.Opacity + 0.1
        'IF THE OPACITY IS EQUAL TO THE OPACITY SETTING, STOP THE 'OPACITY INCREASE' TIMER AND START THE 'WAIT' TIMER
        If Me.Opacity >= BySettingOpacity Then
            ' THE FADE IN ADDS 0.1 EVERY 30 MS, SO FULL OPACITY TAKES ABOUT 300 MS. IT STOPS AT
            ' THE FIRST TENTH AT OR ABOVE THE SETTING, E.G. 45 GIVES ABOUT 0.5.
            Timer3.Enabled = False
            Timer1.Enabled = True
        End If
    End Sub
End Class
