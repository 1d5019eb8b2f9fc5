Partial Class RenameForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonitoringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChooseDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AskForOverwriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoStartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents FileExistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddCustomTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumberNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFromSubFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditPatternsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupRestoreToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallUninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DragRenamelLBL As System.Windows.Forms.Label
    Friend WithEvents RemovevFromVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents apkOldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apknewName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apkPreview As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReplaceSpacesWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceSpaceTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents AutoScrollToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZipFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveZipFileAfterSuccesfullExtractToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoExtractZipFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverwriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
