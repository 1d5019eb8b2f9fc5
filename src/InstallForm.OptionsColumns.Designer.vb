Partial Class InstallForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DragInstallLBL As System.Windows.Forms.Label
    Friend WithEvents SecurityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WhiteListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateDescendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateAscendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadfLessThanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoLoadValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LoadAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents apkIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents apkName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apkpckName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apkLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apkVersion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apkSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents apkStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InstallDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AutoScrollToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayStoreLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeinSecondToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifTimeText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BackgroundColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifOpacityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotiOpacityText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifTextSize As System.Windows.Forms.ToolStripTextBox
End Class
