Partial Class RenameForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RenameForm))
        Me.RenameBTN = New System.Windows.Forms.Button()
        Me.BackBTN = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ADBWirelessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExceptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonitoringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChooseDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AskForOverwriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZipFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoExtractZipFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractWithFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverwriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveZipFileAfterSuccesfullExtractToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcludesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcludeDiscriptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcludeToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ExcludeSizeDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcludeSize = New System.Windows.Forms.ToolStripTextBox()
        Me.ExcludeDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoStartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.FileExistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCustomTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.NumberNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditPatternsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFromSubFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemovevFromVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveStringsFromVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoScrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceSpacesWithToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceSpaceTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallUninstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupRestoreToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.apkOldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.apknewName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.apkPreview = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FromPhoneBTN = New System.Windows.Forms.Button()
        Me.chooseFolderBTN = New System.Windows.Forms.Button()
        Me.AddApkBTN = New System.Windows.Forms.Button()
        Me.HistoryBTN = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.InstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToManualRenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DayMessage = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.previewBTN = New System.Windows.Forms.Button()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me._components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LocalLanguage = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VarNames = New System.Windows.Forms.ListBox()
        Me.DragRenamelLBL = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RenameBTN
        '
        Me.RenameBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RenameBTN.Enabled = False
        Me.RenameBTN.Location = New System.Drawing.Point(12, 455)
        Me.RenameBTN.Name = "RenameBTN"
        Me.RenameBTN.Size = New System.Drawing.Size(410, 21)
        Me.RenameBTN.TabIndex = 5
        Me.RenameBTN.TabStop = False
        Me.RenameBTN.Text = "&Rename"
        Me.RenameBTN.UseVisualStyleBackColor = True
        '
        'BackBTN
        '
        Me.BackBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackBTN.Location = New System.Drawing.Point(13, 509)
        Me.BackBTN.Name = "BackBTN"
        Me.BackBTN.Size = New System.Drawing.Size(410, 21)
        Me.BackBTN.TabIndex = 7
        Me.BackBTN.TabStop = False
        Me.BackBTN.Text = "&Back"
        Me.BackBTN.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.SaveLogToolStripMenuItem, Me.ADBWirelessToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.GoToToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(434, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "Help"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'SaveLogToolStripMenuItem
        '
        Me.SaveLogToolStripMenuItem.Name = "SaveLogToolStripMenuItem"
        Me.SaveLogToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.SaveLogToolStripMenuItem.Text = "&Show Log"
        '
        'ADBWirelessToolStripMenuItem
        '
        Me.ADBWirelessToolStripMenuItem.Name = "ADBWirelessToolStripMenuItem"
        Me.ADBWirelessToolStripMenuItem.Size = New System.Drawing.Size(88, 20)
        Me.ADBWirelessToolStripMenuItem.Text = "ADB &Wireless"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExceptionsToolStripMenuItem, Me.MonitoringToolStripMenuItem, Me.FileExistToolStripMenuItem, Me.EditPatternsToolStripMenuItem, Me.AddFromSubFoldersToolStripMenuItem, Me.RemovevFromVersionToolStripMenuItem, Me.RemoveStringsFromVersionToolStripMenuItem, Me.AutoScrollToolStripMenuItem, Me.ReplaceSpacesWithToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ExceptionsToolStripMenuItem
        '
        Me.ExceptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.PreferenceToolStripMenuItem, Me.HelpToolStripMenuItem2})
        Me.ExceptionsToolStripMenuItem.Name = "ExceptionsToolStripMenuItem"
        Me.ExceptionsToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ExceptionsToolStripMenuItem.Text = "Manual Rename"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.LoadToolStripMenuItem.Text = "Load List"
        '
        'PreferenceToolStripMenuItem
        '
        Me.PreferenceToolStripMenuItem.Name = "PreferenceToolStripMenuItem"
        Me.PreferenceToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.PreferenceToolStripMenuItem.Text = "Preference"
        '
        'HelpToolStripMenuItem2
        '
        Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
        Me.HelpToolStripMenuItem2.Size = New System.Drawing.Size(130, 22)
        Me.HelpToolStripMenuItem2.Text = "Help"
        '
        'MonitoringToolStripMenuItem
        '
        Me.MonitoringToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem, Me.ChooseDirectoryToolStripMenuItem, Me.AskForOverwriteToolStripMenuItem, Me.ZipFilesToolStripMenuItem, Me.LogsToolStripMenuItem, Me.AutoStartToolStripMenuItem, Me.HelpToolStripMenuItem1, Me.ToolStripComboBox1})
        Me.MonitoringToolStripMenuItem.Name = "MonitoringToolStripMenuItem"
        Me.MonitoringToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.MonitoringToolStripMenuItem.Text = "M&onitoring"
        '
        'EnableToolStripMenuItem
        '
        Me.EnableToolStripMenuItem.Enabled = False
        Me.EnableToolStripMenuItem.Name = "EnableToolStripMenuItem"
        Me.EnableToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.EnableToolStripMenuItem.Text = "Enable"
        '
        'ChooseDirectoryToolStripMenuItem
        '
        Me.ChooseDirectoryToolStripMenuItem.Name = "ChooseDirectoryToolStripMenuItem"
        Me.ChooseDirectoryToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ChooseDirectoryToolStripMenuItem.Text = "Choose Directory"
        '
        'AskForOverwriteToolStripMenuItem
        '
        Me.AskForOverwriteToolStripMenuItem.CheckOnClick = True
        Me.AskForOverwriteToolStripMenuItem.Name = "AskForOverwriteToolStripMenuItem"
        Me.AskForOverwriteToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.AskForOverwriteToolStripMenuItem.Text = "Ask for Overwrite"
        '
        'ZipFilesToolStripMenuItem
        '
        Me.ZipFilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoExtractZipFilesToolStripMenuItem, Me.ExtractWithFoldersToolStripMenuItem, Me.OverwriteToolStripMenuItem, Me.RemoveZipFileAfterSuccesfullExtractToolStripMenuItem, Me.ExcludesToolStripMenuItem})
        Me.ZipFilesToolStripMenuItem.Name = "ZipFilesToolStripMenuItem"
        Me.ZipFilesToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ZipFilesToolStripMenuItem.Text = "Zip files"
        '
        'AutoExtractZipFilesToolStripMenuItem
        '
        Me.AutoExtractZipFilesToolStripMenuItem.CheckOnClick = True
        Me.AutoExtractZipFilesToolStripMenuItem.Name = "AutoExtractZipFilesToolStripMenuItem"
        Me.AutoExtractZipFilesToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.AutoExtractZipFilesToolStripMenuItem.Text = "Auto extract zip files"
        '
        'ExtractWithFoldersToolStripMenuItem
        '
        Me.ExtractWithFoldersToolStripMenuItem.CheckOnClick = True
        Me.ExtractWithFoldersToolStripMenuItem.Name = "ExtractWithFoldersToolStripMenuItem"
        Me.ExtractWithFoldersToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ExtractWithFoldersToolStripMenuItem.Text = "Extract with folders"
        '
        'OverwriteToolStripMenuItem
        '
        Me.OverwriteToolStripMenuItem.CheckOnClick = True
        Me.OverwriteToolStripMenuItem.Name = "OverwriteToolStripMenuItem"
        Me.OverwriteToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.OverwriteToolStripMenuItem.Text = "Overwrite"
        '
        'RemoveZipFileAfterSuccesfullExtractToolStripMenuItem
        '
        Me.RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.CheckOnClick = True
        Me.RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.Name = "RemoveZipFileAfterSuccesfullExtractToolStripMenuItem"
        Me.RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.RemoveZipFileAfterSuccesfullExtractToolStripMenuItem.Text = "Remove zip file after succesfull extract"
        '
        'ExcludesToolStripMenuItem
        '
        Me.ExcludesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcludeDiscriptionToolStripMenuItem, Me.ExcludeToolStripTextBox1, Me.ExcludeSizeDesc, Me.ExcludeSize, Me.ExcludeDirectoryToolStripMenuItem})
        Me.ExcludesToolStripMenuItem.Name = "ExcludesToolStripMenuItem"
        Me.ExcludesToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ExcludesToolStripMenuItem.Text = "Excludes"
        '
        'ExcludeDiscriptionToolStripMenuItem
        '
        Me.ExcludeDiscriptionToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ExcludeDiscriptionToolStripMenuItem.Name = "ExcludeDiscriptionToolStripMenuItem"
        Me.ExcludeDiscriptionToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ExcludeDiscriptionToolStripMenuItem.Text = "e.g. : .img,.MF"
        '
        'ExcludeToolStripTextBox1
        '
        Me.ExcludeToolStripTextBox1.Name = "ExcludeToolStripTextBox1"
        Me.ExcludeToolStripTextBox1.Size = New System.Drawing.Size(100, 23)
        '
        'ExcludeSizeDesc
        '
        Me.ExcludeSizeDesc.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ExcludeSizeDesc.Name = "ExcludeSizeDesc"
        Me.ExcludeSizeDesc.Size = New System.Drawing.Size(163, 22)
        Me.ExcludeSizeDesc.Text = "Larger than (MB)"
        '
        'ExcludeSize
        '
        Me.ExcludeSize.Name = "ExcludeSize"
        Me.ExcludeSize.Size = New System.Drawing.Size(100, 23)
        '
        'ExcludeDirectoryToolStripMenuItem
        '
        Me.ExcludeDirectoryToolStripMenuItem.CheckOnClick = True
        Me.ExcludeDirectoryToolStripMenuItem.Name = "ExcludeDirectoryToolStripMenuItem"
        Me.ExcludeDirectoryToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ExcludeDirectoryToolStripMenuItem.Text = "Directory"
        '
        'LogsToolStripMenuItem
        '
        Me.LogsToolStripMenuItem.Name = "LogsToolStripMenuItem"
        Me.LogsToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.LogsToolStripMenuItem.Text = "Logs"
        '
        'AutoStartToolStripMenuItem
        '
        Me.AutoStartToolStripMenuItem.CheckOnClick = True
        Me.AutoStartToolStripMenuItem.Name = "AutoStartToolStripMenuItem"
        Me.AutoStartToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.AutoStartToolStripMenuItem.Text = "Auto Start"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 23)
        '
        'FileExistToolStripMenuItem
        '
        Me.FileExistToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddCustomTextToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.FileExistToolStripMenuItem.Name = "FileExistToolStripMenuItem"
        Me.FileExistToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileExistToolStripMenuItem.Text = "File Exist"
        '
        'AddCustomTextToolStripMenuItem
        '
        Me.AddCustomTextToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CustomTextBox, Me.NumberNToolStripMenuItem})
        Me.AddCustomTextToolStripMenuItem.Name = "AddCustomTextToolStripMenuItem"
        Me.AddCustomTextToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AddCustomTextToolStripMenuItem.Text = "Add Custom Text"
        '
        'CustomTextBox
        '
        Me.CustomTextBox.Name = "CustomTextBox"
        Me.CustomTextBox.Size = New System.Drawing.Size(100, 23)
        Me.CustomTextBox.Text = "_[N]"
        '
        'NumberNToolStripMenuItem
        '
        Me.NumberNToolStripMenuItem.Enabled = False
        Me.NumberNToolStripMenuItem.Name = "NumberNToolStripMenuItem"
        Me.NumberNToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.NumberNToolStripMenuItem.Text = "Number = [N]"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        '
        'EditPatternsToolStripMenuItem
        '
        Me.EditPatternsToolStripMenuItem.Name = "EditPatternsToolStripMenuItem"
        Me.EditPatternsToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.EditPatternsToolStripMenuItem.Text = "Edit Patterns"
        '
        'AddFromSubFoldersToolStripMenuItem
        '
        Me.AddFromSubFoldersToolStripMenuItem.CheckOnClick = True
        Me.AddFromSubFoldersToolStripMenuItem.Name = "AddFromSubFoldersToolStripMenuItem"
        Me.AddFromSubFoldersToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AddFromSubFoldersToolStripMenuItem.Text = "Add from sub folders"
        '
        'RemovevFromVersionToolStripMenuItem
        '
        Me.RemovevFromVersionToolStripMenuItem.CheckOnClick = True
        Me.RemovevFromVersionToolStripMenuItem.Name = "RemovevFromVersionToolStripMenuItem"
        Me.RemovevFromVersionToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.RemovevFromVersionToolStripMenuItem.Text = "Remove 'v' from version"
        '
        'RemoveStringsFromVersionToolStripMenuItem
        '
        Me.RemoveStringsFromVersionToolStripMenuItem.CheckOnClick = True
        Me.RemoveStringsFromVersionToolStripMenuItem.Name = "RemoveStringsFromVersionToolStripMenuItem"
        Me.RemoveStringsFromVersionToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.RemoveStringsFromVersionToolStripMenuItem.Text = "Remove Strings from version"
        '
        'AutoScrollToolStripMenuItem
        '
        Me.AutoScrollToolStripMenuItem.CheckOnClick = True
        Me.AutoScrollToolStripMenuItem.Name = "AutoScrollToolStripMenuItem"
        Me.AutoScrollToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AutoScrollToolStripMenuItem.Text = "Auto scroll"
        '
        'ReplaceSpacesWithToolStripMenuItem
        '
        Me.ReplaceSpacesWithToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplaceSpaceTextBox})
        Me.ReplaceSpacesWithToolStripMenuItem.Name = "ReplaceSpacesWithToolStripMenuItem"
        Me.ReplaceSpacesWithToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ReplaceSpacesWithToolStripMenuItem.Text = "Replace spaces with"
        '
        'ReplaceSpaceTextBox
        '
        Me.ReplaceSpaceTextBox.Name = "ReplaceSpaceTextBox"
        Me.ReplaceSpaceTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'GoToToolStripMenuItem
        '
        Me.GoToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompareToolStripMenuItem1, Me.SearchToolStripMenuItem, Me.InstallUninstallToolStripMenuItem, Me.BackupRestoreToolStripMenuItem1})
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.GoToToolStripMenuItem.Text = "Go To"
        '
        'CompareToolStripMenuItem1
        '
        Me.CompareToolStripMenuItem1.Name = "CompareToolStripMenuItem1"
        Me.CompareToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.CompareToolStripMenuItem1.Text = "Compare"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.SearchToolStripMenuItem.Text = "Search"
        '
        'InstallUninstallToolStripMenuItem
        '
        Me.InstallUninstallToolStripMenuItem.Name = "InstallUninstallToolStripMenuItem"
        Me.InstallUninstallToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.InstallUninstallToolStripMenuItem.Text = "Install | Uninstall"
        '
        'BackupRestoreToolStripMenuItem1
        '
        Me.BackupRestoreToolStripMenuItem1.Name = "BackupRestoreToolStripMenuItem1"
        Me.BackupRestoreToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.BackupRestoreToolStripMenuItem1.Text = "Backup | Restore"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.apkOldName, Me.apknewName, Me.apkPreview})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(13, 60)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(410, 295)
        Me.DataGridView1.TabIndex = 1
        Me.DataGridView1.TabStop = False
        '
        'apkOldName
        '
        Me.apkOldName.FillWeight = 50.0!
        Me.apkOldName.HeaderText = "Old Name"
        Me.apkOldName.Name = "apkOldName"
        Me.apkOldName.ReadOnly = True
        '
        'apknewName
        '
        Me.apknewName.FillWeight = 50.0!
        Me.apknewName.HeaderText = "New Name"
        Me.apknewName.Name = "apknewName"
        Me.apknewName.ReadOnly = True
        '
        'apkPreview
        '
        Me.apkPreview.FillWeight = 50.0!
        Me.apkPreview.HeaderText = "Preview"
        Me.apkPreview.Name = "apkPreview"
        Me.apkPreview.ReadOnly = True
        '
        'BackgroundWorker1
        '
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.11141!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.11141!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.11141!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.665762!))
        Me.TableLayoutPanel2.Controls.Add(Me.FromPhoneBTN, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chooseFolderBTN, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AddApkBTN, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.HistoryBTN, 3, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(14, 27)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(409, 29)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'FromPhoneBTN
        '
        Me.FromPhoneBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FromPhoneBTN.Location = New System.Drawing.Point(126, 3)
        Me.FromPhoneBTN.Name = "FromPhoneBTN"
        Me.FromPhoneBTN.Size = New System.Drawing.Size(117, 23)
        Me.FromPhoneBTN.TabIndex = 0
        Me.FromPhoneBTN.TabStop = False
        Me.FromPhoneBTN.Text = "From &Phone"
        Me.FromPhoneBTN.UseVisualStyleBackColor = True
        '
        'chooseFolderBTN
        '
        Me.chooseFolderBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chooseFolderBTN.Location = New System.Drawing.Point(249, 3)
        Me.chooseFolderBTN.Name = "chooseFolderBTN"
        Me.chooseFolderBTN.Size = New System.Drawing.Size(117, 23)
        Me.chooseFolderBTN.TabIndex = 2
        Me.chooseFolderBTN.TabStop = False
        Me.chooseFolderBTN.Text = "Choose &Folder"
        Me.chooseFolderBTN.UseVisualStyleBackColor = True
        '
        'AddApkBTN
        '
        Me.AddApkBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddApkBTN.Location = New System.Drawing.Point(3, 3)
        Me.AddApkBTN.Name = "AddApkBTN"
        Me.AddApkBTN.Size = New System.Drawing.Size(117, 23)
        Me.AddApkBTN.TabIndex = 1
        Me.AddApkBTN.TabStop = False
        Me.AddApkBTN.Text = "&Add APK"
        Me.AddApkBTN.UseVisualStyleBackColor = True
        '
        'HistoryBTN
        '
        Me.HistoryBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HistoryBTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HistoryBTN.Location = New System.Drawing.Point(372, 3)
        Me.HistoryBTN.Name = "HistoryBTN"
        Me.HistoryBTN.Size = New System.Drawing.Size(34, 23)
        Me.HistoryBTN.TabIndex = 3
        Me.HistoryBTN.Text = "▼"
        Me.HistoryBTN.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstallToolStripMenuItem, Me.CompareToolStripMenuItem, Me.AddToManualRenameToolStripMenuItem, Me.SelectedToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(200, 92)
        '
        'InstallToolStripMenuItem
        '
        Me.InstallToolStripMenuItem.Name = "InstallToolStripMenuItem"
        Me.InstallToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.InstallToolStripMenuItem.Text = "Install"
        '
        'CompareToolStripMenuItem
        '
        Me.CompareToolStripMenuItem.Name = "CompareToolStripMenuItem"
        Me.CompareToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.CompareToolStripMenuItem.Text = "Compare"
        '
        'AddToManualRenameToolStripMenuItem
        '
        Me.AddToManualRenameToolStripMenuItem.Name = "AddToManualRenameToolStripMenuItem"
        Me.AddToManualRenameToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.AddToManualRenameToolStripMenuItem.Text = "Add to Manual Rename"
        '
        'SelectedToolStripMenuItem
        '
        Me.SelectedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.ClearAllToolStripMenuItem, Me.KeepToolStripMenuItem3, Me.ClearToolStripMenuItem3, Me.MoveToTopToolStripMenuItem, Me.MoveToDownToolStripMenuItem})
        Me.SelectedToolStripMenuItem.Name = "SelectedToolStripMenuItem"
        Me.SelectedToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.SelectedToolStripMenuItem.Text = "Selected"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'KeepToolStripMenuItem3
        '
        Me.KeepToolStripMenuItem3.Name = "KeepToolStripMenuItem3"
        Me.KeepToolStripMenuItem3.Size = New System.Drawing.Size(151, 22)
        Me.KeepToolStripMenuItem3.Text = "Keep"
        '
        'ClearToolStripMenuItem3
        '
        Me.ClearToolStripMenuItem3.Name = "ClearToolStripMenuItem3"
        Me.ClearToolStripMenuItem3.Size = New System.Drawing.Size(151, 22)
        Me.ClearToolStripMenuItem3.Text = "Clear"
        '
        'MoveToTopToolStripMenuItem
        '
        Me.MoveToTopToolStripMenuItem.Name = "MoveToTopToolStripMenuItem"
        Me.MoveToTopToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MoveToTopToolStripMenuItem.Text = "Move to top"
        '
        'MoveToDownToolStripMenuItem
        '
        Me.MoveToDownToolStripMenuItem.Name = "MoveToDownToolStripMenuItem"
        Me.MoveToDownToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MoveToDownToolStripMenuItem.Text = "Move to down"
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 427)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(409, 21)
        Me.ComboBox1.TabIndex = 4
        '
        'DayMessage
        '
        Me.DayMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayMessage.AutoSize = True
        Me.DayMessage.Location = New System.Drawing.Point(141, 539)
        Me.DayMessage.Name = "DayMessage"
        Me.DayMessage.Size = New System.Drawing.Size(80, 13)
        Me.DayMessage.TabIndex = 17
        Me.DayMessage.Text = "MessageOfDay"
        Me.DayMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        '
        'previewBTN
        '
        Me.previewBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.previewBTN.Enabled = False
        Me.previewBTN.Location = New System.Drawing.Point(12, 482)
        Me.previewBTN.Name = "previewBTN"
        Me.previewBTN.Size = New System.Drawing.Size(410, 21)
        Me.previewBTN.TabIndex = 6
        Me.previewBTN.TabStop = False
        Me.previewBTN.Text = "Pre&view"
        Me.previewBTN.UseVisualStyleBackColor = True
        '
        'BackgroundWorker2
        '
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(221, 101)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(148, 21)
        Me.ComboBox2.TabIndex = 3
        Me.ComboBox2.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 398)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(409, 23)
        Me.ProgressBar1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(12, 358)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(411, 35)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Status"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LocalLanguage
        '
        Me.LocalLanguage.AllowDrop = True
        Me.LocalLanguage.AllowUserToAddRows = False
        Me.LocalLanguage.AllowUserToResizeColumns = False
        Me.LocalLanguage.AllowUserToResizeRows = False
        Me.LocalLanguage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocalLanguage.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.LocalLanguage.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.LocalLanguage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LocalLanguage.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.LocalLanguage.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.LocalLanguage.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.LocalLanguage.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.LocalLanguage.EnableHeadersVisualStyles = False
        Me.LocalLanguage.Location = New System.Drawing.Point(221, 128)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(111, 157)
        Me.LocalLanguage.TabIndex = 19
        Me.LocalLanguage.TabStop = False
        Me.LocalLanguage.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'VarNames
        '
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"ChooseDirectory", "CancelBTN", "PatternMSG", "LogsTitle", "RenameStatus", "StatusTask", "BadFileStatus", "FailureStatus", "CurrentFromAll", "previewVarBTN", "RenameVarBTN", "HelpTextVar", "HelpTextManualVar", "HelpMonitorTextVar", "SelectPattern", "FavoriteHelp"})
        Me.VarNames.Location = New System.Drawing.Point(287, 128)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(82, 134)
        Me.VarNames.TabIndex = 20
        Me.VarNames.Visible = False
        '
        'DragRenamelLBL
        '
        Me.DragRenamelLBL.AllowDrop = True
        Me.DragRenamelLBL.BackColor = System.Drawing.Color.Gold
        Me.DragRenamelLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DragRenamelLBL.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DragRenamelLBL.Location = New System.Drawing.Point(93, 183)
        Me.DragRenamelLBL.Name = "DragRenamelLBL"
        Me.DragRenamelLBL.Size = New System.Drawing.Size(188, 61)
        Me.DragRenamelLBL.TabIndex = 35
        Me.DragRenamelLBL.Text = "Drag here to rename"
        Me.DragRenamelLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DragRenamelLBL.Visible = False
        '
        'RenameForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 561)
        Me.Controls.Add(Me.DragRenamelLBL)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.previewBTN)
        Me.Controls.Add(Me.DayMessage)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.BackBTN)
        Me.Controls.Add(Me.RenameBTN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "RenameForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rename"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
