Partial Class BackupForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackupForm))
        Me.Backup = New System.ComponentModel.BackgroundWorker
        Me.Restore = New System.ComponentModel.BackgroundWorker
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.BackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportAPKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UninstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeepToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstalledToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoConnect = New System.ComponentModel.BackgroundWorker
        Me.DayMessage = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.backupBTN = New System.Windows.Forms.Button
        Me.restoreBTN = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.pckgName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dateTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bckStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.appcheck = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.dataCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.InstallDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateSort = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dayScrollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.AutoConnectToolStripMenuItem = New System.Windows.Forms.ToolStripStatusLabel
        Me.RootStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.rootAutoWorker = New System.ComponentModel.BackgroundWorker
        Me.doForAll = New System.Windows.Forms.CheckBox
        Me.backupRestoreTimer = New System.Windows.Forms.Timer(Me._components)
        Me.VarNames = New System.Windows.Forms.ListBox
        Me.LocalLanguage = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PackagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetPackagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FromDeviceLabelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateAscendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateDescendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FromDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReplaceManualNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ADBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ADBROOTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ADBWirelessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KillADBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChooseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowDetailsAtTheEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TimeinSecondToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifTime = New System.Windows.Forms.ToolStripTextBox
        Me.NotifOpacityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotiOpacityText = New System.Windows.Forms.ToolStripTextBox
        Me.FontSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifTextSize = New System.Windows.Forms.ToolStripTextBox
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JustWhenRunningInBackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoScrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SkipLibFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SkipCacheFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CompareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallUninstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.FIleCreationBG = New System.ComponentModel.BackgroundWorker
        Me.OnlySharedPreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupToolStripMenuItem, Me.RestoreToolStripMenuItem, Me.OpenToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ExportAPKToolStripMenuItem, Me.ExportListToolStripMenuItem, Me.UninstallToolStripMenuItem, Me.SelectedToolStripMenuItem, Me.ShowOnlyToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(133, 202)
        '
        'BackupToolStripMenuItem
        '
        Me.BackupToolStripMenuItem.Name = "BackupToolStripMenuItem"
        Me.BackupToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.BackupToolStripMenuItem.Text = "Backup"
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        Me.RestoreToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.RestoreToolStripMenuItem.Text = "Restore"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ExportAPKToolStripMenuItem
        '
        Me.ExportAPKToolStripMenuItem.Name = "ExportAPKToolStripMenuItem"
        Me.ExportAPKToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ExportAPKToolStripMenuItem.Text = "Export APK"
        '
        'ExportListToolStripMenuItem
        '
        Me.ExportListToolStripMenuItem.Name = "ExportListToolStripMenuItem"
        Me.ExportListToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ExportListToolStripMenuItem.Text = "Export List"
        '
        'UninstallToolStripMenuItem
        '
        Me.UninstallToolStripMenuItem.Name = "UninstallToolStripMenuItem"
        Me.UninstallToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.UninstallToolStripMenuItem.Text = "Uninstall"
        '
        'SelectedToolStripMenuItem
        '
        Me.SelectedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.ClearAllToolStripMenuItem, Me.KeepToolStripMenuItem3, Me.ClearToolStripMenuItem3, Me.MoveToTopToolStripMenuItem, Me.MoveToDownToolStripMenuItem})
        Me.SelectedToolStripMenuItem.Name = "SelectedToolStripMenuItem"
        Me.SelectedToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.SelectedToolStripMenuItem.Text = "Select"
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
        'ShowOnlyToolStripMenuItem
        '
        Me.ShowOnlyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstalledToolStripMenuItem, Me.ExistToolStripMenuItem})
        Me.ShowOnlyToolStripMenuItem.Name = "ShowOnlyToolStripMenuItem"
        Me.ShowOnlyToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ShowOnlyToolStripMenuItem.Text = "Show Only"
        '
        'InstalledToolStripMenuItem
        '
        Me.InstalledToolStripMenuItem.Name = "InstalledToolStripMenuItem"
        Me.InstalledToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.InstalledToolStripMenuItem.Text = "Installed"
        '
        'ExistToolStripMenuItem
        '
        Me.ExistToolStripMenuItem.Name = "ExistToolStripMenuItem"
        Me.ExistToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ExistToolStripMenuItem.Text = "Exist"
        '
        'DayMessage
        '
        Me.DayMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayMessage.AutoSize = True
        Me.DayMessage.Location = New System.Drawing.Point(265, 513)
        Me.DayMessage.Name = "DayMessage"
        Me.DayMessage.Size = New System.Drawing.Size(80, 13)
        Me.DayMessage.TabIndex = 34
        Me.DayMessage.Text = "MessageOfDay"
        Me.DayMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(12, 476)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(410, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.TabStop = False
        Me.Button1.Text = "Bac&k"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(12, 369)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(410, 44)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Status"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'backupBTN
        '
        Me.backupBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.backupBTN.Enabled = False
        Me.backupBTN.Location = New System.Drawing.Point(12, 417)
        Me.backupBTN.Name = "backupBTN"
        Me.backupBTN.Size = New System.Drawing.Size(410, 23)
        Me.backupBTN.TabIndex = 1
        Me.backupBTN.TabStop = False
        Me.backupBTN.Text = "&Backup"
        Me.backupBTN.UseVisualStyleBackColor = True
        '
        'restoreBTN
        '
        Me.restoreBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.restoreBTN.Enabled = False
        Me.restoreBTN.Location = New System.Drawing.Point(12, 446)
        Me.restoreBTN.Name = "restoreBTN"
        Me.restoreBTN.Size = New System.Drawing.Size(410, 23)
        Me.restoreBTN.TabIndex = 2
        Me.restoreBTN.TabStop = False
        Me.restoreBTN.Text = "&Restore"
        Me.restoreBTN.UseVisualStyleBackColor = True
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.pckgName, Me.dateTime, Me.bckStatus, Me.appcheck, Me.dataCheck, Me.InstallDate, Me.DateSort})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(12, 41)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(410, 325)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.TabStop = False
        '
        'pckgName
        '
        Me.pckgName.FillWeight = 146.5546!
        Me.pckgName.HeaderText = "Name"
        Me.pckgName.Name = "pckgName"
        Me.pckgName.ReadOnly = True
        Me.pckgName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'dateTime
        '
        Me.dateTime.FillWeight = 125.3898!
        Me.dateTime.HeaderText = "Date & Time"
        Me.dateTime.Name = "dateTime"
        Me.dateTime.ReadOnly = True
        Me.dateTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'bckStatus
        '
        Me.bckStatus.FillWeight = 86.40826!
        Me.bckStatus.HeaderText = "Status"
        Me.bckStatus.Name = "bckStatus"
        Me.bckStatus.ReadOnly = True
        '
        'appcheck
        '
        Me.appcheck.FalseValue = "False"
        Me.appcheck.FillWeight = 31.20926!
        Me.appcheck.HeaderText = "App"
        Me.appcheck.IndeterminateValue = "Disable"
        Me.appcheck.Name = "appcheck"
        Me.appcheck.ReadOnly = True
        Me.appcheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.appcheck.TrueValue = "True"
        '
        'dataCheck
        '
        Me.dataCheck.FalseValue = "False"
        Me.dataCheck.FillWeight = 32.10675!
        Me.dataCheck.HeaderText = "Data"
        Me.dataCheck.IndeterminateValue = "Disable"
        Me.dataCheck.Name = "dataCheck"
        Me.dataCheck.ReadOnly = True
        Me.dataCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataCheck.TrueValue = "True"
        '
        'InstallDate
        '
        Me.InstallDate.HeaderText = "InstallDate"
        Me.InstallDate.Name = "InstallDate"
        Me.InstallDate.ReadOnly = True
        Me.InstallDate.Visible = False
        '
        'DateSort
        '
        Me.DateSort.HeaderText = "DateSort"
        Me.DateSort.Name = "DateSort"
        Me.DateSort.ReadOnly = True
        Me.DateSort.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DateSort.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoConnectToolStripMenuItem, Me.RootStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 539)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 35
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'AutoConnectToolStripMenuItem
        '
        Me.AutoConnectToolStripMenuItem.Name = "AutoConnectToolStripMenuItem"
        Me.AutoConnectToolStripMenuItem.Size = New System.Drawing.Size(52, 17)
        Me.AutoConnectToolStripMenuItem.Text = "Connect"
        '
        'RootStatus
        '
        Me.RootStatus.Name = "RootStatus"
        Me.RootStatus.Size = New System.Drawing.Size(0, 17)
        '
        'doForAll
        '
        Me.doForAll.AutoSize = True
        Me.doForAll.Location = New System.Drawing.Point(445, 527)
        Me.doForAll.Name = "doForAll"
        Me.doForAll.Size = New System.Drawing.Size(130, 17)
        Me.doForAll.TabIndex = 36
        Me.doForAll.Text = "SelectBackupRestore"
        Me.doForAll.UseVisualStyleBackColor = True
        Me.doForAll.Visible = False
        backupRestoreTimer.Interval = 1000
        '
        'VarNames
        '
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"StartVar", "ConnectingVar", "WifiConnectedVar", "USBConnectedVar", "ConnectVar", "BackingupStatusVar", "BackingupVar", "cantdeletetempfolderVar", "cantdeletetempapkVar", "cantdeleteVar", "DataSuccessVar", "DataFailureVar", "AppSuccessVar", "AppFailureVar", "FailureVar", "PackageNotInstalledVar", "ConnectPhoneVar", "AppOrDataVar", "NothingSelectedVar", "FinishVar", "SuccessVar", "HourVar", "MinutreVar", "SecondsVar", "LessThanSecondVar", "ChooseBackupDirectoryVar", "AppDataBackedupVar", "SuccessBackupsVar", "FailureBackupsVar", "ForMoreVar", "BackupVar", "WaitStatus", "RestoreVar", "WaitConnect", "CancelBTN", "CurrentFromAll", "RestoringStatusVar", "RestoringVar", "CanNotMoveTempFolderVar", "RestoreAppFailureInstall", "RestoreAppSuccessInstall", "SuccessVar", "RestoreDataSuccess", "RestoreDataFilure", "RestoreAppFailure", "BackupNotFound", "AppDataRestoreVar", "FailureRestoresVar", "SuccessRestoresVar", "ExtractStatusVar", "ExtractingVar", "FinishMSG", "AreYouSureVar", "DeletebackupsVar", "FoldersVar", "DeviceNotFoundVar", "NotConnectedVar", "LogsTitileVar", "AlreadyRunningVar", "RestartingAdbdVar", "SearchVar", "HelpTextVar", "RunningAsROOT", "RootFailed", "CheckingRoot", "LogTitleApps", "MuchDeviceVar", "RootFailedVar", "FixPermissions", "RestoreDataPermissionFilure", "discontinuedProject"})
        Me.VarNames.Location = New System.Drawing.Point(298, 204)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(64, 69)
        Me.VarNames.TabIndex = 38
        Me.VarNames.Visible = False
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
        Me.LocalLanguage.Location = New System.Drawing.Point(214, 204)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(78, 107)
        Me.LocalLanguage.TabIndex = 37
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
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.PackagesToolStripMenuItem, Me.ADBToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.GoToToolStripMenuItem, Me.ToolStripTextBox1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(434, 27)
        Me.MenuStrip1.TabIndex = 39
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 23)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'PackagesToolStripMenuItem
        '
        Me.PackagesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetPackagesToolStripMenuItem, Me.FromDeviceLabelToolStripMenuItem, Me.FromDirectoryToolStripMenuItem, Me.ReplaceManualNameToolStripMenuItem})
        Me.PackagesToolStripMenuItem.Name = "PackagesToolStripMenuItem"
        Me.PackagesToolStripMenuItem.Size = New System.Drawing.Size(68, 23)
        Me.PackagesToolStripMenuItem.Text = "&Packages"
        '
        'GetPackagesToolStripMenuItem
        '
        Me.GetPackagesToolStripMenuItem.Name = "GetPackagesToolStripMenuItem"
        Me.GetPackagesToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.GetPackagesToolStripMenuItem.Text = "From Device"
        '
        'FromDeviceLabelToolStripMenuItem
        '
        Me.FromDeviceLabelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateAscendingToolStripMenuItem, Me.DateDescendingToolStripMenuItem, Me.VersionToolStripMenuItem})
        Me.FromDeviceLabelToolStripMenuItem.Name = "FromDeviceLabelToolStripMenuItem"
        Me.FromDeviceLabelToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.FromDeviceLabelToolStripMenuItem.Text = "From Device (Label)"
        '
        'DateAscendingToolStripMenuItem
        '
        Me.DateAscendingToolStripMenuItem.Name = "DateAscendingToolStripMenuItem"
        Me.DateAscendingToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DateAscendingToolStripMenuItem.Text = "Date Ascending"
        '
        'DateDescendingToolStripMenuItem
        '
        Me.DateDescendingToolStripMenuItem.Name = "DateDescendingToolStripMenuItem"
        Me.DateDescendingToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DateDescendingToolStripMenuItem.Text = "Date Descending"
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.CheckOnClick = True
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        Me.VersionToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.VersionToolStripMenuItem.Text = "Version"
        '
        'FromDirectoryToolStripMenuItem
        '
        Me.FromDirectoryToolStripMenuItem.Name = "FromDirectoryToolStripMenuItem"
        Me.FromDirectoryToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.FromDirectoryToolStripMenuItem.Text = "From Directory"
        '
        'ReplaceManualNameToolStripMenuItem
        '
        Me.ReplaceManualNameToolStripMenuItem.Name = "ReplaceManualNameToolStripMenuItem"
        Me.ReplaceManualNameToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ReplaceManualNameToolStripMenuItem.Text = "Replace Manual Name"
        '
        'ADBToolStripMenuItem
        '
        Me.ADBToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ADBROOTToolStripMenuItem, Me.ADBWirelessToolStripMenuItem, Me.KillADBToolStripMenuItem})
        Me.ADBToolStripMenuItem.Name = "ADBToolStripMenuItem"
        Me.ADBToolStripMenuItem.Size = New System.Drawing.Size(42, 23)
        Me.ADBToolStripMenuItem.Text = "ADB"
        '
        'ADBROOTToolStripMenuItem
        '
        Me.ADBROOTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunToolStripMenuItem, Me.AutoToolStripMenuItem})
        Me.ADBROOTToolStripMenuItem.Name = "ADBROOTToolStripMenuItem"
        Me.ADBROOTToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ADBROOTToolStripMenuItem.Text = "ADB ROOT"
        '
        'RunToolStripMenuItem
        '
        Me.RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        Me.RunToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.RunToolStripMenuItem.Text = "Run"
        '
        'AutoToolStripMenuItem
        '
        Me.AutoToolStripMenuItem.CheckOnClick = True
        Me.AutoToolStripMenuItem.Name = "AutoToolStripMenuItem"
        Me.AutoToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.AutoToolStripMenuItem.Text = "Auto"
        '
        'ADBWirelessToolStripMenuItem
        '
        Me.ADBWirelessToolStripMenuItem.Name = "ADBWirelessToolStripMenuItem"
        Me.ADBWirelessToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ADBWirelessToolStripMenuItem.Text = "ADB &Wireless"
        '
        'KillADBToolStripMenuItem
        '
        Me.KillADBToolStripMenuItem.Name = "KillADBToolStripMenuItem"
        Me.KillADBToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.KillADBToolStripMenuItem.Text = "Kill ADB"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupDirectoryToolStripMenuItem, Me.ShowDetailsAtTheEndToolStripMenuItem, Me.AutoScrollToolStripMenuItem, Me.SkipLibFolderToolStripMenuItem, Me.SkipCacheFolderToolStripMenuItem, Me.OnlySharedPreferencesToolStripMenuItem, Me.ShowLogToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 23)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'BackupDirectoryToolStripMenuItem
        '
        Me.BackupDirectoryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChooseToolStripMenuItem})
        Me.BackupDirectoryToolStripMenuItem.Name = "BackupDirectoryToolStripMenuItem"
        Me.BackupDirectoryToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.BackupDirectoryToolStripMenuItem.Text = "Backup &Directory"
        '
        'ChooseToolStripMenuItem
        '
        Me.ChooseToolStripMenuItem.Name = "ChooseToolStripMenuItem"
        Me.ChooseToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ChooseToolStripMenuItem.Text = "Choose"
        '
        'ShowDetailsAtTheEndToolStripMenuItem
        '
        Me.ShowDetailsAtTheEndToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupWindowToolStripMenuItem, Me.NotificationToolStripMenuItem, Me.OffToolStripMenuItem, Me.JustWhenRunningInBackgroundToolStripMenuItem})
        Me.ShowDetailsAtTheEndToolStripMenuItem.Name = "ShowDetailsAtTheEndToolStripMenuItem"
        Me.ShowDetailsAtTheEndToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ShowDetailsAtTheEndToolStripMenuItem.Text = "Show details at the end"
        '
        'PopupWindowToolStripMenuItem
        '
        Me.PopupWindowToolStripMenuItem.Name = "PopupWindowToolStripMenuItem"
        Me.PopupWindowToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.PopupWindowToolStripMenuItem.Text = "Popup window"
        '
        'NotificationToolStripMenuItem
        '
        Me.NotificationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundColorToolStripMenuItem, Me.TextColorToolStripMenuItem, Me.TimeinSecondToolStripMenuItem, Me.NotifTime, Me.NotifOpacityToolStripMenuItem, Me.NotiOpacityText, Me.FontSizeToolStripMenuItem, Me.NotifTextSize})
        Me.NotificationToolStripMenuItem.Name = "NotificationToolStripMenuItem"
        Me.NotificationToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.NotificationToolStripMenuItem.Text = "Notification"
        '
        'BackgroundColorToolStripMenuItem
        '
        Me.BackgroundColorToolStripMenuItem.Name = "BackgroundColorToolStripMenuItem"
        Me.BackgroundColorToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.BackgroundColorToolStripMenuItem.Text = "Background Color"
        '
        'TextColorToolStripMenuItem
        '
        Me.TextColorToolStripMenuItem.Name = "TextColorToolStripMenuItem"
        Me.TextColorToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.TextColorToolStripMenuItem.Text = "Text Color"
        '
        'TimeinSecondToolStripMenuItem
        '
        Me.TimeinSecondToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.TimeinSecondToolStripMenuItem.Name = "TimeinSecondToolStripMenuItem"
        Me.TimeinSecondToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.TimeinSecondToolStripMenuItem.Text = "Time (in second)"
        '
        'NotifTime
        '
        Me.NotifTime.Name = "NotifTime"
        Me.NotifTime.Size = New System.Drawing.Size(100, 23)
        Me.NotifTime.Text = "3"
        '
        'NotifOpacityToolStripMenuItem
        '
        Me.NotifOpacityToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.NotifOpacityToolStripMenuItem.Name = "NotifOpacityToolStripMenuItem"
        Me.NotifOpacityToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.NotifOpacityToolStripMenuItem.Text = "Opacity"
        '
        'NotiOpacityText
        '
        Me.NotiOpacityText.Name = "NotiOpacityText"
        Me.NotiOpacityText.Size = New System.Drawing.Size(100, 23)
        Me.NotiOpacityText.Text = "100"
        '
        'FontSizeToolStripMenuItem
        '
        Me.FontSizeToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.FontSizeToolStripMenuItem.Name = "FontSizeToolStripMenuItem"
        Me.FontSizeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.FontSizeToolStripMenuItem.Text = "Font size"
        '
        'NotifTextSize
        '
        Me.NotifTextSize.Name = "NotifTextSize"
        Me.NotifTextSize.Size = New System.Drawing.Size(100, 23)
        Me.NotifTextSize.Text = "15"
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'JustWhenRunningInBackgroundToolStripMenuItem
        '
        Me.JustWhenRunningInBackgroundToolStripMenuItem.CheckOnClick = True
        Me.JustWhenRunningInBackgroundToolStripMenuItem.Name = "JustWhenRunningInBackgroundToolStripMenuItem"
        Me.JustWhenRunningInBackgroundToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.JustWhenRunningInBackgroundToolStripMenuItem.Text = "Just when running in background"
        '
        'AutoScrollToolStripMenuItem
        '
        Me.AutoScrollToolStripMenuItem.CheckOnClick = True
        Me.AutoScrollToolStripMenuItem.Name = "AutoScrollToolStripMenuItem"
        Me.AutoScrollToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AutoScrollToolStripMenuItem.Text = "Auto scroll"
        '
        'SkipLibFolderToolStripMenuItem
        '
        Me.SkipLibFolderToolStripMenuItem.CheckOnClick = True
        Me.SkipLibFolderToolStripMenuItem.Name = "SkipLibFolderToolStripMenuItem"
        Me.SkipLibFolderToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.SkipLibFolderToolStripMenuItem.Text = "Skip lib folder"
        '
        'SkipCacheFolderToolStripMenuItem
        '
        Me.SkipCacheFolderToolStripMenuItem.CheckOnClick = True
        Me.SkipCacheFolderToolStripMenuItem.Name = "SkipCacheFolderToolStripMenuItem"
        Me.SkipCacheFolderToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.SkipCacheFolderToolStripMenuItem.Text = "Skip cache folder"
        '
        'ShowLogToolStripMenuItem
        '
        Me.ShowLogToolStripMenuItem.Name = "ShowLogToolStripMenuItem"
        Me.ShowLogToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ShowLogToolStripMenuItem.Text = "Show Log"
        '
        'GoToToolStripMenuItem
        '
        Me.GoToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameToolStripMenuItem1, Me.CompareToolStripMenuItem1, Me.SearchToolStripMenuItem, Me.InstallUninstallToolStripMenuItem})
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(51, 23)
        Me.GoToToolStripMenuItem.Text = "Go To"
        '
        'RenameToolStripMenuItem1
        '
        Me.RenameToolStripMenuItem1.Name = "RenameToolStripMenuItem1"
        Me.RenameToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.RenameToolStripMenuItem1.Text = "Rename"
        '
        'CompareToolStripMenuItem1
        '
        Me.CompareToolStripMenuItem1.Name = "CompareToolStripMenuItem1"
        Me.CompareToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.CompareToolStripMenuItem1.Text = "Compare"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SearchToolStripMenuItem.Text = "Search"
        '
        'InstallUninstallToolStripMenuItem
        '
        Me.InstallUninstallToolStripMenuItem.Name = "InstallUninstallToolStripMenuItem"
        Me.InstallUninstallToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.InstallUninstallToolStripMenuItem.Text = "Install | Uninstall"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 23)
        Me.ToolStripTextBox1.Tag = "0"
        Me.ToolStripTextBox1.Text = "Search here"
        '
        'OnlySharedPreferencesToolStripMenuItem
        '
        Me.OnlySharedPreferencesToolStripMenuItem.CheckOnClick = True
        Me.OnlySharedPreferencesToolStripMenuItem.Name = "OnlySharedPreferencesToolStripMenuItem"
        Me.OnlySharedPreferencesToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.OnlySharedPreferencesToolStripMenuItem.Text = "Only Shared Preferences"
        '
        'BackupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 561)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.doForAll)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.DayMessage)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.backupBTN)
        Me.Controls.Add(Me.restoreBTN)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "BackupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup | Restore"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
