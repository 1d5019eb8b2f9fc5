Partial Class BackupForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ReplaceManualNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents AutoConnectToolStripMenuItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FIleCreationBG As System.ComponentModel.BackgroundWorker
    Friend WithEvents UninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDetailsAtTheEndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallUninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateDescendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateAscendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RootStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BackupDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChooseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ADBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ADBROOTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ADBWirelessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoScrollToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeinSecondToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
