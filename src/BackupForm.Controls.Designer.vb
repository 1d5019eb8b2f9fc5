Partial Class BackupForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Backup As System.ComponentModel.BackgroundWorker
    Friend WithEvents Restore As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportAPKToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoConnect As System.ComponentModel.BackgroundWorker
    Friend WithEvents DayMessage As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents backupBTN As System.Windows.Forms.Button
    Friend WithEvents restoreBTN As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents dayScrollTimer As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ShowOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstalledToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rootAutoWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents doForAll As System.Windows.Forms.CheckBox
    Friend WithEvents backupRestoreTimer As System.Windows.Forms.Timer
    Friend WithEvents VarNames As System.Windows.Forms.ListBox
    Friend WithEvents LocalLanguage As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PackagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetPackagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromDeviceLabelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
