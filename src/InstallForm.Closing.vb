' Runs as the form closes: stops adb if a worker is busy, clears the temporary res folder, saves
' the window size, and shows MainForm unless Tag is a single space.
Partial Public Class InstallForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Or evaluates all three IsBusy flags, and any busy one triggers the adb kill.
        If AutoConnect.IsBusy Or Installer.IsBusy Or Uninstaller.IsBusy Then KillAdbServer(Nothing, Nothing)
        Try
            NotificationForm.Close()
        Catch ex As Exception
        End Try
        Try
            ' Mid$ keeps the first two characters of Windir, e.g. "C:" from "C:\Windows", so the
            ' folder is looked up on the system drive.
            If My.Computer.FileSystem.DirectoryExists(Mid$(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\res") Then
                My.Computer.FileSystem.DeleteDirectory(Mid$(Environ("Windir"), 1, 2) + "\ProgramData\ZENMEVEL\apkOrganize\res", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
        End Try
        If Me.WindowState = FormWindowState.Maximized Then
            My.Settings.FormSize = "Max"
        Else
            ' Saved as width x height, e.g. "800x600".
            My.Settings.FormSize = Me.Width & "x" & Me.Height
        End If

        My.Settings.Save()
        If Not Me.Tag = " " Then
            MainForm.RightToLeft = RightToLeft
            MainForm.Owner = Me
            MainForm.Show()
            MainForm.Owner = Nothing
        End If

    End Sub

End Class
