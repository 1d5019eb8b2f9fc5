Partial Class InstallForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Installer As System.ComponentModel.BackgroundWorker
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UnistallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Uninstaller As System.ComponentModel.BackgroundWorker
    Friend WithEvents DetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
    Friend WithEvents ModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UninstallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CleanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FailedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusTimer As System.Windows.Forms.Timer
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReinstallTheAppKeepingItsDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallOnSDCardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupRestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoConnect As System.ComponentModel.BackgroundWorker
End Class
