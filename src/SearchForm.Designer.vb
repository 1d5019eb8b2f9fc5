<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchForm))
        Me.pth1 = New System.Windows.Forms.TextBox()
        Me.ChoosePathBTN = New System.Windows.Forms.Button()
        Me.ScanBTN = New System.Windows.Forms.Button()
        Me.lst3 = New System.Windows.Forms.ListBox()
        Me.CopyBTN = New System.Windows.Forms.Button()
        Me.AddBTN = New System.Windows.Forms.Button()
        Me.SaveListBTN = New System.Windows.Forms.Button()
        Me.SelectListBTN = New System.Windows.Forms.Button()
        Me.MoveBTN = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.InstallBTN = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallUninstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupRestoreToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lst1 = New System.Windows.Forms.ListBox()
        Me.lst2 = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.HistoryBTN = New System.Windows.Forms.Button()
        Me.DayMessage = New System.Windows.Forms.Label()
        Me.DayScroll = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.BackBTN = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FastPushBTN = New System.Windows.Forms.Button()
        Me.BackupBTN = New System.Windows.Forms.Button()
        Me.MoveWorker = New System.ComponentModel.BackgroundWorker()
        Me.CopyWorker = New System.ComponentModel.BackgroundWorker()
        Me.VarNames = New System.Windows.Forms.ListBox()
        Me.LocalLanguage = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayStoreLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pth1
        '
        Me.pth1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pth1.Enabled = False
        Me.pth1.Location = New System.Drawing.Point(3, 3)
        Me.pth1.Name = "pth1"
        Me.pth1.Size = New System.Drawing.Size(114, 20)
        Me.pth1.TabIndex = 1
        '
        'ChoosePathBTN
        '
        Me.ChoosePathBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChoosePathBTN.Location = New System.Drawing.Point(123, 3)
        Me.ChoosePathBTN.Name = "ChoosePathBTN"
        Me.ChoosePathBTN.Size = New System.Drawing.Size(45, 24)
        Me.ChoosePathBTN.TabIndex = 0
        Me.ChoosePathBTN.TabStop = False
        Me.ChoosePathBTN.Text = "Ch&oose"
        Me.ChoosePathBTN.UseVisualStyleBackColor = True
        '
        'ScanBTN
        '
        Me.ScanBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanBTN.Enabled = False
        Me.ScanBTN.Location = New System.Drawing.Point(8, 251)
        Me.ScanBTN.Name = "ScanBTN"
        Me.ScanBTN.Size = New System.Drawing.Size(418, 23)
        Me.ScanBTN.TabIndex = 0
        Me.ScanBTN.TabStop = False
        Me.ScanBTN.Text = "&Scan"
        Me.ScanBTN.UseVisualStyleBackColor = True
        '
        'lst3
        '
        Me.lst3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst3.FormattingEnabled = True
        Me.lst3.Location = New System.Drawing.Point(8, 313)
        Me.lst3.Name = "lst3"
        Me.lst3.Size = New System.Drawing.Size(418, 119)
        Me.lst3.Sorted = True
        Me.lst3.TabIndex = 1
        '
        'CopyBTN
        '
        Me.CopyBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyBTN.Enabled = False
        Me.CopyBTN.Location = New System.Drawing.Point(3, 3)
        Me.CopyBTN.Name = "CopyBTN"
        Me.CopyBTN.Size = New System.Drawing.Size(203, 25)
        Me.CopyBTN.TabIndex = 0
        Me.CopyBTN.TabStop = False
        Me.CopyBTN.Text = "&Copy"
        Me.CopyBTN.UseVisualStyleBackColor = True
        '
        'AddBTN
        '
        Me.AddBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddBTN.Location = New System.Drawing.Point(219, 3)
        Me.AddBTN.Name = "AddBTN"
        Me.AddBTN.Size = New System.Drawing.Size(59, 24)
        Me.AddBTN.TabIndex = 2
        Me.AddBTN.TabStop = False
        Me.AddBTN.Text = "&Add"
        Me.AddBTN.UseVisualStyleBackColor = True
        '
        'SaveListBTN
        '
        Me.SaveListBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveListBTN.Location = New System.Drawing.Point(284, 3)
        Me.SaveListBTN.Name = "SaveListBTN"
        Me.SaveListBTN.Size = New System.Drawing.Size(60, 24)
        Me.SaveListBTN.TabIndex = 3
        Me.SaveListBTN.TabStop = False
        Me.SaveListBTN.Text = "Sa&ve List"
        Me.SaveListBTN.UseVisualStyleBackColor = True
        '
        'SelectListBTN
        '
        Me.SelectListBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectListBTN.Location = New System.Drawing.Point(350, 3)
        Me.SelectListBTN.Name = "SelectListBTN"
        Me.SelectListBTN.Size = New System.Drawing.Size(65, 24)
        Me.SelectListBTN.TabIndex = 4
        Me.SelectListBTN.TabStop = False
        Me.SelectListBTN.Text = "Select &List"
        Me.SelectListBTN.UseVisualStyleBackColor = True
        '
        'MoveBTN
        '
        Me.MoveBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MoveBTN.Enabled = False
        Me.MoveBTN.Location = New System.Drawing.Point(212, 3)
        Me.MoveBTN.Name = "MoveBTN"
        Me.MoveBTN.Size = New System.Drawing.Size(203, 25)
        Me.MoveBTN.TabIndex = 1
        Me.MoveBTN.TabStop = False
        Me.MoveBTN.Text = "&Move"
        Me.MoveBTN.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 280)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(418, 23)
        Me.ProgressBar1.TabIndex = 11
        '
        'InstallBTN
        '
        Me.InstallBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InstallBTN.Enabled = False
        Me.InstallBTN.Location = New System.Drawing.Point(212, 34)
        Me.InstallBTN.Name = "InstallBTN"
        Me.InstallBTN.Size = New System.Drawing.Size(203, 25)
        Me.InstallBTN.TabIndex = 3
        Me.InstallBTN.TabStop = False
        Me.InstallBTN.Text = "&Install | Uninstall"
        Me.InstallBTN.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GoToToolStripMenuItem, Me.HelpToolStripMenuItem, Me.ToolStripTextBox1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(434, 25)
        Me.MenuStrip1.TabIndex = 14
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'GoToToolStripMenuItem
        '
        Me.GoToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameToolStripMenuItem1, Me.CompareToolStripMenuItem1, Me.InstallUninstallToolStripMenuItem, Me.BackupRestoreToolStripMenuItem1})
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(51, 21)
        Me.GoToToolStripMenuItem.Text = "Go To"
        '
        'RenameToolStripMenuItem1
        '
        Me.RenameToolStripMenuItem1.Name = "RenameToolStripMenuItem1"
        Me.RenameToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.RenameToolStripMenuItem1.Text = "Rename"
        '
        'CompareToolStripMenuItem1
        '
        Me.CompareToolStripMenuItem1.Name = "CompareToolStripMenuItem1"
        Me.CompareToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.CompareToolStripMenuItem1.Text = "Compare"
        '
        'InstallUninstallToolStripMenuItem
        '
        Me.InstallUninstallToolStripMenuItem.Name = "InstallUninstallToolStripMenuItem"
        Me.InstallUninstallToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.InstallUninstallToolStripMenuItem.Text = "Install | Uninstall"
        '
        'BackupRestoreToolStripMenuItem1
        '
        Me.BackupRestoreToolStripMenuItem1.Name = "BackupRestoreToolStripMenuItem1"
        Me.BackupRestoreToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.BackupRestoreToolStripMenuItem1.Text = "Backup | Restore"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(45, 21)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 21)
        Me.ToolStripTextBox1.Tag = "0"
        Me.ToolStripTextBox1.Text = "Search Here"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.61905!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.761905!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.61905!))
        Me.TableLayoutPanel3.Controls.Add(Me.lst1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lst2, 2, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(8, 64)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(418, 181)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'lst1
        '
        Me.lst1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst1.FormattingEnabled = True
        Me.lst1.Location = New System.Drawing.Point(3, 3)
        Me.lst1.Name = "lst1"
        Me.lst1.Size = New System.Drawing.Size(193, 175)
        Me.lst1.TabIndex = 0
        '
        'lst2
        '
        Me.lst2.AllowDrop = True
        Me.lst2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst2.FormattingEnabled = True
        Me.lst2.Location = New System.Drawing.Point(221, 3)
        Me.lst2.Name = "lst2"
        Me.lst2.Size = New System.Drawing.Size(194, 175)
        Me.lst2.Sorted = True
        Me.lst2.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.74603!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.39673!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.288194!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.676259!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.64748!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.96744!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.96744!))
        Me.TableLayoutPanel1.Controls.Add(Me.SelectListBTN, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SaveListBTN, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.AddBTN, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pth1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ChoosePathBTN, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.HistoryBTN, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 27)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(418, 30)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'HistoryBTN
        '
        Me.HistoryBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HistoryBTN.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HistoryBTN.Location = New System.Drawing.Point(174, 3)
        Me.HistoryBTN.Name = "HistoryBTN"
        Me.HistoryBTN.Size = New System.Drawing.Size(20, 24)
        Me.HistoryBTN.TabIndex = 1
        Me.HistoryBTN.TabStop = False
        Me.HistoryBTN.Text = "▼"
        Me.HistoryBTN.UseVisualStyleBackColor = True
        '
        'DayMessage
        '
        Me.DayMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayMessage.AutoSize = True
        Me.DayMessage.Location = New System.Drawing.Point(246, 543)
        Me.DayMessage.Name = "DayMessage"
        Me.DayMessage.Size = New System.Drawing.Size(80, 13)
        Me.DayMessage.TabIndex = 16
        Me.DayMessage.Text = "MessageOfDay"
        Me.DayMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DayScroll
        '
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(182, 399)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 17
        Me.ComboBox1.Visible = False
        '
        'BackBTN
        '
        Me.BackBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackBTN.Location = New System.Drawing.Point(212, 67)
        Me.BackBTN.Name = "BackBTN"
        Me.BackBTN.Size = New System.Drawing.Size(203, 24)
        Me.BackBTN.TabIndex = 2
        Me.BackBTN.TabStop = False
        Me.BackBTN.Text = "Bac&k"
        Me.BackBTN.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.FastPushBTN, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.BackupBTN, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.CopyBTN, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MoveBTN, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.InstallBTN, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.BackBTN, 1, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 444)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(418, 94)
        Me.TableLayoutPanel2.TabIndex = 19
        '
        'FastPushBTN
        '
        Me.FastPushBTN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FastPushBTN.Location = New System.Drawing.Point(3, 68)
        Me.FastPushBTN.Name = "FastPushBTN"
        Me.FastPushBTN.Size = New System.Drawing.Size(203, 23)
        Me.FastPushBTN.TabIndex = 23
        Me.FastPushBTN.TabStop = False
        Me.FastPushBTN.Text = "Send to FastPush"
        Me.FastPushBTN.UseVisualStyleBackColor = True
        '
        'BackupBTN
        '
        Me.BackupBTN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackupBTN.Enabled = False
        Me.BackupBTN.Location = New System.Drawing.Point(3, 34)
        Me.BackupBTN.Name = "BackupBTN"
        Me.BackupBTN.Size = New System.Drawing.Size(203, 25)
        Me.BackupBTN.TabIndex = 2
        Me.BackupBTN.TabStop = False
        Me.BackupBTN.Text = "&Backup | Restore"
        Me.BackupBTN.UseVisualStyleBackColor = True
        '
        'MoveWorker
        '
        '
        'CopyWorker
        '
        '
        'VarNames
        '
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"ScanVarBTN", "BackupVarBTN", "CopyVarBTN", "MoveVarBTN", "InstallVarBTN", "CancelBTN", "HelpTextVar", "ChangesNotSavedVar", "SaveChangesVar", "NotFoundsVar", "NotFoundVar", "FavoriteHelp", "SearchVar", "FinishVar", "FastPushNotInstalled"})
        Me.VarNames.Location = New System.Drawing.Point(336, 332)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(64, 69)
        Me.VarNames.TabIndex = 22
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
        Me.LocalLanguage.Location = New System.Drawing.Point(205, 451)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(0, 6)
        Me.LocalLanguage.TabIndex = 21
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
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToListToolStripMenuItem, Me.DetailsToolStripMenuItem, Me.OpenDirectoryToolStripMenuItem, Me.PlayStoreLinkToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(156, 92)
        '
        'AddToListToolStripMenuItem
        '
        Me.AddToListToolStripMenuItem.Name = "AddToListToolStripMenuItem"
        Me.AddToListToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddToListToolStripMenuItem.Text = "Add to list"
        '
        'DetailsToolStripMenuItem
        '
        Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
        Me.DetailsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.DetailsToolStripMenuItem.Text = "Details"
        '
        'OpenDirectoryToolStripMenuItem
        '
        Me.OpenDirectoryToolStripMenuItem.Name = "OpenDirectoryToolStripMenuItem"
        Me.OpenDirectoryToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.OpenDirectoryToolStripMenuItem.Text = "Open Directory"
        '
        'PlayStoreLinkToolStripMenuItem
        '
        Me.PlayStoreLinkToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.CopyToolStripMenuItem})
        Me.PlayStoreLinkToolStripMenuItem.Name = "PlayStoreLinkToolStripMenuItem"
        Me.PlayStoreLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PlayStoreLinkToolStripMenuItem.Text = "PlayStore Link"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'SearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 561)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.DayMessage)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lst3)
        Me.Controls.Add(Me.ScanBTN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "SearchForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pth1 As System.Windows.Forms.TextBox
    Friend WithEvents ChoosePathBTN As System.Windows.Forms.Button
    Friend WithEvents ScanBTN As System.Windows.Forms.Button
    Friend WithEvents lst3 As System.Windows.Forms.ListBox
    Friend WithEvents CopyBTN As System.Windows.Forms.Button
    Friend WithEvents AddBTN As System.Windows.Forms.Button
    Friend WithEvents SaveListBTN As System.Windows.Forms.Button
    Friend WithEvents SelectListBTN As System.Windows.Forms.Button
    Friend WithEvents MoveBTN As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents InstallBTN As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lst1 As System.Windows.Forms.ListBox
    Friend WithEvents lst2 As System.Windows.Forms.ListBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DayMessage As System.Windows.Forms.Label
    Friend WithEvents DayScroll As System.Windows.Forms.Timer
    Friend WithEvents HistoryBTN As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents BackBTN As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BackupBTN As System.Windows.Forms.Button
    Friend WithEvents MoveWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CopyWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents VarNames As System.Windows.Forms.ListBox
    Friend WithEvents LocalLanguage As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupRestoreToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallUninstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayStoreLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FastPushBTN As System.Windows.Forms.Button
End Class
