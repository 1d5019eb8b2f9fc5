Partial Class InstallForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents InstallBTN As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FolderBTN As System.Windows.Forms.Button
    Friend WithEvents apkBTN As System.Windows.Forms.Button
    Friend WithEvents phoneBTN As System.Windows.Forms.Button
    Friend WithEvents BackBTN As System.Windows.Forms.Button
    Friend WithEvents DayMessage As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents HistoryBTN As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents AutoConnectToolStripMenuItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents WithLabelNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PackageNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceManualNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VarNames As System.Windows.Forms.ListBox
    Friend WithEvents LocalLanguage As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddFromSubFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadInfosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoLoadInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents GetInfoList As System.Windows.Forms.ListBox
    Friend WithEvents LoadInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDetailsAtTheEndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupRestoreToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
