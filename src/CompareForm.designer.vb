Partial Class CompareForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dayScroll As System.Windows.Forms.Timer
    Friend WithEvents deleteWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents copyWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents moveWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents OpenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents scanWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents manualCopyWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents manualMoveWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelVVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PackageNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearCacheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExceptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExceptionListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFromSubFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallUninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupRestoreToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
