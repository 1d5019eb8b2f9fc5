Partial Class BackupForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents NotifTime As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifOpacityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotiOpacityText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifTextSize As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents JustWhenRunningInBackgroundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KillADBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkipLibFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkipCacheFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pckgName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bckStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents appcheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dataCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents InstallDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateSort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnlySharedPreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler
End Class
