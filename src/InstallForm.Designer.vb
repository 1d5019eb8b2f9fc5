Partial Class InstallForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InstallForm))
        Me.Installer = New System.ComponentModel.BackgroundWorker
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ADBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ADBWirelessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KillADBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ReinstallTheAppKeepingItsDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallOnSDCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadInfosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoLoadInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadfLessThanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoLoadValue = New System.Windows.Forms.ToolStripTextBox
        Me.LoadAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecurityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WhiteListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowDetailsAtTheEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TimeinSecondToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifTimeText = New System.Windows.Forms.ToolStripTextBox
        Me.NotifOpacityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotiOpacityText = New System.Windows.Forms.ToolStripTextBox
        Me.FontSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifTextSize = New System.Windows.Forms.ToolStripTextBox
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JustWhenRunningInBackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowOnPhoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddFromSubFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoScrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UninstallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WithLabelNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateAscendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateDescendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PackageNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReplaceManualNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CompareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupRestoreToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LaunchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnistallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CleanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SuccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FailedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeepToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.OtherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeepToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeepToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlayStoreLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Uninstaller = New System.ComponentModel.BackgroundWorker
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me._components)
        Me.StatusTimer = New System.Windows.Forms.Timer(Me._components)
        Me.AutoConnect = New System.ComponentModel.BackgroundWorker
        Me.InstallBTN = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.FolderBTN = New System.Windows.Forms.Button
        Me.apkBTN = New System.Windows.Forms.Button
        Me.phoneBTN = New System.Windows.Forms.Button
        Me.HistoryBTN = New System.Windows.Forms.Button
        Me.BackBTN = New System.Windows.Forms.Button
        Me.DayMessage = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.apkIcon = New System.Windows.Forms.DataGridViewImageColumn
        Me.apkName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.apkpckName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.apkLabel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.apkVersion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.apkSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.apkStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InstallDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.AutoConnectToolStripMenuItem = New System.Windows.Forms.ToolStripStatusLabel
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.VarNames = New System.Windows.Forms.ListBox
        Me.LocalLanguage = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GetInfoList = New System.Windows.Forms.ListBox
        Me.DragInstallLBL = New System.Windows.Forms.Label
        Me.InfoLoader = New System.ComponentModel.BackgroundWorker
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Installer
        Me.Installer.WorkerSupportsCancellation = True
        'MenuStrip1
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.ADBToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.ModeToolStripMenuItem, Me.GoToToolStripMenuItem, Me.ToolStripTextBox1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(434, 27)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        'HelpToolStripMenuItem
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 23)
        Me.HelpToolStripMenuItem.Text = "&Help"
        'ADBToolStripMenuItem
        Me.ADBToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ADBWirelessToolStripMenuItem, Me.KillADBToolStripMenuItem})
        Me.ADBToolStripMenuItem.Name = "ADBToolStripMenuItem"
        Me.ADBToolStripMenuItem.Size = New System.Drawing.Size(42, 23)
        Me.ADBToolStripMenuItem.Text = "ADB"
        'ADBWirelessToolStripMenuItem
        Me.ADBWirelessToolStripMenuItem.Name = "ADBWirelessToolStripMenuItem"
        Me.ADBWirelessToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ADBWirelessToolStripMenuItem.Text = "ADB &Wireless"
        'KillADBToolStripMenuItem
        Me.KillADBToolStripMenuItem.Name = "KillADBToolStripMenuItem"
        Me.KillADBToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.KillADBToolStripMenuItem.Text = "Kill ADB"
        'OptionsToolStripMenuItem
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstallToolStripMenuItem1, Me.LoadInfosToolStripMenuItem, Me.SecurityToolStripMenuItem, Me.ShowDetailsAtTheEndToolStripMenuItem, Me.AddFromSubFoldersToolStripMenuItem, Me.AutoScrollToolStripMenuItem, Me.SaveLogToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 23)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        'InstallToolStripMenuItem1
        Me.InstallToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReinstallTheAppKeepingItsDataToolStripMenuItem, Me.InstallOnSDCardToolStripMenuItem})
        Me.InstallToolStripMenuItem1.Name = "InstallToolStripMenuItem1"
        Me.InstallToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.InstallToolStripMenuItem1.Text = "Install"
        'ReinstallTheAppKeepingItsDataToolStripMenuItem
        Me.ReinstallTheAppKeepingItsDataToolStripMenuItem.CheckOnClick = True
        Me.ReinstallTheAppKeepingItsDataToolStripMenuItem.Name = "ReinstallTheAppKeepingItsDataToolStripMenuItem"
        Me.ReinstallTheAppKeepingItsDataToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ReinstallTheAppKeepingItsDataToolStripMenuItem.Text = "Reinstall the app, keeping its data"
        'InstallOnSDCardToolStripMenuItem
        Me.InstallOnSDCardToolStripMenuItem.CheckOnClick = True
        Me.InstallOnSDCardToolStripMenuItem.Name = "InstallOnSDCardToolStripMenuItem"
        Me.InstallOnSDCardToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.InstallOnSDCardToolStripMenuItem.Text = "Install on SD card"
        'LoadInfosToolStripMenuItem
        Me.LoadInfosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadInfoToolStripMenuItem, Me.AutoLoadInfoToolStripMenuItem})
        Me.LoadInfosToolStripMenuItem.Name = "LoadInfosToolStripMenuItem"
        Me.LoadInfosToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.LoadInfosToolStripMenuItem.Text = "Load Info"
        'LoadInfoToolStripMenuItem
        Me.LoadInfoToolStripMenuItem.CheckOnClick = True
        Me.LoadInfoToolStripMenuItem.Name = "LoadInfoToolStripMenuItem"
        Me.LoadInfoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LoadInfoToolStripMenuItem.Text = "Load"
        'AutoLoadInfoToolStripMenuItem
        Me.AutoLoadInfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadfLessThanToolStripMenuItem, Me.AutoLoadValue, Me.LoadAllToolStripMenuItem})
        Me.AutoLoadInfoToolStripMenuItem.Name = "AutoLoadInfoToolStripMenuItem"
        Me.AutoLoadInfoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AutoLoadInfoToolStripMenuItem.Text = "Auto"
        'LoadfLessThanToolStripMenuItem
        Me.LoadfLessThanToolStripMenuItem.Enabled = False
        Me.LoadfLessThanToolStripMenuItem.Name = "LoadfLessThanToolStripMenuItem"
        Me.LoadfLessThanToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.LoadfLessThanToolStripMenuItem.Text = "Load if less than"
        'AutoLoadValue
        Me.AutoLoadValue.Name = "AutoLoadValue"
        Me.AutoLoadValue.Size = New System.Drawing.Size(100, 23)
        Me.AutoLoadValue.Text = "0"
        'LoadAllToolStripMenuItem
        Me.LoadAllToolStripMenuItem.Enabled = False
        Me.LoadAllToolStripMenuItem.Name = "LoadAllToolStripMenuItem"
        Me.LoadAllToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.LoadAllToolStripMenuItem.Text = "0 = Load  all"
        'SecurityToolStripMenuItem
        Me.SecurityToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem, Me.WhiteListToolStripMenuItem, Me.PreferenceToolStripMenuItem})
        Me.SecurityToolStripMenuItem.Name = "SecurityToolStripMenuItem"
        Me.SecurityToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.SecurityToolStripMenuItem.Text = "Security"
        'EnableToolStripMenuItem
        Me.EnableToolStripMenuItem.CheckOnClick = True
        Me.EnableToolStripMenuItem.Name = "EnableToolStripMenuItem"
        Me.EnableToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.EnableToolStripMenuItem.Text = "Enable"
        'WhiteListToolStripMenuItem
        Me.WhiteListToolStripMenuItem.Name = "WhiteListToolStripMenuItem"
        Me.WhiteListToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.WhiteListToolStripMenuItem.Text = "White List"
        'PreferenceToolStripMenuItem
        Me.PreferenceToolStripMenuItem.Name = "PreferenceToolStripMenuItem"
        Me.PreferenceToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.PreferenceToolStripMenuItem.Text = "Preference"
        'ShowDetailsAtTheEndToolStripMenuItem
        Me.ShowDetailsAtTheEndToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupWindowToolStripMenuItem, Me.NotificationToolStripMenuItem, Me.OffToolStripMenuItem, Me.JustWhenRunningInBackgroundToolStripMenuItem, Me.ShowOnPhoneToolStripMenuItem})
        Me.ShowDetailsAtTheEndToolStripMenuItem.Name = "ShowDetailsAtTheEndToolStripMenuItem"
        Me.ShowDetailsAtTheEndToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ShowDetailsAtTheEndToolStripMenuItem.Text = "Show details at the end"
        'PopupWindowToolStripMenuItem
        Me.PopupWindowToolStripMenuItem.Name = "PopupWindowToolStripMenuItem"
        Me.PopupWindowToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.PopupWindowToolStripMenuItem.Text = "Popup window"
        'NotificationToolStripMenuItem
        Me.NotificationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextColorToolStripMenuItem, Me.BackgroundColorToolStripMenuItem, Me.TimeinSecondToolStripMenuItem, Me.NotifTimeText, Me.NotifOpacityToolStripMenuItem, Me.NotiOpacityText, Me.FontSizeToolStripMenuItem, Me.NotifTextSize})
        Me.NotificationToolStripMenuItem.Name = "NotificationToolStripMenuItem"
        Me.NotificationToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.NotificationToolStripMenuItem.Text = "Notification"
        'TextColorToolStripMenuItem
        Me.TextColorToolStripMenuItem.Name = "TextColorToolStripMenuItem"
        Me.TextColorToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.TextColorToolStripMenuItem.Text = "Text Color"
        'BackgroundColorToolStripMenuItem
        Me.BackgroundColorToolStripMenuItem.Name = "BackgroundColorToolStripMenuItem"
        Me.BackgroundColorToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.BackgroundColorToolStripMenuItem.Text = "Background Color"
        'TimeinSecondToolStripMenuItem
        Me.TimeinSecondToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.TimeinSecondToolStripMenuItem.Name = "TimeinSecondToolStripMenuItem"
        Me.TimeinSecondToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.TimeinSecondToolStripMenuItem.Text = "Time (in second)"
        'NotifTimeText
        Me.NotifTimeText.Name = "NotifTimeText"
        Me.NotifTimeText.Size = New System.Drawing.Size(100, 23)
        Me.NotifTimeText.Text = "3"
        'NotifOpacityToolStripMenuItem
        Me.NotifOpacityToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.NotifOpacityToolStripMenuItem.Name = "NotifOpacityToolStripMenuItem"
        Me.NotifOpacityToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.NotifOpacityToolStripMenuItem.Text = "Opacity"
        'NotiOpacityText
        Me.NotiOpacityText.Name = "NotiOpacityText"
        Me.NotiOpacityText.Size = New System.Drawing.Size(100, 23)
        Me.NotiOpacityText.Text = "100"
        'FontSizeToolStripMenuItem
        Me.FontSizeToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.FontSizeToolStripMenuItem.Name = "FontSizeToolStripMenuItem"
        Me.FontSizeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.FontSizeToolStripMenuItem.Text = "Font size"
        'NotifTextSize
        Me.NotifTextSize.Name = "NotifTextSize"
        Me.NotifTextSize.Size = New System.Drawing.Size(100, 23)
        Me.NotifTextSize.Text = "15"
        'OffToolStripMenuItem
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        'JustWhenRunningInBackgroundToolStripMenuItem
        Me.JustWhenRunningInBackgroundToolStripMenuItem.CheckOnClick = True
        Me.JustWhenRunningInBackgroundToolStripMenuItem.Name = "JustWhenRunningInBackgroundToolStripMenuItem"
        Me.JustWhenRunningInBackgroundToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.JustWhenRunningInBackgroundToolStripMenuItem.Text = "Just when running in background"
        'ShowOnPhoneToolStripMenuItem
        Me.ShowOnPhoneToolStripMenuItem.CheckOnClick = True
        Me.ShowOnPhoneToolStripMenuItem.Name = "ShowOnPhoneToolStripMenuItem"
        Me.ShowOnPhoneToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ShowOnPhoneToolStripMenuItem.Text = "Show on phone"
        Me.ShowOnPhoneToolStripMenuItem.ToolTipText = "FastPush have to be installed on your phone"
        'AddFromSubFoldersToolStripMenuItem
        Me.AddFromSubFoldersToolStripMenuItem.CheckOnClick = True
        Me.AddFromSubFoldersToolStripMenuItem.Name = "AddFromSubFoldersToolStripMenuItem"
        Me.AddFromSubFoldersToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AddFromSubFoldersToolStripMenuItem.Text = "Add from sub folders"
        'AutoScrollToolStripMenuItem
        Me.AutoScrollToolStripMenuItem.CheckOnClick = True
        Me.AutoScrollToolStripMenuItem.Name = "AutoScrollToolStripMenuItem"
        Me.AutoScrollToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AutoScrollToolStripMenuItem.Text = "Auto scroll"
        'SaveLogToolStripMenuItem
        Me.SaveLogToolStripMenuItem.Name = "SaveLogToolStripMenuItem"
        Me.SaveLogToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.SaveLogToolStripMenuItem.Text = "Show &Log"
        'ModeToolStripMenuItem
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstallToolStripMenuItem, Me.UninstallerToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        Me.ModeToolStripMenuItem.Size = New System.Drawing.Size(50, 23)
        Me.ModeToolStripMenuItem.Text = "&Mode"
        'InstallToolStripMenuItem
        Me.InstallToolStripMenuItem.Checked = True
        Me.InstallToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.InstallToolStripMenuItem.Name = "InstallToolStripMenuItem"
        Me.InstallToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InstallToolStripMenuItem.Text = "Installer"
        'UninstallerToolStripMenuItem
        Me.UninstallerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WithLabelNameToolStripMenuItem, Me.PackageNameToolStripMenuItem, Me.ReplaceManualNameToolStripMenuItem})
        Me.UninstallerToolStripMenuItem.Name = "UninstallerToolStripMenuItem"
        Me.UninstallerToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UninstallerToolStripMenuItem.Text = "Uninstaller"
        'WithLabelNameToolStripMenuItem
        Me.WithLabelNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateAscendingToolStripMenuItem, Me.DateDescendingToolStripMenuItem, Me.VersionToolStripMenuItem})
        Me.WithLabelNameToolStripMenuItem.Name = "WithLabelNameToolStripMenuItem"
        Me.WithLabelNameToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.WithLabelNameToolStripMenuItem.Text = "Label Name"
        'DateAscendingToolStripMenuItem
        Me.DateAscendingToolStripMenuItem.Name = "DateAscendingToolStripMenuItem"
        Me.DateAscendingToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DateAscendingToolStripMenuItem.Text = "Date Ascending"
        'DateDescendingToolStripMenuItem
        Me.DateDescendingToolStripMenuItem.Name = "DateDescendingToolStripMenuItem"
        Me.DateDescendingToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DateDescendingToolStripMenuItem.Text = "Date Descending"
        'VersionToolStripMenuItem
        Me.VersionToolStripMenuItem.CheckOnClick = True
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        Me.VersionToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.VersionToolStripMenuItem.Text = "Version"
        'PackageNameToolStripMenuItem
        Me.PackageNameToolStripMenuItem.Name = "PackageNameToolStripMenuItem"
        Me.PackageNameToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.PackageNameToolStripMenuItem.Text = "Package Name"
        'ReplaceManualNameToolStripMenuItem
        Me.ReplaceManualNameToolStripMenuItem.Enabled = False
        Me.ReplaceManualNameToolStripMenuItem.Name = "ReplaceManualNameToolStripMenuItem"
        Me.ReplaceManualNameToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ReplaceManualNameToolStripMenuItem.Text = "Replace Manual Name"
        'GoToToolStripMenuItem
        Me.GoToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameToolStripMenuItem1, Me.CompareToolStripMenuItem1, Me.SearchToolStripMenuItem, Me.BackupRestoreToolStripMenuItem1})
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(51, 23)
        Me.GoToToolStripMenuItem.Text = "Go To"
        'RenameToolStripMenuItem1
        Me.RenameToolStripMenuItem1.Name = "RenameToolStripMenuItem1"
        Me.RenameToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.RenameToolStripMenuItem1.Text = "Rename"
        'CompareToolStripMenuItem1
        Me.CompareToolStripMenuItem1.Name = "CompareToolStripMenuItem1"
        Me.CompareToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.CompareToolStripMenuItem1.Text = "Compare"
        'SearchToolStripMenuItem
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.SearchToolStripMenuItem.Text = "Search"
        'BackupRestoreToolStripMenuItem1
        Me.BackupRestoreToolStripMenuItem1.Name = "BackupRestoreToolStripMenuItem1"
        Me.BackupRestoreToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.BackupRestoreToolStripMenuItem1.Text = "Backup | Restore"
        'ToolStripTextBox1
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 23)
        Me.ToolStripTextBox1.Tag = "0"
        Me.ToolStripTextBox1.Text = "Search Here"
        'ContextMenuStrip1
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.DetailsToolStripMenuItem, Me.LaunchToolStripMenuItem, Me.UnistallToolStripMenuItem, Me.ExportListToolStripMenuItem, Me.RenameToolStripMenuItem, Me.CompareToolStripMenuItem, Me.BackupRestoreToolStripMenuItem, Me.CleanToolStripMenuItem, Me.PlayStoreLinkToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(162, 224)
        'SelectAllToolStripMenuItem
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        'DetailsToolStripMenuItem
        Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
        Me.DetailsToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.DetailsToolStripMenuItem.Text = "Details"
        'LaunchToolStripMenuItem
        Me.LaunchToolStripMenuItem.Name = "LaunchToolStripMenuItem"
        Me.LaunchToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.LaunchToolStripMenuItem.Text = "Launch"
        'UnistallToolStripMenuItem
        Me.UnistallToolStripMenuItem.Name = "UnistallToolStripMenuItem"
        Me.UnistallToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.UnistallToolStripMenuItem.Text = "Uninstall"
        'ExportListToolStripMenuItem
        Me.ExportListToolStripMenuItem.Name = "ExportListToolStripMenuItem"
        Me.ExportListToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ExportListToolStripMenuItem.Text = "Export List"
        'RenameToolStripMenuItem
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        'CompareToolStripMenuItem
        Me.CompareToolStripMenuItem.Name = "CompareToolStripMenuItem"
        Me.CompareToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.CompareToolStripMenuItem.Text = "Compare"
        'BackupRestoreToolStripMenuItem
        Me.BackupRestoreToolStripMenuItem.Name = "BackupRestoreToolStripMenuItem"
        Me.BackupRestoreToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.BackupRestoreToolStripMenuItem.Text = "Backup | Restore"
        'CleanToolStripMenuItem
        Me.CleanToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuccessToolStripMenuItem, Me.FailedToolStripMenuItem, Me.OtherToolStripMenuItem, Me.SelectedToolStripMenuItem, Me.AllToolStripMenuItem})
        Me.CleanToolStripMenuItem.Name = "CleanToolStripMenuItem"
        Me.CleanToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.CleanToolStripMenuItem.Text = "Clean"
        'SuccessToolStripMenuItem
        Me.SuccessToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KeepToolStripMenuItem, Me.ClearToolStripMenuItem})
        Me.SuccessToolStripMenuItem.Name = "SuccessToolStripMenuItem"
        Me.SuccessToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.SuccessToolStripMenuItem.Text = "Success"
        'KeepToolStripMenuItem
        Me.KeepToolStripMenuItem.Name = "KeepToolStripMenuItem"
        Me.KeepToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.KeepToolStripMenuItem.Text = "Keep"
        'ClearToolStripMenuItem
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        'FailedToolStripMenuItem
        Me.FailedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KeepToolStripMenuItem1, Me.ClearToolStripMenuItem1})
        Me.FailedToolStripMenuItem.Name = "FailedToolStripMenuItem"
        Me.FailedToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.FailedToolStripMenuItem.Text = "Failed"
        'KeepToolStripMenuItem1
        Me.KeepToolStripMenuItem1.Name = "KeepToolStripMenuItem1"
        Me.KeepToolStripMenuItem1.Size = New System.Drawing.Size(101, 22)
        Me.KeepToolStripMenuItem1.Text = "Keep"
        'ClearToolStripMenuItem1
        Me.ClearToolStripMenuItem1.Name = "ClearToolStripMenuItem1"
        Me.ClearToolStripMenuItem1.Size = New System.Drawing.Size(101, 22)
        Me.ClearToolStripMenuItem1.Text = "Clear"
        'OtherToolStripMenuItem
        Me.OtherToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KeepToolStripMenuItem2, Me.ClearToolStripMenuItem2})
        Me.OtherToolStripMenuItem.Name = "OtherToolStripMenuItem"
        Me.OtherToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.OtherToolStripMenuItem.Text = "Other"
        'KeepToolStripMenuItem2
        Me.KeepToolStripMenuItem2.Name = "KeepToolStripMenuItem2"
        Me.KeepToolStripMenuItem2.Size = New System.Drawing.Size(101, 22)
        Me.KeepToolStripMenuItem2.Text = "Keep"
        'ClearToolStripMenuItem2
        Me.ClearToolStripMenuItem2.Name = "ClearToolStripMenuItem2"
        Me.ClearToolStripMenuItem2.Size = New System.Drawing.Size(101, 22)
        Me.ClearToolStripMenuItem2.Text = "Clear"
        'SelectedToolStripMenuItem
        Me.SelectedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KeepToolStripMenuItem3, Me.ClearToolStripMenuItem3, Me.MoveToTopToolStripMenuItem, Me.MoveToDownToolStripMenuItem})
        Me.SelectedToolStripMenuItem.Name = "SelectedToolStripMenuItem"
        Me.SelectedToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.SelectedToolStripMenuItem.Text = "Selected"
        'KeepToolStripMenuItem3
        Me.KeepToolStripMenuItem3.Name = "KeepToolStripMenuItem3"
        Me.KeepToolStripMenuItem3.Size = New System.Drawing.Size(151, 22)
        Me.KeepToolStripMenuItem3.Text = "Keep"
        'ClearToolStripMenuItem3
        Me.ClearToolStripMenuItem3.Name = "ClearToolStripMenuItem3"
        Me.ClearToolStripMenuItem3.Size = New System.Drawing.Size(151, 22)
        Me.ClearToolStripMenuItem3.Text = "Clear"
        'MoveToTopToolStripMenuItem
        Me.MoveToTopToolStripMenuItem.Name = "MoveToTopToolStripMenuItem"
        Me.MoveToTopToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MoveToTopToolStripMenuItem.Text = "Move to top"
        'MoveToDownToolStripMenuItem
        Me.MoveToDownToolStripMenuItem.Name = "MoveToDownToolStripMenuItem"
        Me.MoveToDownToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MoveToDownToolStripMenuItem.Text = "Move to down"
        'AllToolStripMenuItem
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.AllToolStripMenuItem.Text = "All"
        'PlayStoreLinkToolStripMenuItem
        Me.PlayStoreLinkToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.CopyToolStripMenuItem})
        Me.PlayStoreLinkToolStripMenuItem.Name = "PlayStoreLinkToolStripMenuItem"
        Me.PlayStoreLinkToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.PlayStoreLinkToolStripMenuItem.Text = "PlayStore Link"
        'OpenToolStripMenuItem
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        'CopyToolStripMenuItem
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        'Uninstaller
        Me.Uninstaller.WorkerSupportsCancellation = True
        'ProgressTimer
        Me.ProgressTimer.Interval = 1000
        'AutoConnect
        Me.AutoConnect.WorkerSupportsCancellation = True
        'InstallBTN
        Me.InstallBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InstallBTN.Enabled = False
        Me.InstallBTN.Location = New System.Drawing.Point(12, 445)
        Me.InstallBTN.Name = "InstallBTN"
        Me.InstallBTN.Size = New System.Drawing.Size(410, 23)
        Me.InstallBTN.TabIndex = 2
        Me.InstallBTN.TabStop = False
        Me.InstallBTN.Text = "&Install"
        Me.InstallBTN.UseVisualStyleBackColor = True
        'TableLayoutPanel2
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.10085!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.10085!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.10085!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.697453!))
        Me.TableLayoutPanel2.Controls.Add(Me.FolderBTN, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.apkBTN, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.phoneBTN, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.HistoryBTN, 3, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 31)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(410, 29)
        Me.TableLayoutPanel2.TabIndex = 0
        'FolderBTN
        Me.FolderBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderBTN.Location = New System.Drawing.Point(249, 3)
        Me.FolderBTN.Name = "FolderBTN"
        Me.FolderBTN.Size = New System.Drawing.Size(117, 23)
        Me.FolderBTN.TabIndex = 3
        Me.FolderBTN.TabStop = False
        Me.FolderBTN.Text = "Choose &Folder"
        Me.FolderBTN.UseVisualStyleBackColor = True
        'apkBTN
        Me.apkBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.apkBTN.Location = New System.Drawing.Point(126, 3)
        Me.apkBTN.Name = "apkBTN"
        Me.apkBTN.Size = New System.Drawing.Size(117, 23)
        Me.apkBTN.TabIndex = 2
        Me.apkBTN.TabStop = False
        Me.apkBTN.Text = "Add &APK"
        Me.apkBTN.UseVisualStyleBackColor = True
        'phoneBTN
        Me.phoneBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.phoneBTN.Location = New System.Drawing.Point(3, 3)
        Me.phoneBTN.Name = "phoneBTN"
        Me.phoneBTN.Size = New System.Drawing.Size(117, 23)
        Me.phoneBTN.TabIndex = 1
        Me.phoneBTN.TabStop = False
        Me.phoneBTN.Text = "From &Phone"
        Me.phoneBTN.UseVisualStyleBackColor = True
        'HistoryBTN
        Me.HistoryBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HistoryBTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HistoryBTN.Location = New System.Drawing.Point(372, 3)
        Me.HistoryBTN.Name = "HistoryBTN"
        Me.HistoryBTN.Size = New System.Drawing.Size(35, 23)
        Me.HistoryBTN.TabIndex = 3
        Me.HistoryBTN.TabStop = False
        Me.HistoryBTN.Text = "▼"
        Me.HistoryBTN.UseVisualStyleBackColor = True
        'BackBTN
        Me.BackBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackBTN.Location = New System.Drawing.Point(12, 474)
        Me.BackBTN.Name = "BackBTN"
        Me.BackBTN.Size = New System.Drawing.Size(410, 23)
        Me.BackBTN.TabIndex = 3
        Me.BackBTN.TabStop = False
        Me.BackBTN.Text = "&Back"
        Me.BackBTN.UseVisualStyleBackColor = True
        'DayMessage
        Me.DayMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayMessage.AutoSize = True
        Me.DayMessage.Location = New System.Drawing.Point(175, 511)
        Me.DayMessage.Name = "DayMessage"
        Me.DayMessage.Size = New System.Drawing.Size(80, 13)
        Me.DayMessage.TabIndex = 27
        Me.DayMessage.Text = "MessageOfDay"
        Me.DayMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label1
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(12, 400)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(410, 41)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Status"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'DataGridView1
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.apkIcon, Me.apkName, Me.apkpckName, Me.apkLabel, Me.apkVersion, Me.apkSize, Me.apkStatus, Me.InstallDate})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(12, 63)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(410, 334)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.TabStop = False
        'apkIcon
        Me.apkIcon.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.apkIcon.FillWeight = 53.95!
        Me.apkIcon.HeaderText = "Icons"
        Me.apkIcon.Image = CType(Global.ApkOrganize.AppResources.EmptyImage(), System.Drawing.Image)
        Me.apkIcon.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.apkIcon.Name = "apkIcon"
        Me.apkIcon.ReadOnly = True
        Me.apkIcon.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.apkIcon.Visible = False
        'apkName
        Me.apkName.FillWeight = 150.1791!
        Me.apkName.HeaderText = "Name"
        Me.apkName.Name = "apkName"
        Me.apkName.ReadOnly = True
        Me.apkName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        'apkpckName
        Me.apkpckName.FillWeight = 200.0!
        Me.apkpckName.HeaderText = "Package Name"
        Me.apkpckName.Name = "apkpckName"
        Me.apkpckName.ReadOnly = True
        Me.apkpckName.Visible = False
        'apkLabel
        Me.apkLabel.FillWeight = 150.0!
        Me.apkLabel.HeaderText = "Label Name"
        Me.apkLabel.Name = "apkLabel"
        Me.apkLabel.ReadOnly = True
        Me.apkLabel.Visible = False
        'apkVersion
        Me.apkVersion.FillWeight = 75.0!
        Me.apkVersion.HeaderText = "Version"
        Me.apkVersion.Name = "apkVersion"
        Me.apkVersion.ReadOnly = True
        Me.apkVersion.Visible = False
        'apkSize
        Me.apkSize.FillWeight = 75.0!
        Me.apkSize.HeaderText = "Size"
        Me.apkSize.Name = "apkSize"
        Me.apkSize.ReadOnly = True
        Me.apkSize.Visible = False
        'apkStatus
        Me.apkStatus.FillWeight = 150.1791!
        Me.apkStatus.HeaderText = "Status"
        Me.apkStatus.Name = "apkStatus"
        Me.apkStatus.ReadOnly = True
        'InstallDate
        Me.InstallDate.HeaderText = "InstallDate"
        Me.InstallDate.Name = "InstallDate"
        Me.InstallDate.ReadOnly = True
        Me.InstallDate.Visible = False
        'ComboBox1
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.IntegralHeight = False
        Me.ComboBox1.ItemHeight = 13
        Me.ComboBox1.Location = New System.Drawing.Point(49, 103)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(143, 21)
        Me.ComboBox1.TabIndex = 29
        Me.ComboBox1.Visible = False
        'StatusStrip1
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoConnectToolStripMenuItem})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 539)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        'AutoConnectToolStripMenuItem
        Me.AutoConnectToolStripMenuItem.Name = "AutoConnectToolStripMenuItem"
        Me.AutoConnectToolStripMenuItem.Size = New System.Drawing.Size(52, 17)
        Me.AutoConnectToolStripMenuItem.Text = "&Connect"
        Me.PollTimer.Interval = 1000
        'VarNames
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"ConnectingVar", "WifiConnectedVar", "USBConnectedVar", "StartVar", "InstallStatusTask", "InstallingVar", "FileNotFoundVar", "BadFileVar", "FailureVar", "FinishVar", "LogsTiltle", "WaitStatus", "CancelBTN", "WaitConnect", "UninstallStatusTask", "UninstallingVar", "SuccessVar", "UninstalledVar", "ConnectPhoneVar", "LogTitleApps", "InstallVarBTN", "UninstallVarBTN", "FailedVar", "NotConnectedVar", "ConnectVar", "CurrentFromAll", "InstalledInVar", "SuccesInstallationsVar", "FailureInstallationsVar", "ForMoreVar", "PackageUninstalledVar", "SuccessUninstallVar", "FailureUninstallVar", "apkName", "apkStatus", "HourVar", "MinuteVar", "SecondsVar", "LessThanSecondVar", "SearchVar", "HelpTextVar", "DeviceNotFoundVar", "RunningAsROOT", "RootFailed", "CheckingRoot", "FavoriteHelp", "apkIcon", "apkpckName", "apkLabel", "apkVersion", "LoadInfoToolStripMenuItem", "AutoLoadInfoToolStripMenuItem", "LoadInfosToolStripMenuItem", "bytesVar", "KBvar", "MBvar", "GBvar", "CheckSecurity", "ConfirmInstallBTN", "ConfirmCancelBTN", "NotConfirmed", "AddToWhiteList", "MuchDeviceVar", "NotInstalled", "NotLaunchable", "discontinuedProject"})
        Me.VarNames.Location = New System.Drawing.Point(135, 130)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(57, 69)
        Me.VarNames.TabIndex = 32
        Me.VarNames.Visible = False
        'LocalLanguage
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
        Me.LocalLanguage.Location = New System.Drawing.Point(49, 130)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(19, 88)
        Me.LocalLanguage.TabIndex = 31
        Me.LocalLanguage.TabStop = False
        Me.LocalLanguage.Visible = False
        'DataGridViewTextBoxColumn1
        Me.DataGridViewTextBoxColumn1.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        'DataGridViewTextBoxColumn2
        Me.DataGridViewTextBoxColumn2.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RefreshTimer.Interval = 500
        'GetInfoList
        Me.GetInfoList.FormattingEnabled = True
        Me.GetInfoList.Location = New System.Drawing.Point(198, 104)
        Me.GetInfoList.Name = "GetInfoList"
        Me.GetInfoList.Size = New System.Drawing.Size(120, 95)
        Me.GetInfoList.TabIndex = 33
        Me.GetInfoList.Visible = False
        'DragInstallLBL
        Me.DragInstallLBL.AllowDrop = True
        Me.DragInstallLBL.BackColor = System.Drawing.Color.Gold
        Me.DragInstallLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DragInstallLBL.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DragInstallLBL.Location = New System.Drawing.Point(140, 202)
        Me.DragInstallLBL.Name = "DragInstallLBL"
        Me.DragInstallLBL.Size = New System.Drawing.Size(228, 61)
        Me.DragInstallLBL.TabIndex = 34
        Me.DragInstallLBL.Text = "Drag here to install"
        Me.DragInstallLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DragInstallLBL.Visible = False
        'InstallForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 561)
        Me.Controls.Add(Me.DragInstallLBL)
        Me.Controls.Add(Me.GetInfoList)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.InstallBTN)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.BackBTN)
        Me.Controls.Add(Me.DayMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "InstallForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Install | Uninstall"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
