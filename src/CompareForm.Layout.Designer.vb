Partial Public Class CompareForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompareForm))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllCategoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeletAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dayScroll = New System.Windows.Forms.Timer(Me._components)
        Me.deleteWorker = New System.ComponentModel.BackgroundWorker()
        Me.copyWorker = New System.ComponentModel.BackgroundWorker()
        Me.moveWorker = New System.ComponentModel.BackgroundWorker()
        Me.scanWorker = New System.ComponentModel.BackgroundWorker()
        Me.manualCopyWorker = New System.ComponentModel.BackgroundWorker()
        Me.manualMoveWorker = New System.ComponentModel.BackgroundWorker()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchWithToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelVVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PackageNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearCacheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExceptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExceptionListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoCheckAfterScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFromSubFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallUninstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupRestoreToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.History2BTN = New System.Windows.Forms.Button()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.searchLST2 = New System.Windows.Forms.TextBox()
        Me.PathCheckButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ResultList = New System.Windows.Forms.ListBox()
        Me.ScanButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CopyBTN = New System.Windows.Forms.Button()
        Me.MoveBTN = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.BackBTN = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.NewFiles = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OldFiles = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Caretgory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DayMessage = New System.Windows.Forms.Label()
        Me.AddFolder = New System.Windows.Forms.Button()
        Me.addAPK = New System.Windows.Forms.Button()
        Me.History1BTN = New System.Windows.Forms.Button()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocalLanguage = New System.Windows.Forms.DataGridView()
        Me.VarNames = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.categoryWorker = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.contextMenuStrip2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.MoveToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.OpenToolStripMenuItem1, Me.CategoriesToolStripMenuItem1, Me.SelectedToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(131, 136)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'MoveToolStripMenuItem
        '
        Me.MoveToolStripMenuItem.Name = "MoveToolStripMenuItem"
        Me.MoveToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.MoveToolStripMenuItem.Text = "Move"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'OpenToolStripMenuItem1
        '
        Me.OpenToolStripMenuItem1.Name = "OpenToolStripMenuItem1"
        Me.OpenToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.OpenToolStripMenuItem1.Text = "Open"
        '
        'CategoriesToolStripMenuItem1
        '
        Me.CategoriesToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckToolStripMenuItem1, Me.ClearCategoryToolStripMenuItem, Me.ClearAllCategoriesToolStripMenuItem})
        Me.CategoriesToolStripMenuItem1.Name = "CategoriesToolStripMenuItem1"
        Me.CategoriesToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.CategoriesToolStripMenuItem1.Text = "Categories"
        '
        'CheckToolStripMenuItem1
        '
        Me.CheckToolStripMenuItem1.Name = "CheckToolStripMenuItem1"
        Me.CheckToolStripMenuItem1.Size = New System.Drawing.Size(173, 22)
        Me.CheckToolStripMenuItem1.Text = "Check"
        '
        'ClearCategoryToolStripMenuItem
        '
        Me.ClearCategoryToolStripMenuItem.Name = "ClearCategoryToolStripMenuItem"
        Me.ClearCategoryToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ClearCategoryToolStripMenuItem.Text = "Clear Category"
        '
        'ClearAllCategoriesToolStripMenuItem
        '
        Me.ClearAllCategoriesToolStripMenuItem.Name = "ClearAllCategoriesToolStripMenuItem"
        Me.ClearAllCategoriesToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ClearAllCategoriesToolStripMenuItem.Text = "Clear all categories"
        '
        'SelectedToolStripMenuItem
        '
        Me.SelectedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeletAllToolStripMenuItem, Me.ClearAllToolStripMenuItem, Me.KeepToolStripMenuItem3, Me.ClearToolStripMenuItem3, Me.MoveToDownToolStripMenuItem, Me.MoveToTopToolStripMenuItem})
        Me.SelectedToolStripMenuItem.Name = "SelectedToolStripMenuItem"
        Me.SelectedToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.SelectedToolStripMenuItem.Text = "Selected"
        '
        'SeletAllToolStripMenuItem
        '
        Me.SeletAllToolStripMenuItem.Name = "SeletAllToolStripMenuItem"
        Me.SeletAllToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SeletAllToolStripMenuItem.Text = "Select All"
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
        'MoveToDownToolStripMenuItem
        '
        Me.MoveToDownToolStripMenuItem.Name = "MoveToDownToolStripMenuItem"
        Me.MoveToDownToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MoveToDownToolStripMenuItem.Text = "Move to down"
        '
        'MoveToTopToolStripMenuItem
        '
        Me.MoveToTopToolStripMenuItem.Name = "MoveToTopToolStripMenuItem"
        Me.MoveToTopToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MoveToTopToolStripMenuItem.Text = "Move to top"
        '
        'ContextMenuStrip2
        '
        Me.contextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.OpenToolStripMenuItem})
        Me.contextMenuStrip2.Name = "ContextMenuStrip1"
        Me.contextMenuStrip2.Size = New System.Drawing.Size(114, 48)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripMenuItem4.Text = "Refresh"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchWithToolStripMenuItem, Me.ExceptionToolStripMenuItem, Me.CategoriesToolStripMenuItem, Me.AddFromSubFoldersToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'SearchWithToolStripMenuItem
        '
        Me.SearchWithToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelVVersionToolStripMenuItem, Me.FullNameToolStripMenuItem, Me.PackageNameToolStripMenuItem})
        Me.SearchWithToolStripMenuItem.Name = "SearchWithToolStripMenuItem"
        Me.SearchWithToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SearchWithToolStripMenuItem.Text = "Search with"
        '
        'LabelVVersionToolStripMenuItem
        '
        Me.LabelVVersionToolStripMenuItem.Checked = True
        Me.LabelVVersionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LabelVVersionToolStripMenuItem.Name = "LabelVVersionToolStripMenuItem"
        Me.LabelVVersionToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.LabelVVersionToolStripMenuItem.Text = "Label and Version"
        '
        'FullNameToolStripMenuItem
        '
        Me.FullNameToolStripMenuItem.Name = "FullNameToolStripMenuItem"
        Me.FullNameToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.FullNameToolStripMenuItem.Text = "Full Name"
        '
        'PackageNameToolStripMenuItem
        '
        Me.PackageNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearCacheToolStripMenuItem})
        Me.PackageNameToolStripMenuItem.Name = "PackageNameToolStripMenuItem"
        Me.PackageNameToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PackageNameToolStripMenuItem.Text = "Package Name"
        '
        'ClearCacheToolStripMenuItem
        '
        Me.ClearCacheToolStripMenuItem.Name = "ClearCacheToolStripMenuItem"
        Me.ClearCacheToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.ClearCacheToolStripMenuItem.Text = "Clear Cache"
        '
        'ExceptionToolStripMenuItem
        '
        Me.ExceptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExceptionListToolStripMenuItem})
        Me.ExceptionToolStripMenuItem.Name = "ExceptionToolStripMenuItem"
        Me.ExceptionToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExceptionToolStripMenuItem.Text = "Exceptions"
        '
        'ExceptionListToolStripMenuItem
        '
        Me.ExceptionListToolStripMenuItem.Name = "ExceptionListToolStripMenuItem"
        Me.ExceptionListToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ExceptionListToolStripMenuItem.Text = "Load"
        '
        'CategoriesToolStripMenuItem
        '
        Me.CategoriesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckToolStripMenuItem, Me.AutoCheckAfterScanToolStripMenuItem, Me.PreferenceToolStripMenuItem})
        Me.CategoriesToolStripMenuItem.Name = "CategoriesToolStripMenuItem"
        Me.CategoriesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CategoriesToolStripMenuItem.Text = "Categories"
        '
        'CheckToolStripMenuItem
        '
        Me.CheckToolStripMenuItem.Name = "CheckToolStripMenuItem"
        Me.CheckToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CheckToolStripMenuItem.Text = "Check"
        '
        'AutoCheckAfterScanToolStripMenuItem
        '
        Me.AutoCheckAfterScanToolStripMenuItem.CheckOnClick = True
        Me.AutoCheckAfterScanToolStripMenuItem.Name = "AutoCheckAfterScanToolStripMenuItem"
        Me.AutoCheckAfterScanToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.AutoCheckAfterScanToolStripMenuItem.Text = "Auto check after scan"
        '
        'PreferenceToolStripMenuItem
        '
        Me.PreferenceToolStripMenuItem.Name = "PreferenceToolStripMenuItem"
        Me.PreferenceToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.PreferenceToolStripMenuItem.Text = "Preference"
        '
        'AddFromSubFoldersToolStripMenuItem
        '
        Me.AddFromSubFoldersToolStripMenuItem.CheckOnClick = True
        Me.AddFromSubFoldersToolStripMenuItem.Name = "AddFromSubFoldersToolStripMenuItem"
        Me.AddFromSubFoldersToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AddFromSubFoldersToolStripMenuItem.Text = "Add from sub folders"
        '
        'GoToToolStripMenuItem
        '
        Me.GoToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameToolStripMenuItem1, Me.SearchToolStripMenuItem, Me.InstallUninstallToolStripMenuItem, Me.BackupRestoreToolStripMenuItem1})
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.GoToToolStripMenuItem.Text = "Go To"
        '
        'RenameToolStripMenuItem1
        '
        Me.RenameToolStripMenuItem1.Name = "RenameToolStripMenuItem1"
        Me.RenameToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.RenameToolStripMenuItem1.Text = "Rename"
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
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'CancelToolStripMenuItem
        '
        Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.CancelToolStripMenuItem.Text = "Cancel"
        Me.CancelToolStripMenuItem.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.GoToToolStripMenuItem, Me.HelpToolStripMenuItem, Me.CancelToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(434, 24)
        Me.MenuStrip1.TabIndex = 23
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(159, 133)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(173, 21)
        Me.ComboBox1.TabIndex = 17
        Me.ComboBox1.Visible = False
        '
        'History2BTN
        '
        Me.History2BTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.History2BTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.History2BTN.Location = New System.Drawing.Point(377, 3)
        Me.History2BTN.Name = "History2BTN"
        Me.History2BTN.Size = New System.Drawing.Size(34, 24)
        Me.History2BTN.TabIndex = 0
        Me.History2BTN.TabStop = False
        Me.History2BTN.Text = "▼"
        Me.History2BTN.UseVisualStyleBackColor = True
        '
        'PathTextBox
        '
        Me.PathTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathTextBox.Enabled = False
        Me.PathTextBox.Location = New System.Drawing.Point(121, 3)
        Me.PathTextBox.Name = "pth2"
        Me.PathTextBox.Size = New System.Drawing.Size(191, 20)
        Me.PathTextBox.TabIndex = 2
        Me.PathTextBox.TabStop = False
        '
        'searchLST2
        '
        Me.searchLST2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.searchLST2.Location = New System.Drawing.Point(3, 3)
        Me.searchLST2.Name = "searchLST2"
        Me.searchLST2.Size = New System.Drawing.Size(112, 20)
        Me.searchLST2.TabIndex = 1
        '
        'PathCheckButton
        '
        Me.PathCheckButton.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathCheckButton.Location = New System.Drawing.Point(318, 3)
        Me.PathCheckButton.Name = "pth2ch"
        Me.PathCheckButton.Size = New System.Drawing.Size(53, 24)
        Me.PathCheckButton.TabIndex = 3
        Me.PathCheckButton.TabStop = False
        Me.PathCheckButton.Text = "Choos&e"
        Me.PathCheckButton.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.57143!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.61905!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.523809!))
        Me.TableLayoutPanel1.Controls.Add(Me.PathCheckButton, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.searchLST2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PathTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.History2BTN, 3, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 30)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(414, 30)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ResultList
        '
        Me.ResultList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ResultList.FormattingEnabled = True
        Me.ResultList.Location = New System.Drawing.Point(11, 66)
        Me.ResultList.Name = "lst2"
        Me.ResultList.Size = New System.Drawing.Size(408, 145)
        Me.ResultList.TabIndex = 1
        '
        'ScanButton
        '
        Me.ScanButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanButton.Enabled = False
        Me.ScanButton.Location = New System.Drawing.Point(9, 217)
        Me.ScanButton.Name = "scn"
        Me.ScanButton.Size = New System.Drawing.Size(408, 23)
        Me.ScanButton.TabIndex = 2
        Me.ScanButton.TabStop = False
        Me.ScanButton.Text = "&Scan"
        Me.ScanButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Location = New System.Drawing.Point(11, 458)
        Me.DeleteButton.Name = "dlt"
        Me.DeleteButton.Size = New System.Drawing.Size(407, 23)
        Me.DeleteButton.TabIndex = 4
        Me.DeleteButton.TabStop = False
        Me.DeleteButton.Text = "&Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'CopyBTN
        '
        Me.CopyBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyBTN.Enabled = False
        Me.CopyBTN.Location = New System.Drawing.Point(3, 3)
        Me.CopyBTN.Name = "CopyBTN"
        Me.CopyBTN.Size = New System.Drawing.Size(191, 24)
        Me.CopyBTN.TabIndex = 0
        Me.CopyBTN.TabStop = False
        Me.CopyBTN.Text = "&Copy"
        Me.CopyBTN.UseVisualStyleBackColor = True
        '
        'MoveBTN
        '
        Me.MoveBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MoveBTN.Enabled = False
        Me.MoveBTN.Location = New System.Drawing.Point(219, 3)
        Me.MoveBTN.Name = "MoveBTN"
        Me.MoveBTN.Size = New System.Drawing.Size(192, 24)
        Me.MoveBTN.TabIndex = 1
        Me.MoveBTN.TabStop = False
        Me.MoveBTN.Text = "&Move"
        Me.MoveBTN.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.61905!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.761905!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.61905!))
        Me.TableLayoutPanel2.Controls.Add(Me.MoveBTN, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CopyBTN, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 485)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(414, 30)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 246)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(407, 23)
        Me.ProgressBar1.TabIndex = 4
        '
        'BackBTN
        '
        Me.BackBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackBTN.Location = New System.Drawing.Point(11, 517)
        Me.BackBTN.Name = "BackBTN"
        Me.BackBTN.Size = New System.Drawing.Size(407, 23)
        Me.BackBTN.TabIndex = 5
        Me.BackBTN.TabStop = False
        Me.BackBTN.Text = "&Back"
        Me.BackBTN.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NewFiles, Me.OldFiles, Me.Caretgory})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(11, 308)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(407, 143)
        Me.DataGridView1.TabIndex = 3
        Me.DataGridView1.TabStop = False
        '
        'NewFiles
        '
        Me.NewFiles.FillWeight = 111.9289!
        Me.NewFiles.HeaderText = "New"
        Me.NewFiles.Name = "NewFiles"
        Me.NewFiles.ReadOnly = True
        '
        'OldFiles
        '
        Me.OldFiles.FillWeight = 111.9289!
        Me.OldFiles.HeaderText = "Old"
        Me.OldFiles.Name = "OldFiles"
        Me.OldFiles.ReadOnly = True
        '
        'Caretgory
        '
        Me.Caretgory.FillWeight = 76.14214!
        Me.Caretgory.HeaderText = "Category"
        Me.Caretgory.Name = "Caretgory"
        Me.Caretgory.ReadOnly = True
        '
        'DayMessage
        '
        Me.DayMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayMessage.AutoSize = True
        Me.DayMessage.Location = New System.Drawing.Point(172, 548)
        Me.DayMessage.Name = "DayMessage"
        Me.DayMessage.Size = New System.Drawing.Size(80, 13)
        Me.DayMessage.TabIndex = 16
        Me.DayMessage.Text = "MessageOfDay"
        Me.DayMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AddFolder
        '
        Me.AddFolder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddFolder.Location = New System.Drawing.Point(189, 3)
        Me.AddFolder.Name = "AddFolder"
        Me.AddFolder.Size = New System.Drawing.Size(180, 24)
        Me.AddFolder.TabIndex = 1
        Me.AddFolder.TabStop = False
        Me.AddFolder.Text = "&Add Folder"
        Me.AddFolder.UseVisualStyleBackColor = True
        '
        'addAPK
        '
        Me.addAPK.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.addAPK.Location = New System.Drawing.Point(3, 3)
        Me.addAPK.Name = "addAPK"
        Me.addAPK.Size = New System.Drawing.Size(180, 24)
        Me.addAPK.TabIndex = 0
        Me.addAPK.TabStop = False
        Me.addAPK.Text = "&Add APK"
        Me.addAPK.UseVisualStyleBackColor = True
        '
        'History1BTN
        '
        Me.History1BTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.History1BTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.History1BTN.Location = New System.Drawing.Point(375, 3)
        Me.History1BTN.Name = "History1BTN"
        Me.History1BTN.Size = New System.Drawing.Size(36, 24)
        Me.History1BTN.TabIndex = 19
        Me.History1BTN.TabStop = False
        Me.History1BTN.Text = "▼"
        Me.History1BTN.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.History1BTN, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.addAPK, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.AddFolder, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(6, 272)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(414, 30)
        Me.TableLayoutPanel3.TabIndex = 18
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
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
        Me.LocalLanguage.Location = New System.Drawing.Point(184, 456)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(76, 65)
        Me.LocalLanguage.TabIndex = 21
        Me.LocalLanguage.TabStop = False
        Me.LocalLanguage.Visible = False
        '
        'VarNames
        '
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"DeleteVarBTN", "CancelBTN", "CopyVarBTN", "MoveVarBTN", "ScanVarBTN", "OpenVarBTN", "FilesVar", "FilesVarTo", "OldFilesVar", "MoveFilesVar", "YesNoVar", "MsgFinish", "FoldersVar", "SearchVar", "HelpTextVar", "FavoriteHelp", "CacheNotFound", "OneOfVar", "CopyingVar", "MovingVar", "CheckingVar", "DeletingVar", "WhatDoVar", "NotFoundCategories"})
        Me.VarNames.Location = New System.Drawing.Point(268, 456)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(64, 69)
        Me.VarNames.TabIndex = 22
        Me.VarNames.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 568)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 24
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Visible = False
        '
        'CompareForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 590)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.DayMessage)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.BackBTN)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.ScanButton)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ResultList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "CompareForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compare"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.contextMenuStrip2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
