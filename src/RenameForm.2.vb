Imports Ionic.Zip

Partial Public Class RenameForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExcludeToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ExcludeDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractWithFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeDiscriptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeSize As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ExcludeSizeDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveStringsFromVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub RenameForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _cancelRequested = True

        If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
            My.Settings.FormSize = "Max"
        Else
            ' Stored as width "x" height, so an 800 by 600 window gives "800x600". A maximized
            ' window stores "Max" instead of a size.
            My.Settings.FormSize = Me.Width & "x" & Me.Height
        End If



        ' A Tag of exactly one space skips returning to MainForm. Any other Tag shows MainForm
        ' again with this form's RightToLeft setting.
        If Not Me.Tag = " " Then
            MainForm.RightToLeft = Me.RightToLeft
            MainForm.Owner = Me
            MainForm.Show()
            ' Owner is cleared right after Show so MainForm is not closed along with this closing
            ' form.
            MainForm.Owner = Nothing
        End If
        ' Saved last so the FormSize written above is persisted.
        My.Settings.Save()
    End Sub

End Class
